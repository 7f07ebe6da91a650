' Lets the user confirm an update; then, for each distinct satellite in the general channel list,
' it downloads an XML list of PID records and fills in the missing PID and audio fields of
' matching channels in place. The public risposta flag tells the caller afterwards whether the
' update ran. tbD_PID holds the list downloaded for the current satellite and is bound to a grid
' on frmTabelle. The progress bar advances one step per satellite.
Imports Microsoft.Win32

Public Class frmAggiornaPID

    ''' <summary>
    ''' Set to True only when btSalva finishes its loop; set to False on btChiudi or when there is
    ''' no internet connection.
    ''' </summary>
    Public risposta As Boolean

    ''' <summary>
    ''' Replaced by each satellite's download, so after the loop it holds the last satellite's list.
    ''' </summary>
    Public tbD_PID As New List(Of importDati)

    Private regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("eSettings+", True)

    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (
    ByVal hwnd As Integer,
    ByVal wMsg As Integer,
    ByVal wParam As Integer,
    ByVal lParam As Integer
) As Integer

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each "{" in the message becomes a line feed, so the text can span several lines.
        lblTesto.Text = Replace(Modulo_Generico.msg032, "{", vbLf)

        'cambio colore progressbar
        SendMessage(tsProgressBar1.ProgressBar.Handle, 1040, 2, 0)

    End Sub

    Private Sub btSalva_Click(sender As Object, e As EventArgs) Handles btSalva.Click
        ' Inizializza la connessione
        Dim Controllo As New ftp

        ' With no connection, the form shows a notice and closes with risposta False before any
        ' download.
        If Controllo.ConnessioneInternet = False Then

            'avvisa l'utente dell'avvenuta conclusione
            Dim fd As New frmMessageBox("Display", 4, Modulo_Generico.msg024)

            fd.ShowDialog()
            Me.risposta = False
            Me.Close()
            Exit Sub

        End If

        Me.Cursor = Cursors.WaitCursor
        pnlScelta.Enabled = False

        'conto
        Dim qSat = (From tb1 In Modulo_Generico.w_tb_ListaCanaliGenerali
                    Select nomeSat = tb1.NomeSatellite, tb1.satPos).Distinct

        ' The maximum equals the number of satellites, so one Increment per satellite fills the
        ' bar exactly.
        tsProgressBar1.Maximum = qSat.Count
        ' creo la progress bar
        For Each sat In qSat
            'prendo il nome del file

            Dim host As String = "http://channels.example/channel/"
            tbD_PID = Modulo_Generico.deserializeXML(host & "backupdatiSat_NEW" & sat.satPos.ToString & ".xml")

            Me.lblInfo.Text = sat.nomeSat
            Me.tsProgressBar1.Increment(1)
            ' The loop runs on the UI thread; DoEvents lets the label and the bar repaint between
            ' downloads.
            Application.DoEvents()

            'carica i file PID dal server
            If tbD_PID.Count <> 0 Then

                frmTabelle.DataGridView8.DataSource = tbD_PID

                For Each tb1 In Modulo_Generico.w_tb_ListaCanaliGenerali.Where(Function(c As ListaCanali) c.satPos = sat.satPos)

                    ' ricerco il canale tramite frequeza
                    Dim tb2

                    ' For satPos 8888, a record matches on SID plus a frequency window: with
                    ' f.freq 12000, channel frequencies from 11000 up to 12999 match. The first
                    ' match found is used.
                    If tb1.satPos = 8888 Then

                        ' paragono i canali satellitari per SID e Frequenza
                        tb2 = (tbD_PID.Find(Function(f As importDati) ((tb1.frequency >= f.freq - 1000) And (tb1.frequency < f.freq + 1000)) _
                                            And (f.SID = tb1.SID)))

                    Else

                        ' paragono i canali satellitari per SID TID NID 
                        tb2 = (tbD_PID.Find(Function(f As importDati) f.SID = tb1.SID And f.TID = tb1.TID And f.NID = tb1.NID))
                    End If
                    ' cerco il canale
                    If tb2 Is Nothing Then Continue For

                    ' correggo valori vuoti
                    If tb2.A_PID = "" Then tb2.A_PID = "0;"
                    ' Empty server fields are set to ";"-terminated values; an empty A_PID becomes
                    ' "0;", which counts as one audio stream.
                    If tb2.A_type = "" Then tb2.A_type = ";"
                    If tb2.A_Lang = "" Then tb2.A_Lang = ";"

                    ' -------------------------------------------------------------------------------------
                    ' compilo i campi del database MDB in arrivo dal server
                    ' -------------------------------------------------------------------------------------

                    If tb1.PCRPID < 1 Then tb1.PCRPID = tb2.PCR
                    ' Only values below 1 are taken from the server, so existing PIDs are kept.
                    If tb1.PMTPID < 1 Then tb1.PMTPID = tb2.PMT
                    If tb1.VPID < 1 Then tb1.VPID = tb2.V_PID

                    ' "-1;" and ";" mark missing audio data. Audio_num then counts the ";"
                    ' separators, so "101;102;" splits into 3 parts and gives 2.
                    If tb1.Audio_pid = "-1;" Then tb1.Audio_pid = tb2.A_PID
                    If tb1.Audio_type = ";" Then tb1.Audio_type = tb2.A_type
                    If tb1.Audio_Lang = ";" Then tb1.Audio_Lang = tb2.A_Lang

                    'aggiornamento audio num
                    If tb1.Audio_num < 1 Then tb1.Audio_num = (Split(tb1.Audio_pid, ";")).Length - 1

                Next
            End If
        Next

        ' The UI is restored and risposta reports success only after every satellite has been
        ' processed.
        Me.Cursor = Cursors.Default
        pnlScelta.Enabled = True
        Me.risposta = True
        Me.Close()

    End Sub

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        Me.risposta = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' ImpostaLingua runs after InitializeComponent because it sets the text of controls created
    ''' there.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ImpostaLingua()

    End Sub

    Sub ImpostaLingua()

        ' With no language set, the designer texts stay.
        If s_Lingua = "" Then Exit Sub


        btSalva.Text = CercaTraduzione("SI", s_Lingua)
        btChiudi.Text = CercaTraduzione("NO", s_Lingua)

        Me.Text = CercaTraduzione("importapid", s_Lingua)
    End Sub

    Private Sub lblTesto_Click(sender As Object, e As EventArgs) Handles lblTesto.Click

    End Sub
End Class
