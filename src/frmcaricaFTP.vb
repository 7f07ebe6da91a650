''' <summary>
''' A dialog that loads a channel list from a receiver over FTP, using connection profiles stored as
''' subkeys of a registry key under the current user. Loading the form binds those profile names to
''' the combo box and keeps `prof` open on the selected profile. The load button reads `prof` to
''' check the host, connect, and download that format's files into a Temp folder under the startup
''' path. It then closes FTP, rebuilds the buffer tables through the format's Read routines and its
''' conversion to the generic lists, and reloads the channel grid. On success it sets `Tag` to the
''' format, or to "OFF" when Close is pressed, and closes the form.
''' </summary>
Public Class frmCaricaFTP
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32

    ''' <summary>
    ''' When True, a load rebuilds only the working tables and leaves the service tables (the `tb_`
    ''' lists) as they were.
    ''' </summary>
    Public typeSoloBuffer As Boolean
    Dim currNode As String = Nothing
    Dim wpath As String = ""

    ''' <summary>
    ''' Opened writable when the form is created; each of its subkeys is one profile, and its
    ''' "Default" value names the profile to preselect.
    ''' </summary>
    Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("eSettings+", True)
    ''' <summary>
    ''' The currently selected profile's subkey, opened read-only; it is replaced on every selection
    ''' change and read by the load button.
    ''' </summary>
    Dim prof As Microsoft.Win32.RegistryKey

    Private Sub frmCaricaFTP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim valori As String() = regKey.GetSubKeyNames()

        cbProfilo.DataSource = valori
        ' `FindStringExact` returns -1 when "Default" is missing or unmatched, so `Max` keeps the
        ' binding's own index; e.g. items A, B with Default "B" give Max(0, 1) = 1, while Default
        ' "Z" gives Max(0, -1) = 0.
        cbProfilo.SelectedIndex = Math.Max(cbProfilo.SelectedIndex, cbProfilo.FindStringExact("" & regKey.GetValue("Default")))

        ' With no profiles there is nothing to load, so the load button is disabled and no key is
        ' opened.
        If valori.Length = 0 Then
            btSalva.Enabled = False
            Exit Sub
        End If

        ' The selection change raised during binding may already have opened a key, so that one is
        ' closed before reopening.
        If prof IsNot Nothing Then prof.Close()
        prof = regKey.OpenSubKey(cbProfilo.SelectedItem)
    End Sub

    Private Sub cbProfilo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbProfilo.SelectedIndexChanged
        If prof IsNot Nothing Then prof.Close()
        prof = regKey.OpenSubKey(cbProfilo.SelectedItem)
    End Sub

    Public Sub DisplayInfo(ByVal testo As String)
        ' Appends one line per message and keeps the newest visible, pumping messages so the log
        ' updates during the long load.
        txtMessaggio.AppendText(testo + vbLf)
        ' Sposta la vista al Fondo
        txtMessaggio.ScrollToCaret()
        ' Allow the interface to redraw itself.
        Application.DoEvents()
    End Sub

    ' Verifica che il file indicato resti all'interno della cartella
    Private Function IsInCartella(ByVal cartella As String, ByVal nome As String) As Boolean
        ' Resolves both paths, so a name containing ".." segments is judged by where it actually
        ' lands.
        Try
            Dim baseFull As String = IO.Path.GetFullPath(cartella)
            ' The trailing separator stops a sibling folder whose name merely begins with the base
            ' name from passing the prefix test.
            If Not baseFull.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then baseFull &= IO.Path.DirectorySeparatorChar
            ' `cartella` is concatenated, not combined, so it must already end with a separator;
            ' e.g. "C:\App\Temp\" with "userbouquet.fav.tv" passes, while "..\x.tv" resolves to
            ' "C:\App\x.tv" and fails.
            Dim fileFull As String = IO.Path.GetFullPath(cartella & nome)
            ' The length test rejects a name that resolves to the folder itself, such as an empty
            ' one.
            Return fileFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) AndAlso fileFull.Length > baseFull.Length
        Catch ex As Exception
            ' `GetFullPath` throws on malformed names; those are treated as outside the folder.
            Return False
        End Try
    End Function

    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Cursor = Cursors.Default
        ' Marks a manual close, distinct from the format value set after a successful load.
        Tag = "OFF"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Translations are applied after `InitializeComponent` because they write into the controls it
    ''' creates.
    ''' </summary>
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere il codice di inizializzazione dopo la chiamata InitializeComponent().
        Me.ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()
        ' With no language chosen, the designer's texts stay in place.
        If s_Lingua = "" Then Exit Sub

        lblProfilo.Text = CercaTraduzione("profilo", s_Lingua)
        btSalva.Text = CercaTraduzione("carica", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("leggidecoder", s_Lingua)
    End Sub

    Private Sub btSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalva.Click
        ' Sends a message to the native handle of the status strip's progress bar before the load
        ' begins.
        SendMessage(CType(tsProgressBar1.ProgressBar.Handle, Int32), &H410, 2, 0)

        ' The current setting type and open file name are set before any network step, so they
        ' change even if the load later fails.
        s_Setting_Corrente = prof.GetValue("CodSettings")
        nomefileAperto = cbProfilo.SelectedItem

        Cursor = Cursors.WaitCursor
        ' Close stays disabled while the load runs, as DisplayInfo lets clicks through.
        btChiudi.Enabled = False

        ' The trailing backslash is required by every `pathTemp &` concatenation below and by
        ' `IsInCartella`.
        Dim pathTemp As String = Application.StartupPath + "\Temp\"

        Dim ftpclt As ftp

        txtMessaggio.Clear()

        ' Pulisco Cartella Temporanea
        If IO.Directory.Exists(pathTemp) = True Then IO.Directory.Delete(pathTemp, True)
        ' Ricreo la directory temporanea
        IO.Directory.CreateDirectory(pathTemp)

        ' Two checks run before connecting: first that the address is valid, then that it answers
        ' a ping; each failure restores the cursor and Close button and stops.
        Dim pingclt As New PingTest
        ' Testa se l'inidirizzo è rispondente
        If pingclt.IsAddressValid(prof.GetValue("Indirizzo").ToString) = False Then
            DisplayInfo(msg023)
            Cursor = Cursors.Default
            btChiudi.Enabled = True
            Exit Sub
        Else
            If My.Computer.Network.Ping(prof.GetValue("Indirizzo").ToString) = False Then
                DisplayInfo(msg022)
                Cursor = Cursors.Default
                btChiudi.Enabled = True
                Exit Sub
            End If
        End If

        ftpclt = New ftp

        ' Connessione
        If ftpclt.OpenFTP(prof.GetValue("Indirizzo").ToString, prof.GetValue("User").ToString, prof.GetValue("Password").ToString, prof.GetValue("PortaFTP"), prof.GetValue("FTPPassivo"), prof.GetValue("ProxyUrl"), prof.GetValue("UserProxy"), prof.GetValue("PasswordProxy")) Then
            DisplayInfo("open connection ok" + vbCrLf)
        Else
            DisplayInfo(ftpclt.Errore)
            ' FTP is closed even when opening failed.
            ftpclt.CloseFTP()
            Cursor = Cursors.Default
            btChiudi.Enabled = True
            Exit Sub
        End If

        ' The format branch is chosen by the profile's "CodSettings" value; each branch ends by
        ' closing the form on success.
        If prof.GetValue("CodSettings") = SettingType.Enigma2 Then
            If Not ftpclt.isSystemOK(prof.GetValue("Dir2").ToString) Then
                Dim flsys As New frmMessageBox("Display", 0, msg020)
                flsys.ShowDialog()
                ftpclt.CloseFTP()
                Cursor = Cursors.Default
                btChiudi.Enabled = True
                Exit Sub
            End If

            ' satellites.xml is optional: a failed download is not logged and loading continues.
            If ftpclt.ReadFTP(prof.GetValue("Dir1").ToString + "/satellites.xml", pathTemp & "satellites.xml") Then
                DisplayInfo("satellites.xml")
            End If

            ' Leggi Lamedb
            If ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/lamedb", pathTemp & "lamedb") Then
                DisplayInfo("lamedb")
            Else
                DisplayInfo(ftpclt.Errore + " lamedb")
                Cursor = Cursors.Default
                ftpclt.CloseFTP()
                btChiudi.Enabled = True
                Exit Sub
            End If

            ' Legge BOUQUETS.TV
            If ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/bouquets.tv", pathTemp & "bouquets.tv") Then
                DisplayInfo("bouquets.tv")
            Else
                DisplayInfo(ftpclt.Errore + " - bouquets.tv")
                Cursor = Cursors.Default
                ftpclt.CloseFTP()
                btChiudi.Enabled = True
                Exit Sub
            End If

            Dim righeTV As String() = IO.File.ReadAllLines(IO.Path.Combine(pathTemp, "bouquets.tv"))
            Dim pos1, pos2 As Integer
            Dim bouquetTV, bouquetRadio As String

            ' Each "#SERVICE" line names a bouquet file; the name runs from "userbouquet" to the
            ' last ".tv", 3 more characters included, e.g. positions 40 and 58 give a 21-character
            ' name ending in ".tv".
            For Each testo As String In righeTV
                If testo.StartsWith("#SERVICE") Then
                    pos1 = testo.IndexOf("userbouquet")
                    pos2 = testo.LastIndexOf(".tv")

                    ' Leggi bouquet
                    If pos2 <> -1 And pos1 <> -1 Then
                        bouquetTV = testo.Substring(pos1, pos2 - pos1 + 3)
                        ' A name that would resolve outside the temp folder is not downloaded;
                        ' single bouquet failures are only logged and the loop goes on.
                        If IsInCartella(pathTemp, bouquetTV) AndAlso ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/" & bouquetTV, pathTemp & bouquetTV) Then
                            DisplayInfo(bouquetTV)
                        Else
                            DisplayInfo(ftpclt.Errore + " " + bouquetTV)
                        End If
                    End If
                End If
            Next

            If ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/bouquets.radio", pathTemp & "bouquets.radio") Then
                DisplayInfo("bouquets.radio")
            Else
                DisplayInfo(ftpclt.Errore + " bouquets.radio")
                Cursor = Cursors.Default
                ftpclt.CloseFTP()
                btChiudi.Enabled = True
                Exit Sub
            End If

            Dim righeRadio As String() = IO.File.ReadAllLines(IO.Path.Combine(pathTemp, "bouquets.radio"))

            For Each testo As String In righeRadio
                If testo.StartsWith("#SERVICE") Then
                    ' Here `pos2` marks "userbouquet" and `pos1` the last ".radio", the reverse of
                    ' the TV loop, and 6 is the length of ".radio".
                    pos2 = testo.IndexOf("userbouquet")
                    pos1 = testo.LastIndexOf(".radio")

                    ' Leggi bouquet 
                    If pos1 <> -1 And pos2 <> -1 Then
                        bouquetRadio = testo.Substring(pos2, pos1 - pos2 + 6)
                        If IsInCartella(pathTemp, bouquetRadio) AndAlso ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/" & bouquetRadio, pathTemp & bouquetRadio) Then
                            DisplayInfo(bouquetRadio)
                        Else
                            DisplayInfo(ftpclt.Errore + " " + bouquetRadio)
                        End If
                    End If
                End If
            Next

            ' All downloads are done, so the connection is closed before the slower local parsing
            ' starts.
            Cursor = Cursors.Default
            ftpclt.CloseFTP()

            PulisciTabelleBuffer()

            If Not typeSoloBuffer Then
                ' Service tables are cleared only for a full load, matching the copy back at the
                ' end of this branch.
                PulisciTabelleServizio()
            End If

            Cursor = Cursors.WaitCursor

            ' Six steps, each advancing the bar by one; changing the step count needs a matching
            ' change here.
            tsProgressBar1.Maximum = 6

            lblInfo.Text = "ReadSatellite"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadSatellitesXML(pathTemp)

            lblInfo.Text = "ReadLameDB"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ' The steps run in this order, each reading files from `pathTemp`, with conversion to
            ' the generic lists last.
            ReadLameDB(pathTemp)

            lblInfo.Text = "ReadBlacklist"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadBlacklist(pathTemp)

            lblInfo.Text = "ReadBouquets"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadBouquets(pathTemp)

            ' Conversione
            lblInfo.Text = "Covert to generic"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            E2_to_Generic()

            lblInfo.Text = "Layout"
            tsProgressBar1.Increment(1)
            Application.DoEvents()

            Cursor = Cursors.Default

            If Not typeSoloBuffer Then
                ' Each service table becomes a new list of the working list's items, so later
                ' adding or removing in either does not change the other.
                tb_E2_Satelliti = New List(Of E2_Satelliti)(w_tb_E2_Satelliti)
                tb_E2_Trasponder = New List(Of E2_Trasponder)(w_tb_E2_Trasponder)
                tb_E2_Preferiti = New List(Of E2_Preferiti)(w_tb_E2_preferiti)
                tb_E2_Service = New List(Of E2_Service)(w_tb_E2_Service)
                tb_ListaCanaliGenerali = New List(Of ListaCanali)(w_tb_ListaCanaliGenerali)
                tb_ListaPreferiti = New List(Of ListaPreferiti)(w_tb_ListaPreferiti)
                tb_ListaSatelliti = New List(Of ListaSatelliti)(w_tb_ListaSatelliti)
            End If

            ' Carica la griglia del Canali
            eSettings.CaricaGrigliaCanali()

            ' `Close` does not leave this method; execution goes on to the second format test,
            ' which this profile's value does not match.
            Tag = SettingType.Enigma2
            Close()
        End If

        ' This branch mirrors the one above with its own files: three optional ones from "Dir1"
        ' and three required ones from "Dir2".
        If prof.GetValue("CodSettings") = SettingType.NeutrinoAPI4 Then
            If Not ftpclt.isSystemOK(prof.GetValue("Dir2").ToString) Then
                Dim flsys As New frmMessageBox("Display", 0, msg020)
                flsys.ShowDialog()
                ftpclt.CloseFTP()
                Cursor = Cursors.Default
                btChiudi.Enabled = True
                Exit Sub
            End If

            If ftpclt.ReadFTP(prof.GetValue("Dir1").ToString() + "/satellites.xml", pathTemp & "satellites.xml") Then
                DisplayInfo("satellites.xml")
            End If

            If ftpclt.ReadFTP(prof.GetValue("Dir1").ToString + "/terrestrial.xml", pathTemp & "terrestrial.xml") Then
                DisplayInfo("terrestrial.xml")
            End If

            If ftpclt.ReadFTP(prof.GetValue("Dir1").ToString + "/webtv.xml", pathTemp & "webtv.xml") Then
                DisplayInfo("webtv.xml")
            End If

            If ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/ubouquets.xml", pathTemp & "ubouquets.xml") Then
                DisplayInfo("ubouquets.xml")
            Else
                DisplayInfo(ftpclt.Errore + " ubouquets.xml")
                Cursor = Cursors.Default
                ftpclt.CloseFTP()
                btChiudi.Enabled = True
                Exit Sub
            End If

            If ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/bouquets.xml", pathTemp & "bouquets.xml") Then
                DisplayInfo("bouquets.xml")
            Else
                DisplayInfo(ftpclt.Errore + " bouquets.xml")
                Cursor = Cursors.Default
                ftpclt.CloseFTP()
                btChiudi.Enabled = True
                Exit Sub
            End If

            If ftpclt.ReadFTP(prof.GetValue("Dir2").ToString + "/services.xml", pathTemp & "services.xml") Then
                DisplayInfo("services.xml")
            Else
                DisplayInfo(ftpclt.Errore + " services.xml")
                Cursor = Cursors.Default
                ftpclt.CloseFTP()
                btChiudi.Enabled = True
                Exit Sub
            End If

            Cursor = Cursors.Default
            ftpclt.CloseFTP()

            PulisciTabelleBuffer()

            If Not typeSoloBuffer Then
                PulisciTabelleServizio()
            End If

            Cursor = Cursors.WaitCursor

            ' Seven steps, one increment each, ending with the conversion.
            tsProgressBar1.Maximum = 7

            lblInfo.Text = "ReadSatellites"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadSatellitesNeutrino(pathTemp)

            lblInfo.Text = "ReadTerrestrial"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadTerrestrialNeutrino(pathTemp)

            lblInfo.Text = "ReadServices"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadServicesNeutrino(pathTemp)

            lblInfo.Text = "ReaduBouquets"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReaduBouquetsNeutrino(pathTemp)

            lblInfo.Text = "ReadBouquets"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadBouquetsNeutrino(pathTemp)

            lblInfo.Text = "ReadWebTV"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            ReadWebTVNeutrino(pathTemp)

            ' Conversione
            lblInfo.Text = "Covert to generic"
            tsProgressBar1.Increment(1)
            Application.DoEvents()
            NeutrinoHD_to_Generic()

            Cursor = Cursors.Default

            If Not typeSoloBuffer Then
                ' As in the first branch, the format's tables and the generic lists become copies
                ' of the working lists only on a full load.
                tb_NeutrinoHD_Bouquets = New List(Of NeutrinoHD_Bouquets)(w_tb_NeutrinoHD_Bouquets)
                tb_NeutrinoHD_Satellites = New List(Of NeutrinoHD_Satellites)(w_tb_NeutrinoHD_Satellites)
                tb_NeutrinoHD_Services = New List(Of NeutrinoHD_Services)(w_tb_NeutrinoHD_Services)
                tb_NeutrinoHD_uBouquets = New List(Of NeutrinoHD_uBouquets)(w_tb_NeutrinoHD_uBouquets)
                tb_NeutrinoHD_webtv = New List(Of NeutrinoHD_webtv)(w_tb_NeutrinoHD_webtv)
                tb_ListaCanaliGenerali = New List(Of ListaCanali)(w_tb_ListaCanaliGenerali)
                tb_ListaPreferiti = New List(Of ListaPreferiti)(w_tb_ListaPreferiti)
                tb_ListaSatelliti = New List(Of ListaSatelliti)(w_tb_ListaSatelliti)
            End If

            eSettings.CaricaGrigliaCanali()

            ' Tells the caller which format was loaded.
            Tag = SettingType.NeutrinoAPI4

            Close()
        End If

        ' The dialog is still open here only when CodSettings names neither format.
        btChiudi.Enabled = True
    End Sub

End Class
