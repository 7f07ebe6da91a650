' Builds decoder settings files from the in-memory channel tables for the profile chosen in the
' combo box, uploads them to the receiver over FTP, then restarts it through Telnet. Each profile
' is a registry subkey that holds the address, credentials, ports and the two remote folders Dir1
' and Dir2. The save handler runs the whole sequence on the UI thread: convert, write files into a
' local Temp folder, check the address, open FTP, delete the old files, upload, then Telnet.
' DisplayInfo's DoEvents calls keep the window painting during that run. On any failure the
' handler restores the buttons and cursor and returns.
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

Public Class frmSalvaFTP

    Private currNode As String = Nothing
    Private wpath As String = ""
    ''' <summary>
    ''' Opened writable when the form is created. Each subkey is one connection profile, and the
    ''' key's "Default" value names the profile to preselect.
    ''' </summary>
    Private regKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("eSettings+", True)
    ''' <summary>
    ''' The profile subkey for the current combo selection, opened read-only. Every reopen closes
    ''' the previous handle first, so only one is held at a time.
    ''' </summary>
    Private prof As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Win32 SendMessage with every argument as a 32-bit Integer. The save handler uses it to talk
    ''' to the native progress bar control directly.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" _
 Alias "SendMessageA" _
 (ByVal hwnd As Integer, _
  ByVal wMsg As Integer, _
  ByVal wParam As Integer, _
  ByVal lParam As Integer) As Integer

    Private Sub frmSalvaFTP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim profili() As String

        profili = regKey.GetSubKeyNames()
        cbProfilo.DataSource = profili
        ' Binding a non-empty array leaves index 0 selected. FindStringExact returns -1 when
        ' "Default" is missing or unmatched, and "" & turns a missing value into an empty string.
        ' For example, profiles {A, B} with Default "B" give Max(0, 1) = 1, while an unknown
        ' Default gives Max(0, -1) = 0.
        cbProfilo.SelectedIndex = Math.Max(cbProfilo.SelectedIndex, cbProfilo.FindStringExact("" & regKey.GetValue("Default")))

        ' With no profiles prof stays Nothing. Disabling the save button keeps btSalva_Click,
        ' which reads prof straight away, from ever running.
        If profili.Length = 0 Then
            btSalva.Enabled = False
            Exit Sub
        End If

        ' Opened here as well as in the selection handler, because setting SelectedIndex to the
        ' value it already has raises no SelectedIndexChanged event.
        If prof IsNot Nothing Then prof.Close()
        prof = regKey.OpenSubKey(cbProfilo.SelectedItem)
    End Sub

    ''' <summary>
    ''' Swaps the open profile key whenever the user picks another profile, so the next save reads
    ''' that profile's values.
    ''' </summary>
    Private Sub cbProfilo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProfilo.SelectedIndexChanged
        If prof IsNot Nothing Then prof.Close()
        prof = regKey.OpenSubKey(cbProfilo.SelectedItem)
    End Sub

    ''' <summary>
    ''' Appends one LF-terminated line to the log box and scrolls it to the end.
    ''' </summary>
    Public Sub DisplayInfo(ByVal testo As String)
        txtMessaggio.AppendText(testo & vbLf)
        txtMessaggio.ScrollToCaret()
        ' The save sequence blocks the UI thread, so this call lets each new log line paint before
        ' the next slow FTP or Telnet step runs.
        Application.DoEvents()
    End Sub

    Private Sub btChiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Me.Cursor = Cursors.Default
        ' Nothing in this form reads Tag; "OFF" is left on the closed form for whoever holds it.
        Me.Tag = "OFF"
        Close()
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Must run after InitializeComponent, because it writes to controls that only exist once
        ' the designer code has run.
        ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()
        ' An empty language keeps the designer texts. Otherwise each caption is looked up by a
        ' fixed key.
        If s_Lingua = "" Then Exit Sub

        lblProfilo.Text = CercaTraduzione("profilo", s_Lingua)
        btSalva.Text = CercaTraduzione("scrivi", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("scrividecoder", s_Lingua)
    End Sub

    ''' <summary>
    ''' Reads the profile's CodSettings into s_Setting_Corrente and picks the build-and-upload
    ''' branch from it. A value matching neither decoder case only recreates the Temp folder and
    ''' resets the cursor.
    ''' </summary>
    Private Sub btSalva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSalva.Click
        '
        Dim files() As FileInfo
        Dim tempDir As DirectoryInfo


        ' Sends a raw message to the native handle behind the ToolStrip progress bar, bypassing
        ' the managed wrapper.
        SendMessage(tsProgressBar1.ProgressBar.Handle, &H410, 2, 0)
        s_Setting_Corrente = prof.GetValue("CodSettings")


        Me.Cursor = Cursors.WaitCursor
        Dim pathTmp As String = Application.StartupPath & "\Temp\"

        txtMessaggio.Clear()

        ' The Temp folder is wiped and recreated because the upload loops send every file found in
        ' it. Files left from an earlier run, or from the other decoder type, would otherwise be
        ' uploaded too.
        If Directory.Exists(pathTmp) Then
            Directory.Delete(pathTmp, True)
        End If

        Directory.CreateDirectory(pathTmp)
        '
        Select Case s_Setting_Corrente
            ' Enigma2 branch: convert the tables, write satellites, lamedb, blacklist and bouquet
            ' files into Temp, then upload and restart.
            Case Decoder.Enigma2

                PulisciTabelleBuffer()

                Me.Cursor = Cursors.WaitCursor


                tsProgressBar1.Maximum = 5
                btSalva.Enabled = False
                btChiudi.Enabled = False
                lblInfo.Text = "Covert to E2"
                tsProgressBar1.Increment(1)
                Application.DoEvents()
                Generic_to_E2()

                lblInfo.Text = "WriteSatellite"
                tsProgressBar1.Increment(2)
                Application.DoEvents()
                WriteSatellitesXML(pathTmp)

                lblInfo.Text = "WriteLameDB"
                tsProgressBar1.Increment(3)
                Application.DoEvents()
                WriteLameDB("V4", pathTmp)

                lblInfo.Text = "WriteBlacklist"
                tsProgressBar1.Increment(4)
                Application.DoEvents()
                WriteBlacklist(pathTmp)

                lblInfo.Text = "WriteBouquets"
                tsProgressBar1.Increment(5)
                Application.DoEvents()

                WriteBouquets(pathTmp)

                ' The address is validated and pinged only after the files are written. A failure
                ' here leaves Temp filled but touches nothing on the receiver.
                Dim ping As New PingTest
                If Not ping.IsAddressValid(prof.GetValue("Indirizzo").ToString) Then
                    DisplayInfo(msg023)
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If


                If My.Computer.Network.Ping(prof.GetValue("Indirizzo").ToString) = False Then
                    DisplayInfo(msg022)
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                ' Every later failure path closes this connection before restoring the buttons, so
                ' no session is left open on exit.
                Dim myftp As New ftp
                If myftp.OpenFTP(prof.GetValue("Indirizzo").ToString, _
                                 prof.GetValue("User").ToString, _
                                 prof.GetValue("Password").ToString, _
                                 prof.GetValue("PortaFTP"), _
                                 prof.GetValue("FTPPassivo"), _
                                 prof.GetValue("ProxyUrl"), _
                                 prof.GetValue("UserProxy"), _
                                 prof.GetValue("PasswordProxy")) Then
                    DisplayInfo("open connection ok" & vbCrLf)
                Else
                    DisplayInfo(myftp.Errore)
                    myftp.CloseFTP()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                ' Checks the receiver through Dir2 before anything is deleted. If the check fails,
                ' a modal message is shown and the remote files stay untouched.
                If myftp.isSystemOK(prof.GetValue("Dir2").ToString) = False Then
                    Dim f As New frmMessageBox("Display", 0, msg020)
                    f.ShowDialog()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    myftp.CloseFTP()
                    Exit Sub
                End If


                ' Old files are deleted in both folders before any upload. A failure partway
                ' through the upload loop can therefore leave the receiver with only some of the
                ' new files.
                If CancellaFileDecoder(myftp, prof.GetValue("Dir1").ToString(), Decoder.Enigma2) Then
                    DisplayInfo("** files deleted in " + prof.GetValue("Dir1").ToString() + " **")
                Else
                    DisplayInfo(myftp.Errore + " in delete file")
                    myftp.CloseFTP()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                If CancellaFileDecoder(myftp, prof.GetValue("Dir2").ToString(), Decoder.Enigma2) Then
                    DisplayInfo("** files deleted in " + prof.GetValue("Dir2").ToString() + " **")
                Else
                    DisplayInfo(myftp.Errore + " in delete file")
                    myftp.CloseFTP()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                tempDir = New DirectoryInfo(pathTmp)

                ' The uploaded set is exactly what the writers above put into Temp.
                files = tempDir.GetFiles()

                ' For Enigma2, satellites.xml goes to Dir1 and every other generated file goes to
                ' Dir2. The name is compared in lower case, so "Satellites.XML" also counts as
                ' satellites.xml.
                For Each myfile As System.IO.FileInfo In files
                    If myfile.Name.ToLower = "satellites.xml" Then
                        If myftp.WriteFTP(myfile.FullName, prof.GetValue("Dir1").ToString + "/satellites.xml") Then
                            DisplayInfo("satellites.xml")
                        Else
                            DisplayInfo(myftp.Errore + " /satellites.xml")
                            myftp.CloseFTP()
                            Me.Cursor = Cursors.Default
                            btSalva.Enabled = True
                            btChiudi.Enabled = True
                            Exit Sub
                        End If
                    Else
                        If myftp.WriteFTP(myfile.FullName, prof.GetValue("Dir2").ToString + "/" + myfile.Name) Then
                            DisplayInfo(myfile.Name)
                        Else
                            DisplayInfo(myftp.Errore + " /" + myfile.Name)
                            myftp.CloseFTP()
                            Me.Cursor = Cursors.Default
                            btSalva.Enabled = True
                            btChiudi.Enabled = True
                            Exit Sub
                        End If
                    End If
                Next

                myftp.CloseFTP()

                'riavvio
                Dim t As New Telnet_Class
                Dim mess As String = ""
                ' Percent-encodes the shared msg025 in place so it can sit in a URL query. "+" is
                ' replaced first, and none of the replacements produce "+", "." or a space. A
                ' second save therefore leaves the text unchanged, e.g. "Restart in 5 s." becomes
                ' "Restart%20in%205%20s%2E" and stays that way.
                msg025 = Replace(msg025, "+", "%2B")
                msg025 = Replace(msg025, ".", "%2E")
                msg025 = Replace(msg025, " ", "%20")

                ' "Password" is the value the FTP login above reads. A non-numeric PortaTelnet makes
                ' the CType conversion throw.
                t.Connect(prof.GetValue("Indirizzo").ToString, CType(prof.GetValue("PortaTelnet").ToString, Integer), prof.GetValue("User").ToString, prof.GetValue("Password").ToString, mess)
                DisplayInfo("** restart decoder **")
                ' The on-screen message uses type=2 and timeout=5. The URL is shell-quoted so "&"
                ' and "?" reach wget as one argument instead of being read by the remote shell.
                Dim s As String = "wget -O /dev/null -q " & QuotaShell("http://localhost/web/message?text=" + msg025 + "&type=2&timeout=5")
                t.TelnetWrite(s)
                ' Waits slightly longer than the five-second message timeout, so the notice can
                ' show before the powerstate request is sent.
                System.Threading.Thread.Sleep(6000)
                ' The profile's User and Password are embedded in the URL for the receiver's own
                ' web interface, reached as localhost from the Telnet session.
                t.TelnetWrite("wget -O /dev/null -q " & QuotaShell("http://" + prof.GetValue("User").ToString + ":" + prof.GetValue("Password").ToString + "@localhost/web/powerstate?newstate=3"))
                t.Close()

                Me.Cursor = Cursors.Default
                Close()
                Exit Sub

            ' Neutrino branch: the tables are copied into the w_ lists, PIDs are updated in a
            ' modal dialog, and then services, bouquet, satellite, terrestrial and WebTV files are
            ' written.
            Case Decoder.NeutrinoHD_API4

                PulisciTabelleBuffer()

                ' Each List copy constructor builds a new list, so adding or removing items in the
                ' w_ lists does not change the source tables' membership.
                w_tb_ListaCanaliGenerali = New System.Collections.Generic.List(Of ListaCanali)(tb_ListaCanaliGenerali)
                w_tb_ListaPreferiti = New System.Collections.Generic.List(Of ListaPreferiti)(tb_ListaPreferiti)
                w_tb_ListaSatelliti = New System.Collections.Generic.List(Of ListaSatelliti)(tb_ListaSatelliti)

                Me.Cursor = Cursors.WaitCursor


                tsProgressBar1.Maximum = 5
                btSalva.Enabled = False
                btChiudi.Enabled = False

                lblInfo.Text = "Import PID"
                tsProgressBar1.Increment(2)
                Application.DoEvents()

                ' The dialog is modal, so the conversion below starts only after the user closes
                ' it.
                Dim aPid As New frmAggiornaPID
                aPid.ShowDialog()
                Application.DoEvents()

                lblInfo.Text = "Covert to Neutrino API4"
                tsProgressBar1.Increment(1)
                Application.DoEvents()
                Generic_to_NeutrinoHD()


                lblInfo.Text = "WriteServicesNeutrino"
                tsProgressBar1.Increment(2)
                Application.DoEvents()
                WriteServicesNeutrino(pathTmp)

                lblInfo.Text = "WriteUBouquetsNeutrino"
                tsProgressBar1.Increment(3)
                Application.DoEvents()
                WriteUBouquetsNeutrino(pathTmp)

                lblInfo.Text = "WriteBouquetsNeutrino"
                tsProgressBar1.Increment(4)
                Application.DoEvents()
                WriteBouquetsNeutrino(pathTmp)

                lblInfo.Text = "WriteSatellitesNeutrino"
                tsProgressBar1.Increment(5)
                Application.DoEvents()
                WriteSatellitesNeutrino(pathTmp)

                lblInfo.Text = "WriteTerrestrialNeutrino"
                tsProgressBar1.Increment(6)
                Application.DoEvents()
                WriteTerrestrialNeutrino(pathTmp)

                lblInfo.Text = "WriteWebTVNeutrino"
                tsProgressBar1.Increment(7)
                Application.DoEvents()
                WriteWebTVNeutrino(pathTmp)

                Dim ping As New PingTest
                If Not ping.IsAddressValid(prof.GetValue("Indirizzo").ToString) Then
                    DisplayInfo(msg023)
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                If My.Computer.Network.Ping(prof.GetValue("Indirizzo").ToString) = False Then
                    DisplayInfo(msg022)
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                Dim myftp As New ftp

                If myftp.OpenFTP(prof.GetValue("Indirizzo").ToString, _
                                 prof.GetValue("User").ToString, _
                                 prof.GetValue("Password").ToString, _
                                 prof.GetValue("PortaFTP"), _
                                 prof.GetValue("FTPPassivo"), _
                                 prof.GetValue("ProxyUrl"), _
                                 prof.GetValue("UserProxy"), _
                                 prof.GetValue("PasswordProxy")) Then
                    DisplayInfo("open connection ok" & vbCrLf)
                Else
                    DisplayInfo(myftp.Errore)
                    myftp.CloseFTP()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If


                If myftp.isSystemOK(prof.GetValue("Dir2").ToString) = False Then
                    Dim f As New frmMessageBox("Display", 0, msg020)
                    f.ShowDialog()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    myftp.CloseFTP()
                    Exit Sub
                End If

                If CancellaFileDecoder(myftp, prof.GetValue("Dir1").ToString(), Decoder.NeutrinoHD_API4) Then
                    DisplayInfo("** files deleted in " + prof.GetValue("Dir1").ToString() + " **")
                Else
                    DisplayInfo(myftp.Errore + " in delete file")
                    myftp.CloseFTP()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                If CancellaFileDecoder(myftp, prof.GetValue("Dir2").ToString(), Decoder.NeutrinoHD_API4) Then
                    DisplayInfo("** files deleted in " + prof.GetValue("Dir2").ToString() + " **")
                Else
                    DisplayInfo(myftp.Errore + " in delete file")
                    myftp.CloseFTP()
                    Me.Cursor = Cursors.Default
                    btSalva.Enabled = True
                    btChiudi.Enabled = True
                    Exit Sub
                End If

                tempDir = New DirectoryInfo(pathTmp)

                files = tempDir.GetFiles()

                For Each myfile As System.IO.FileInfo In files
                    ' The folder split is the reverse of Enigma2's: bouquets, ubouquets and
                    ' services go to Dir2, and every other file goes to Dir1. Remote names are
                    ' lowercased here, so "Services.xml" is stored as "services.xml".
                    If myfile.Name.ToLower = "bouquets.xml" Or myfile.Name.ToLower = "ubouquets.xml" Or myfile.Name.ToLower = "services.xml" Then
                        If myftp.WriteFTP(myfile.FullName, prof.GetValue("Dir2").ToString + "/" + myfile.Name.ToLower) Then
                            DisplayInfo(myfile.Name.ToLower)
                        Else
                            DisplayInfo(myftp.Errore + " /" + myfile.Name.ToLower)
                            myftp.CloseFTP()
                            Me.Cursor = Cursors.Default
                            btSalva.Enabled = True
                            btChiudi.Enabled = True
                            Exit Sub
                        End If
                    Else
                        If myftp.WriteFTP(myfile.FullName, prof.GetValue("Dir1").ToString + "/" + myfile.Name.ToLower) Then
                            DisplayInfo(myfile.Name.ToLower)
                        Else
                            DisplayInfo(myftp.Errore + " /" + myfile.Name.ToLower)
                            myftp.CloseFTP()
                            Me.Cursor = Cursors.Default
                            btSalva.Enabled = True
                            btChiudi.Enabled = True
                            Exit Sub
                        End If
                    End If

                Next

                myftp.CloseFTP()

                'riavvio
                Dim t As New Telnet_Class
                Dim mess As String = ""

                ' The same in-place encoding as the Enigma2 branch, applied to the shared msg025.
                msg025 = Replace(msg025, "+", "%2B")
                msg025 = Replace(msg025, ".", "%2E")
                msg025 = Replace(msg025, " ", "%20")

                t.Connect(prof.GetValue("Indirizzo").ToString, CType(prof.GetValue("PortaTelnet").ToString, Integer), prof.GetValue("User").ToString, prof.GetValue("Password").ToString, mess)
                DisplayInfo("** restart decoder **")
                ' Neutrino's popup endpoint takes only the text. It uses no type or timeout
                ' parameters, unlike the Enigma2 call.
                Dim s As String = "wget -q -O /dev/null " & QuotaShell("http://localhost/control/message?popup=" + msg025)
                t.TelnetWrite(s)
                ' pzapit -c is sent between the popup and the reboot. The four-second pause lets
                ' the popup show before "reboot" is written.
                t.TelnetWrite("pzapit -c")
                System.Threading.Thread.Sleep(4000)
                t.TelnetWrite("reboot")
                t.Close()

                Me.Cursor = Cursors.Default
                Close()
                Exit Sub

        End Select

        ' Only reached when CodSettings matched neither case; both decoder branches close the form
        ' and exit earlier.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists the remote folder and deletes only the file names that belong to the given decoder
    ''' type. Names are matched in lower case by exact name or prefix, e.g. "Bouquets.TV" becomes
    ''' "bouquets.tv", which matches "bouquets.". A tipoSistema matching neither decoder deletes
    ''' nothing and returns True.
    ''' </summary>
    Function CancellaFileDecoder(ByRef myftp As ftp, ByVal directory As String, ByVal tipoSistema As String) As Boolean
        Dim elenco As List(Of String) = myftp.GetDirectoryFtp(directory, "*.*")

        ' A non-empty Errore after the listing counts as failure, even if a list came back. The
        ' caller then reports the error and stops.
        If myftp.Errore <> "" Then
            Return False
        Else
            For Each nomeFile As String In elenco
                Dim g As String = nomeFile.ToLower
                ' Enigma2 also removes lamedb, whitelist, blacklist and userbouquet.* files, e.g.
                ' "userbouquet.favourites.tv". Neutrino leaves those prefixes alone.
                If tipoSistema = Decoder.Enigma2 Then
                    If g = "satellites.xml" OrElse _
                       g.StartsWith("lamedb") OrElse _
                       g.StartsWith("whitelist") OrElse _
                       g.StartsWith("blacklist") OrElse _
                       g.StartsWith("userbouquet.") OrElse _
                       g.StartsWith("bouquets.") OrElse _
                       g.StartsWith("ubouquets.") Then
                        ' On the first failed delete the connection is closed here and False is
                        ' returned, so the remaining files stay on the receiver.
                        If myftp.DeleteFTP(nomeFile) Then
                            DisplayInfo("delete " + nomeFile)
                        Else
                            DisplayInfo(myftp.Errore + "  delete " + nomeFile)
                            myftp.CloseFTP()
                            Return False
                        End If
                    End If
                End If
                ' Checked separately from the Enigma2 block; since tipoSistema can equal only one
                ' constant, at most one block deletes anything.
                If tipoSistema = Decoder.NeutrinoHD_API4 Then
                    If g = "satellites.xml" OrElse _
                       g.StartsWith("services.") OrElse _
                       g.StartsWith("bouquets.") OrElse _
                       g.StartsWith("ubouquets.") OrElse _
                       g.StartsWith("terrestrial.") OrElse _
                       g.StartsWith("webtv.") Then
                        If myftp.DeleteFTP(nomeFile) Then
                            DisplayInfo("delete " + nomeFile)
                        Else
                            DisplayInfo(myftp.Errore + "  delete " + nomeFile)
                            myftp.CloseFTP()
                            Return False
                        End If
                    End If
                End If
            Next
            ' Also reached when the listing is empty.
            Return True
        End If

    End Function

    ''' <summary>
    ''' Wraps a value in single quotes for a POSIX shell. Each embedded quote becomes '\'', which
    ''' closes the quote, adds an escaped quote and reopens it. For example, it's becomes 'it'\''s'.
    ''' </summary>
    Private Function QuotaShell(ByVal valore As String) As String
        Return "'" & valore.Replace("'", "'\''") & "'"
    End Function
End Class
