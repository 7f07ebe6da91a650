' Localizes the main window, sets up an optional web proxy from the current user's registry,
' checks for an application update, and handles the File and Tools menu commands. ImpostaLingua
' fills the texts of the menus, toolbar, context menus and list columns, and the msgNNN string
' fields. The update check and the save handler later show those message fields, so localization
' has to run before either is used. The File handlers open modal dialogs. After loading from a
' file or from the decoder, the window title is rebuilt from the application version and
' nomefileAperto.
Imports System.IO
Imports SevenZip
Imports ESettings_.Modulo_Generico
Imports Microsoft.Win32

Partial Public Class eSettings
    Inherits System.Windows.Forms.Form

#Region "Metodi"

    ''' <summary>
    ''' Looks up every visible label for the current language s_Lingua through CercaTraduzione, one
    ''' key per control. Several keys are shared, such as "attiva", "disattiva", "blocca" and
    ''' "satellite", so one translation entry drives many controls. Calling it again after s_Lingua
    ''' changes relabels everything in place.
    ''' </summary>
    Public Sub ImpostaLingua()
        Me.MenuStrip1_File.Text = CercaTraduzione("file", s_Lingua)
        Me.MenuStrip1_File_LeggiDaDecoder.Text = CercaTraduzione("leggidecoder", s_Lingua)
        Me.MenuStrip1_File_LeggiDaFile.Text = CercaTraduzione("leggifile", s_Lingua)
        Me.MenuStrip1_File_ScriviSuDecoder.Text = CercaTraduzione("scrividecoder", s_Lingua)
        Me.MenuStrip1_File_ScriviSuFile.Text = CercaTraduzione("scrivifile", s_Lingua)

        Me.MenuStrip1_Configura.Text = CercaTraduzione("configura", s_Lingua)
        Me.MenuStrip1_Configura_Profili.Text = CercaTraduzione("profili", s_Lingua)

        Me.MenuStrip1_Strumenti.Text = CercaTraduzione("strumenti", s_Lingua)
        Me.MenuStrip1_Strumenti_Confronta.Text = CercaTraduzione("confronta", s_Lingua)
        Me.MenuStrip1_Strumenti_Dati.Text = CercaTraduzione("dati", s_Lingua)
        Me.MenuStrip1_Strumenti_GestioneSatellite.Text = CercaTraduzione("gestionesatellite", s_Lingua)
        Me.MenuStrip1_Strumenti_Import.Text = CercaTraduzione("importa", s_Lingua)
        Me.MenuStrip1_Strumenti_Statistica.Text = CercaTraduzione("statistica", s_Lingua)

        Me.MenuStrip1_Help.Text = CercaTraduzione("aiuto", s_Lingua)
        Me.MenuStrip1_Help_Guida.Text = CercaTraduzione("guida", s_Lingua)
        Me.MenuStrip1_Help_Info.Text = CercaTraduzione("info", s_Lingua)
        Me.MenuStrip1_Help_NoteVersione.Text = CercaTraduzione("note", s_Lingua)
        Me.MenuStrip1_Help_Aggiorna.Text = CercaTraduzione("update", s_Lingua)
        Me.MenuStrip1_File_Esci.Text = CercaTraduzione("esci", s_Lingua)

        ' The toolbar tooltips use the same keys as the matching File menu items, so a button and
        ' its menu entry always show the same wording.
        Me.MenuTool_Open.ToolTipText = CercaTraduzione("leggifile", s_Lingua)
        Me.MenuTool_FromDecoder.ToolTipText = CercaTraduzione("leggidecoder", s_Lingua)
        Me.MenuTool_Salva.ToolTipText = CercaTraduzione("scrivifile", s_Lingua)
        Me.MenuTool_ToDecoder.ToolTipText = CercaTraduzione("scrividecoder", s_Lingua)

        Me.cmsListaBouquet_Cancella.Text = CercaTraduzione("cancellabouquet", s_Lingua)
        Me.cmsListaBouquet_Inserisci.Text = CercaTraduzione("inseriscibouquet", s_Lingua)
        Me.cmsListaBouquet_Modifica.Text = CercaTraduzione("modificabouquet", s_Lingua)
        Me.cmsListaBouquet_Esporta.Text = CercaTraduzione("esportabouquet", s_Lingua)
        Me.cmsListaBouquet_Importa.Text = CercaTraduzione("importabouquet", s_Lingua)
        Me.cmsListaBouquet_Inserisci_Radio.Text = CercaTraduzione("radio", s_Lingua)
        Me.cmsListaBouquet_Inserisci_TV.Text = CercaTraduzione("tv", s_Lingua)

        Me.cmsListaPreferiti_InserisciMarker.Text = CercaTraduzione("inseriscimarker", s_Lingua)
        Me.cmsListaPreferiti_ModificaMarker.Text = CercaTraduzione("modificamarker", s_Lingua)
        Me.cmsListaPreferiti_CancellaPreferiti.Text = CercaTraduzione("cancellapreferiti", s_Lingua)
        Me.cmsListaPreferiti_Copia.Text = CercaTraduzione("copia", s_Lingua)
        Me.cmsListaPreferiti_Incolla.Text = CercaTraduzione("incolla", s_Lingua)
        Me.cmsListaPreferiti_Taglia.Text = CercaTraduzione("taglia", s_Lingua)
        Me.cmsListaPreferiti_Blocca.Text = CercaTraduzione("blocca", s_Lingua)
        Me.cmsListaPreferiti_Blocca_Attiva.Text = CercaTraduzione("attiva", s_Lingua)
        Me.cmsListaPreferiti_Blocca_Disattiva.Text = CercaTraduzione("disattiva", s_Lingua)
        Me.cmsListaPreferiti_Nascondi.Text = CercaTraduzione("nascondi", s_Lingua)
        Me.cmsListaPreferiti_Nascondi_Attiva.Text = CercaTraduzione("attiva", s_Lingua)
        Me.cmsListaPreferiti_Nascondi_Disattiva.Text = CercaTraduzione("disattiva", s_Lingua)

        Me.cmsListaCanali_CancellaCanale.Text = CercaTraduzione("cancellacanale", s_Lingua)
        Me.cmsListaCanali_ModificaCanale.Text = CercaTraduzione("modificacanale", s_Lingua)
        Me.cmsListaCanali_CancellaSatellite.Text = CercaTraduzione("cancellasatellite", s_Lingua)
        Me.cmsListaCanali_Blocca.Text = CercaTraduzione("blocca", s_Lingua)
        Me.cmsListaCanali_Blocca_Attiva.Text = CercaTraduzione("attiva", s_Lingua)
        Me.cmsListaCanali_Blocca_Disattiva.Text = CercaTraduzione("disattiva", s_Lingua)
        Me.cmsListaCanali_Nascondi.Text = CercaTraduzione("nascondi", s_Lingua)
        Me.cmsListaCanali_Nascondi_Attiva.Text = CercaTraduzione("attiva", s_Lingua)
        Me.cmsListaCanali_Nascondi_Disattiva.Text = CercaTraduzione("disattiva", s_Lingua)
        Me.cmsListaCanali_Criptato.Text = CercaTraduzione("criptato", s_Lingua)
        Me.cmsListaCanali_Criptato_Attiva.Text = CercaTraduzione("attiva", s_Lingua)
        Me.cmsListaCanali_Criptato_Disattiva.Text = CercaTraduzione("disattiva", s_Lingua)
        Me.cmsListaCanali_EsportaDati.Text = CercaTraduzione("esportadati", s_Lingua)
        Me.cmsListaCanali_Cerca.Text = CercaTraduzione("cerca", s_Lingua)
        Me.cmsListaCanali_Filtro.Text = CercaTraduzione("filtro", s_Lingua)
        Me.cmsListaCanali_ImportIPTV.Text = CercaTraduzione("importiptv", s_Lingua)
        Me.cmsListaCanali_InputIPTV.Text = CercaTraduzione("inputiptv", s_Lingua)

        Me.ToolStripStatusLabel1.Text = CercaTraduzione("inlista", s_Lingua)
        ' Stored in a string field rather than on a control.
        lng_tutti = CercaTraduzione("tutti", s_Lingua)

        Me.lblSatellite.Text = CercaTraduzione("satellite", s_Lingua)
        Me.lblTipo.Text = CercaTraduzione("tipo", s_Lingua)

        Me.OlvNomeCanale.Text = CercaTraduzione("canale", s_Lingua)
        Me.OlvPosSat.Text = CercaTraduzione("satellite", s_Lingua)
        Me.OlvProvider.Text = CercaTraduzione("provider", s_Lingua)
        Me.OlvFrequenza.Text = CercaTraduzione("frequenza", s_Lingua)
        Me.OlvBouquetName.Text = CercaTraduzione("bouquet", s_Lingua)

        Me.olvPrefCanale.Text = CercaTraduzione("canale", s_Lingua)
        Me.olvPrefFreq.Text = CercaTraduzione("frequenza", s_Lingua)
        Me.olvPrefSat.Text = CercaTraduzione("satellite", s_Lingua)

        ' Loads the message texts msg001 to msg052 into fields. Here msg027 is the save
        ' confirmation with an XXX placeholder, msg040 is the menu-driven update notice, and
        ' msg041 is the update failure notice.
        msg001 = CercaTraduzione("msg001", s_Lingua)
        msg002 = CercaTraduzione("msg002", s_Lingua)
        msg003 = CercaTraduzione("msg003", s_Lingua)
        msg004 = CercaTraduzione("msg004", s_Lingua)
        msg005 = CercaTraduzione("msg005", s_Lingua)
        msg006 = CercaTraduzione("msg006", s_Lingua)
        msg007 = CercaTraduzione("msg007", s_Lingua)
        msg008 = CercaTraduzione("msg008", s_Lingua)
        msg009 = CercaTraduzione("msg009", s_Lingua)


        msg010 = CercaTraduzione("msg010", s_Lingua)
        msg011 = CercaTraduzione("msg011", s_Lingua)
        msg012 = CercaTraduzione("msg012", s_Lingua)
        msg013 = CercaTraduzione("msg013", s_Lingua)
        msg014 = CercaTraduzione("msg014", s_Lingua)
        msg015 = CercaTraduzione("msg015", s_Lingua)
        msg016 = CercaTraduzione("msg016", s_Lingua)
        msg017 = CercaTraduzione("msg017", s_Lingua)
        msg018 = CercaTraduzione("msg018", s_Lingua)
        msg019 = CercaTraduzione("msg019", s_Lingua)

        msg020 = CercaTraduzione("msg020", s_Lingua)
        msg021 = CercaTraduzione("msg021", s_Lingua)
        msg022 = CercaTraduzione("msg022", s_Lingua)
        msg023 = CercaTraduzione("msg023", s_Lingua)
        msg024 = CercaTraduzione("msg024", s_Lingua)
        msg025 = CercaTraduzione("msg025", s_Lingua)
        msg026 = CercaTraduzione("msg026", s_Lingua)
        msg027 = CercaTraduzione("msg027", s_Lingua)
        msg028 = CercaTraduzione("msg028", s_Lingua)
        msg029 = CercaTraduzione("msg029", s_Lingua)

        msg030 = CercaTraduzione("msg030", s_Lingua)
        msg031 = CercaTraduzione("msg031", s_Lingua)
        msg032 = CercaTraduzione("msg032", s_Lingua)
        msg033 = CercaTraduzione("msg033", s_Lingua)
        msg034 = CercaTraduzione("msg034", s_Lingua)
        msg035 = CercaTraduzione("msg035", s_Lingua)
        msg036 = CercaTraduzione("msg036", s_Lingua)
        msg037 = CercaTraduzione("msg037", s_Lingua)
        msg038 = CercaTraduzione("msg038", s_Lingua)
        msg039 = CercaTraduzione("msg039", s_Lingua)

        msg040 = CercaTraduzione("msg040", s_Lingua)
        msg041 = CercaTraduzione("msg041", s_Lingua)
        msg042 = CercaTraduzione("msg042", s_Lingua)
        msg043 = CercaTraduzione("msg043", s_Lingua)
        msg044 = CercaTraduzione("msg044", s_Lingua)
        msg045 = CercaTraduzione("msg045", s_Lingua)
        msg046 = CercaTraduzione("msg046", s_Lingua)
        msg047 = CercaTraduzione("msg047", s_Lingua)
        msg048 = CercaTraduzione("msg048", s_Lingua)
        msg049 = CercaTraduzione("msg049", s_Lingua)

        msg050 = CercaTraduzione("msg050", s_Lingua)
        msg051 = CercaTraduzione("msg051", s_Lingua)
        msg052 = CercaTraduzione("msg052", s_Lingua)

    End Sub

    ''' <summary>
    ''' Fills the shared myProxy with an address and credentials from the registry, but only when
    ''' the stored Proxy flag is true. Otherwise myProxy is left untouched.
    ''' </summary>
    Public Sub ImpostaProxy()
        Try
            ' On first run there is no Proxy value, so this writes defaults under
            ' HKEY_CURRENT_USER\eSettings+: proxy off, empty host, user and password, and port 0.
            If regKey.GetValue("Proxy") Is Nothing Then
                Dim objChiave As RegistryKey = Registry.CurrentUser.CreateSubKey("eSettings+")

                objChiave.SetValue("Proxy", "False")
                objChiave.SetValue("urlProxy", "")
                objChiave.SetValue("portProxy", 0)
                objChiave.SetValue("userProxy", "")
                objChiave.SetValue("passwordProxy", "")
                objChiave.Close()

            End If
            ' CBool parses the stored string, so "True" or "False" works. Any other text throws
            ' and lands in the empty Catch.
            If CBool(regKey.GetValue("Proxy").ToString) Then
                Dim url, user, password As String

                url = "http://" & regKey.GetValue("urlProxy").ToString & ":" & regKey.GetValue("portProxy").ToString()
                user = regKey.GetValue("userProxy").ToString
                password = regKey.GetValue("passwordProxy").ToString

                Dim myUri As New Uri(url)

                myProxy.Address = myUri
                myProxy.Credentials = New System.Net.NetworkCredential(user, password)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs the update check. daMenu is True when the user asks from the menu, and False during
    ''' start-up, when progress is reported to the splash screen.
    ''' </summary>
    Public Sub InizializzaConnessioni(ByVal daMenu As Boolean)

        Dim myFtp As New ftp

        ' With no internet connection, the splash bar jumps to 99 and DoEvents lets it repaint.
        ' The method then returns silently, even when called from the menu.
        If myFtp.ConnessioneInternet = False Then
            My.Forms.SplashScreen1.UpdateProgress("Initialize", 99)
            Application.DoEvents()
            Exit Sub
        End If

        My.Forms.SplashScreen1.UpdateProgress("update", 66)
        Try
            ' The update dialog is shown only when the newly constructed form has its Tag set to
            ' "ON". Otherwise the instance is dropped without being shown.
            Dim frm1 As New frmAggiornaAppl
            If frm1.Tag = "ON" Then
                frm1.ShowDialog()
            Else
                frm1 = Nothing
                ' From the menu, a type 2 message box shows msg040, and the method returns before
                ' the splash progress update below.
                If daMenu = True Then
                    Dim frm As New frmMessageBox("Display", 2, msg040)
                    frm.ShowDialog()
                    Exit Sub
                End If

            End If

            ' Reached after the update dialog closes, or at start-up when no dialog was shown.
            My.Forms.SplashScreen1.UpdateProgress("update", 99)
        Catch ex As Exception
            ' Any exception in the update path is reported with msg041 in a type 5 message box
            ' instead of being thrown to the caller.
            Dim frm As New frmMessageBox("Display", 5, msg041)
            frm.ShowDialog()
        End Try
    End Sub

#End Region

#Region "Event menu"

    ''' <summary>
    ''' Opens the file loader with typeSoloBuffer False.
    ''' </summary>
    Private Sub MenuStrip1_File_LeggiDaFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_File_LeggiDaFile.Click

        Dim Frm As New frmCaricaFile()
        Frm.typeSoloBuffer = False
        Frm.ShowDialog()

        Frm = Nothing
        Me.Text = "eSettings+ ver. " & My.Application.Info.Version.ToString & " - " & nomefileAperto
    End Sub

    ''' <summary>
    ''' frmSalvaFile returns the chosen system type key in its Tag, which is used to look up the
    ''' matching tabellaDati for the confirmation text.
    ''' </summary>
    Private Sub MenuStrip1_File_ScriviSuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_File_ScriviSuFile.Click

        Dim tmpTipoSistema As tabellaDati
        Dim ut As New frmSalvaFile
        ut.ShowDialog()

        ' A Tag of Nothing ends the handler with no message.
        If ut.Tag = Nothing Then
            Exit Sub
        End If

        ' First throws InvalidOperationException when no record has the key returned in the dialog's Tag. This
        ' handler does not catch it.
        tmpTipoSistema = wtb_TipoSistema.First(Function(n) n.key = ut.Tag)

        ' Replaces each XXX in msg027 with the record's Descrizione. For example, Descrizione
        ' "Type A" turns "XXX saved" into "Type A saved".
        Dim frm As New frmMessageBox("Display", 2, Replace(msg027, "XXX", tmpTipoSistema.Descrizione))
        frm.ShowDialog()

        frm = Nothing
        ut = Nothing

    End Sub

    ''' <summary>
    ''' Writing to the decoder is left entirely to frmSalvaFTP. The title is not changed afterwards.
    ''' </summary>
    Private Sub MenuStrip1_File_ScriviSuDecoder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_File_ScriviSuDecoder.Click
        Dim Frm As New frmSalvaFTP()

        Frm.ShowDialog()
        Frm = Nothing

    End Sub

    ''' <summary>
    ''' Mirrors loading from a file, with typeSoloBuffer False, and refreshes the title the same way
    ''' once the dialog closes.
    ''' </summary>
    Private Sub MenuStrip1_File_LeggiDaDecoder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_File_LeggiDaDecoder.Click

        Dim Frm As New frmCaricaFTP()
        Frm.typeSoloBuffer = False
        Frm.ShowDialog()

        Frm = Nothing
        Me.Text = "eSettings+ ver. " & My.Application.Info.Version.ToString & " - " & nomefileAperto
    End Sub

    ''' <summary>
    ''' Dispose releases the form, then End stops the whole application at once, so nothing after
    ''' this handler runs.
    ''' </summary>
    Private Sub MenuStrip1_File_Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_File_Esci.Click

        Me.Dispose()
        End

    End Sub

    ''' <summary>
    ''' Opens frmTabelle modally, and this handler does nothing after it closes.
    ''' </summary>
    Private Sub MenuStrip1_Strumenti_Dati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip1_Strumenti_Dati.Click
        Dim frm As New frmTabelle
        frm.ShowDialog()

        frm = Nothing

    End Sub

#End Region


End Class
