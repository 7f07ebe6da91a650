Imports System.IO
Imports System.Net
Imports System.ComponentModel

Public Class frmAggiornaAppl

    ''' <summary>
    ''' One WebClient serves the version check, the readme and the zip download, and its events feed
    ''' the progress bar and the completion handler.
    ''' </summary>
    Private WithEvents WC As New WebClient
    Private newVersion As String


    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim note As String

        ' The readme is fetched synchronously, so the form is shown only after the text arrives.
        note = WC.DownloadString("http://updates.example/update_prod/readme.txt")
        SendMessage(ProgressBar1.Handle, 1040, 2, 0)
        Me.lblInfoTesta.Text = msg037
        Me.rtbInfocorpo.AppendText(note)
        Me.lblInfoPiede.Text = msg038

    End Sub

    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        ImpostaLingua()
        ' The proxy is set before the first download here, and Load's later readme download on the
        ' same client uses it too.
        WC.Proxy = myProxy
        newVersion = WC.DownloadString("http://updates.example/update_prod/update.dat")

        ' Compares versions field by field. For example, "2.1.0" against an application version of
        ' 2.0.5 sets Tag to "ON". A string that does not parse as a version throws here.
        If New Version(newVersion) > My.Application.Info.Version Then
            Me.Tag = "ON"
        Else
            Me.Tag = "OFF"
        End If
    End Sub

    Private Sub btSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalva.Click

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Try
            Me.Cursor = Cursors.WaitCursor
            ' File.Delete does not throw when the file is absent, so a first run goes straight on
            ' to the download.
            File.Delete(Path.GetTempPath & "/update.zip")
            ' The call returns at once. Progress and completion arrive through the WC events, and
            ' the wait cursor stays until then.
            WC.DownloadFileAsync(New Uri("http://updates.example/update_prod/update.zip"), Path.GetTempPath & "/update.zip")
        Catch ex As Exception
            Dim frmMsg As New frmMessageBox("Display", 5, msg039)

            frmMsg.ShowDialog()
            Me.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub WC_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles WC.DownloadFileCompleted
        ' The client is disposed after this single download.
        WC.Dispose()
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            Dim frmMsg As New frmMessageBox("Display", 5, msg039)
            frmMsg.ShowDialog()
            Me.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Utilizzare il download in un modo qualsiasi.
        If Directory.Exists(Path.GetTempPath & "eSettings+") Then
            ' The folder is cleared recursively so extraction starts from an empty directory.
            Directory.Delete(Path.GetTempPath & "eSettings+", True)
        End If

        Directory.CreateDirectory(Path.GetTempPath & "eSettings+")

        Dim outPath As String = Path.GetTempPath & "eSettings+"
        Try
            SevenZip.SevenZipBase.SetLibraryPath(AppDomain.CurrentDomain.BaseDirectory & "7z.dll")
            ' Opens the same temp file that btSalva_Click told the download to write.
            Dim ext As New SevenZip.SevenZipExtractor(Path.GetTempPath & "update.zip")
            AddHandler ext.ExtractionFinished, AddressOf ext_ExtractionFinished
            ' Extraction runs asynchronously. ext_ExtractionFinished then starts the updater.
            ext.BeginExtractArchive(outPath)
        Catch ex As Exception
            MessageBox.Show(String.Format("There's been a problem extracting that zip file.  {0}", ex.Message), "Error Extracting", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Public Sub ext_ExtractionFinished()
        Me.Cursor = Cursors.Default
        ' The application folder is passed to AutoUpdate.exe, and End then stops this process at
        ' once.
        Process.Start(Path.GetTempPath & "eSettings+/AutoUpdate.exe", Application.StartupPath)
        End
    End Sub

    Private Sub WC_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles WC.DownloadProgressChanged
        ' Visualizza l'avanzamento del download.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Me.Close()
    End Sub

    Public Sub ImpostaLingua()
        ' With no language set, the designer texts stay unchanged.
        If s_Lingua = "" Then Exit Sub

        btSalva.Text = CercaTraduzione("SI", s_Lingua)
        btChiudi.Text = CercaTraduzione("NO", s_Lingua)
        Me.Text = CercaTraduzione("upgradeProgram", s_Lingua)

    End Sub
End Class
