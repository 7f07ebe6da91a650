Imports System.IO.Compression
Imports System.Net
Imports System.Threading

''' <summary>
''' The web stand-in (stubs/web) on a free loopback port, serving update_prod/ (update.dat,
''' readme.txt, and update.zip holding the AutoUpdate.exe stand-in) from a temporary folder.
''' </summary>
Public Class WebFixture
    Implements IDisposable

    Public ReadOnly Cartella As String = CartellaTemp("web")
    Public ReadOnly Porta As Integer = RicevitoreFixture.PortaLibera()
    Public ReadOnly AutoUpdate As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoUpdate.exe")

    Public Sub New()
        Directory.CreateDirectory(Cartella & "update_prod")
        File.WriteAllText(Cartella & "update_prod/readme.txt", "Versione nuova: note di prova")
        Using zip = ZipFile.Open(Cartella & "update_prod/update.zip", ZipArchiveMode.Create)
            zip.CreateEntryFromFile(AutoUpdate, "AutoUpdate.exe")
        End Using
        Assert.Equal(0, RicevitoreFixture.Script("start.sh", $"""{Cartella}"" {Porta}", "web"))
    End Sub

    Public Sub Versione(testo As String)
        File.WriteAllText(Cartella & "update_prod/update.dat", testo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RicevitoreFixture.Script("stop.sh", CStr(Porta), "web")
    End Sub
End Class

''' <summary>
''' The update check and download through frmAggiornaAppl's own code and the main form's
''' InizializzaConnessioni, with the program's proxy setting pointing at the web stand-in.
''' </summary>
<Collection("Programma")>
Public Class AggiornaTests
    Implements IClassFixture(Of WebFixture), IDisposable

    Private ReadOnly w As WebFixture
    Private ReadOnly messaggi As New List(Of String)
    Private ReadOnly versione As String = GetType(frmAggiornaAppl).Assembly.GetName.Version.ToString
    Private Shared principale As eSettings

    Public Sub New(fixture As WebFixture)
        AvviaProgramma()
        w = fixture
        If principale Is Nothing Then principale = New eSettings
        msg037 = "msg037" : msg038 = "msg038" : msg040 = "msg040" : msg041 = "msg041"
        Proxy(w.Porta)
    End Sub

    ''' <summary>
    ''' The program's proxy, as ImpostaProxy sets it from the registry (Proxy="True",
    ''' urlProxy="127.0.0.1", portProxy); set here directly so that the shared registry stays as it is.
    ''' </summary>
    Private Sub Proxy(porta As Integer)
        myProxy.Address = New Uri("http://127.0.0.1:" & porta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        myProxy.Address = Nothing
    End Sub

    ''' <summary>InizializzaConnessioni with its dialogs answered: message boxes recorded, the update offer refused.</summary>
    Private Function Controlla(daMenu As Boolean) As String()
        Dim offerta As String() = Nothing
        RispondiDialoghi(Sub() principale.InizializzaConnessioni(daMenu),
                         Sub(f)
                             If TypeOf f Is frmMessageBox Then messaggi.Add(CType(f, frmMessageBox).Testo) : f.Close()
                             If TypeOf f Is frmAggiornaAppl Then
                                 offerta = {"lblInfoTesta", "rtbInfocorpo", "lblInfoPiede"}.Select(Function(n) f.Controls.Find(n, True)(0).Text).ToArray
                                 CType(f.Controls.Find("btChiudi", True)(0), Button).PerformClick()
                             End If
                         End Sub)
        Return offerta
    End Function

    <Fact>
    Public Sub Versione_piu_nuova_offre_l_aggiornamento()
        w.Versione("1.0.1.0")
        Assert.Equal("ON", New frmAggiornaAppl().Tag)
        Assert.Equal({"msg037", "Versione nuova: note di prova", "msg038"}, Controlla(False))
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub Stessa_versione_msg040_dal_menu()
        w.Versione(versione)
        Assert.Equal("OFF", New frmAggiornaAppl().Tag)
        Assert.Null(Controlla(False))
        Assert.Empty(messaggi)
        Assert.Null(Controlla(True))
        Assert.Equal({"msg040"}, messaggi)
        ' The same version, ended by a new line as a text file is.
        w.Versione(versione & vbLf)
        Assert.Equal("OFF", New frmAggiornaAppl().Tag)
    End Sub

    <Fact>
    Public Sub Nessun_server_msg041_e_si_prosegue()
        Proxy(RicevitoreFixture.PortaLibera())
        Assert.Throws(Of WebException)(Function() New frmAggiornaAppl())
        Assert.Null(Controlla(False))
        Assert.Equal({"msg041"}, messaggi)
    End Sub

    ''' <summary>Keeps what is posted to it, to run only what the test chooses.</summary>
    Private Class ContestoManuale
        Inherits SynchronizationContext
        Public ReadOnly Coda As New System.Collections.Concurrent.ConcurrentQueue(Of Action)
        Public Overrides Sub Post(d As SendOrPostCallback, stato As Object)
            Coda.Enqueue(Sub() d(stato))
        End Sub
    End Class

    ''' <summary>
    ''' YES downloads update.zip and extracts it into the temp folder's program folder. The test
    ''' runs the download's callbacks itself and stops before ext_ExtractionFinished (which
    ''' starts AutoUpdate.exe and ends the process): it checks that the call is posted, not run.
    ''' </summary>
    <Fact>
    Public Sub Scarica_ed_estrae_update_zip()
        w.Versione("1.0.1.0")
        Dim estratti = Path.GetTempPath & "eSettings+"
        If Directory.Exists(estratti) Then Directory.Delete(estratti, True)
        File.Delete(Path.GetTempPath & "update.zip")
        Dim frm As New frmAggiornaAppl
        frm.Show()
        Assert.Equal("Versione nuova: note di prova", frm.Controls.Find("rtbInfocorpo", True)(0).Text)

        Dim precedente = SynchronizationContext.Current
        Dim contesto As New ContestoManuale
        SynchronizationContext.SetSynchronizationContext(contesto)
        Try
            CType(frm.Controls.Find("btSalva", True)(0), Button).PerformClick()
            Dim fine = Date.Now.AddSeconds(30)
            ' Progress and completion of the download (the completion creates the folder).
            While Not Directory.Exists(estratti) AndAlso Date.Now < fine
                Dim azione As Action = Nothing
                If contesto.Coda.TryDequeue(azione) Then azione() Else Thread.Sleep(20)
            End While
            ' Then only the end of the extraction is posted.
            While contesto.Coda.IsEmpty AndAlso Date.Now < fine
                Thread.Sleep(20)
            End While
        Finally
            SynchronizationContext.SetSynchronizationContext(precedente)
        End Try
        Assert.Single(contesto.Coda)
        Assert.Equal(File.ReadAllBytes(Path.Combine(w.Cartella, "update_prod", "update.zip")), File.ReadAllBytes(Path.GetTempPath & "update.zip"))
        Assert.Equal(File.ReadAllBytes(w.AutoUpdate), File.ReadAllBytes(Path.Combine(estratti, "AutoUpdate.exe")))
        frm.Dispose()
    End Sub
End Class
