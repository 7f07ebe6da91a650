Imports Microsoft.Win32

Public Class frmConfigura

    ''' <summary>
    ''' Each subkey is a receiver profile; the values of the key itself are the program's options.
    ''' </summary>
    Private regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("eSettings+", True)

    Public Sub New()
        InitializeComponent()
        ImpostaLingua()

        ' The systems are listed as in frmSalvaFile, so the index chosen here is the one that
        ' frmSalvaFile, frmCaricaFTP and frmSalvaFTP read back from Settings and CodSettings.
        Me.cbSettings.DisplayMember = "key"
        Me.cbSettings.ValueMember = "value"
        For Each wRow As tabellaDati In wtb_TipoSistema
            cbSettings.Items.Add(New System.Collections.DictionaryEntry(wRow.Descrizione, wRow.key))
        Next
    End Sub

    Public Sub ImpostaLingua()
        ' With no language set, the designer texts stay as they are.
        If s_Lingua = "" Then Exit Sub

        Me.Text = CercaTraduzione("profili", s_Lingua)
        lblProfilo.Text = CercaTraduzione("profilo", s_Lingua)
        grpProfilo.Text = CercaTraduzione("profilo", s_Lingua)
        grpOpzioni.Text = CercaTraduzione("configura", s_Lingua)
        lblSetting.Text = CercaTraduzione("sistema", s_Lingua)
        lblImpostazioni.Text = CercaTraduzione("impostazioni", s_Lingua)
        btCancella.Text = CercaTraduzione("cancella", s_Lingua)
        btSalva.Text = CercaTraduzione("salva", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
    End Sub

    Private Sub frmConfigura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lingue: i file .lng accanto al programma
        For Each wFile As String In IO.Directory.GetFiles(Application.StartupPath, "*.lng")
            cbLingua.Items.Add(IO.Path.GetFileNameWithoutExtension(wFile))
        Next
        Seleziona(cbLingua, "" & regKey.GetValue("Lingua"))

        chkNumeraPreferiti.Checked = CBool(regKey.GetValue("numerapreferiti", False))
        chkProxy.Checked = CBool(regKey.GetValue("Proxy", False).ToString)
        txturlProxy.Text = "" & regKey.GetValue("urlProxy")
        nudportProxy.Value = CInt("0" & regKey.GetValue("portProxy"))
        txtuserProxy.Text = "" & regKey.GetValue("userProxy")
        txtpasswordProxy.Text = "" & regKey.GetValue("passwordProxy")

        CaricaProfili("" & regKey.GetValue("Default"))
    End Sub

    ''' <summary>
    ''' Refills the profile lists from the subkeys and selects the named profile.
    ''' </summary>
    Private Sub CaricaProfili(ByVal wProfilo As String)
        ' Two arrays: a combo bound to the same array would follow the other's selection.
        cbDefault.DataSource = regKey.GetSubKeyNames()
        Seleziona(cbDefault, "" & regKey.GetValue("Default"))
        cbProfilo.DataSource = regKey.GetSubKeyNames()
        Seleziona(cbProfilo, wProfilo)
        If cbProfilo.SelectedIndex = -1 Then MostraProfilo(Nothing)
    End Sub

    ''' <summary>
    ''' Registry names ignore case (Mono even gives subkey names back in lower case), so the
    ''' combos and the default profile are matched without regard to case.
    ''' </summary>
    Private Sub Seleziona(ByVal cb As ComboBox, ByVal wNome As String)
        For i As Integer = 0 To cb.Items.Count - 1
            If String.Equals(cb.Items(i).ToString, wNome, StringComparison.OrdinalIgnoreCase) Then cb.SelectedIndex = i
        Next
    End Sub

    Private Function IsDefault(ByVal wNome As String) As Boolean
        Return String.Equals(wNome, "" & regKey.GetValue("Default"), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub cbProfilo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProfilo.SelectedIndexChanged
        If cbProfilo.SelectedItem IsNot Nothing Then MostraProfilo(cbProfilo.SelectedItem.ToString)
    End Sub

    ''' <summary>
    ''' Shows a profile's values; Nothing shows the defaults of a new profile.
    ''' </summary>
    Private Sub MostraProfilo(ByVal wNome As String)
        Dim d As New SottochiaveProfili
        Dim prof As RegistryKey = Nothing
        If wNome IsNot Nothing Then prof = regKey.OpenSubKey(wNome)
        If prof Is Nothing Then wNome = ""

        txtProfilo.Text = wNome
        txtIndirizzo.Text = Valore(prof, "Indirizzo", d.indirizzo)
        txtUser.Text = Valore(prof, "User", d.user)
        txtPassword.Text = Valore(prof, "Password", d.password)
        nudPortaFTP.Value = CInt(Valore(prof, "PortaFTP", d.portaFTP))
        nudPortaTelnet.Value = CInt(Valore(prof, "PortaTelnet", d.portaTelnet))
        chkFTPPassivo.Checked = CBool(Valore(prof, "FTPPassivo", d.ftpPassivo))
        txtDir1.Text = Valore(prof, "Dir1", d.dir1)
        txtDir2.Text = Valore(prof, "Dir2", d.dir2)
        Dim wSet As Integer = CInt(Valore(prof, "CodSettings", d.codSetting))
        If wSet < cbSettings.Items.Count Then cbSettings.SelectedIndex = wSet
        txtImpostDecoder.Text = Valore(prof, "impostDecoder", d.impostDecoder)
        txtProfProxyUrl.Text = Valore(prof, "ProxyUrl", "")
        txtProfUserProxy.Text = Valore(prof, "UserProxy", "")
        txtProfPasswordProxy.Text = Valore(prof, "PasswordProxy", "")
        btCancella.Enabled = wNome <> "" AndAlso Not IsDefault(wNome)
    End Sub

    ''' <summary>
    ''' A profile's value as text, or the default when the profile or the value is missing.
    ''' </summary>
    Private Function Valore(ByVal prof As RegistryKey, ByVal wNome As String, ByVal wDefault As Object) As String
        If prof Is Nothing Then Return wDefault.ToString
        Return prof.GetValue(wNome, wDefault).ToString
    End Function

    Private Sub btNuovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNuovo.Click
        MostraProfilo(Nothing)
        txtProfilo.Focus()
    End Sub

    ''' <summary>
    ''' The decoder settings (impostDecoder) apply only to Spark and Spark2, as in frmSalvaFile.
    ''' </summary>
    Private Sub cbSettings_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSettings.SelectedIndexChanged
        Dim wSpark As Boolean = cbSettings.SelectedIndex = SettingType.Spark Or cbSettings.SelectedIndex = SettingType.Spark2
        lblImpostazioni.Visible = wSpark
        txtImpostDecoder.Visible = wSpark
        btImpostDecoder.Visible = wSpark
    End Sub

    Private Sub btImpostDecoder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImpostDecoder.Click
        Dim frm As New frmCaricaPref
        frm.wsettingType = cbSettings.SelectedIndex
        frm.ShowDialog()
        ' An empty buffer means the dialog was closed without loading a sat.xml.
        If frm.buffer_setting <> "" Then txtImpostDecoder.Text = frm.buffer_setting
        frm = Nothing
    End Sub

    Private Sub btCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancella.Click
        If cbProfilo.SelectedItem Is Nothing Then Exit Sub
        If CancellaProfilo(cbProfilo.SelectedItem.ToString) Then CaricaProfili("" & regKey.GetValue("Default"))
    End Sub

    ''' <summary>
    ''' Deletes a profile subkey. The default profile is kept, because the program's start opens it.
    ''' </summary>
    Public Function CancellaProfilo(ByVal wNome As String) As Boolean
        If wNome = "" OrElse IsDefault(wNome) Then Return False
        regKey.DeleteSubKeyTree(wNome, False)
        Return True
    End Function

    Private Sub btSalva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSalva.Click
        Dim wProf As New SottochiaveProfili With {
            .Profilo = txtProfilo.Text.Trim,
            .indirizzo = txtIndirizzo.Text,
            .user = txtUser.Text,
            .password = txtPassword.Text,
            .portaFTP = nudPortaFTP.Value,
            .portaTelnet = nudPortaTelnet.Value,
            .ftpPassivo = chkFTPPassivo.Checked,
            .dir1 = txtDir1.Text,
            .dir2 = txtDir2.Text,
            .settings = cbSettings.SelectedIndex,
            .codSetting = cbSettings.SelectedIndex,
            .impostDecoder = txtImpostDecoder.Text}
        Dim wOpz As New chiaveProfili With {
            .Lingua = "" & cbLingua.SelectedItem,
            .profDefault = "" & cbDefault.SelectedItem,
            .numerapreferiti = chkNumeraPreferiti.Checked,
            .Proxy = chkProxy.Checked,
            .urlProxy = txturlProxy.Text,
            .portProxy = nudportProxy.Value,
            .userProxy = txtuserProxy.Text,
            .passwordProxy = txtpasswordProxy.Text}

        If Not SalvaConfigurazione(wProf, txtProfProxyUrl.Text, txtProfUserProxy.Text, txtProfPasswordProxy.Text, wOpz) Then
            txtProfilo.Focus()
            Exit Sub
        End If
        CaricaProfili(wProf.Profilo)
    End Sub

    ''' <summary>
    ''' Writes the profile wProf.Profilo (created when new) and the program's options under the
    ''' names and value kinds that Form1_Load, ImpostaProxy, frmCaricaFTP, frmSalvaFTP and
    ''' frmSalvaFile read; then the main window takes a changed language or default profile.
    ''' Returns False, writing nothing, when the profile name is empty or holds a "\".
    ''' </summary>
    Public Function SalvaConfigurazione(ByVal wProf As SottochiaveProfili, ByVal wProxyUrl As String, ByVal wUserProxy As String, ByVal wPasswordProxy As String, ByVal wOpz As chiaveProfili) As Boolean
        If wProf.Profilo = "" OrElse wProf.Profilo.Contains("\") Then Return False

        Dim vecchioDefault As String = "" & regKey.GetValue("Default")
        Dim vecchioSettings As Byte = DefaultSettings()

        Dim prof As RegistryKey = regKey.CreateSubKey(wProf.Profilo)
        prof.SetValue("Indirizzo", wProf.indirizzo)
        prof.SetValue("User", wProf.user)
        prof.SetValue("Password", wProf.password)
        prof.SetValue("PortaFTP", CInt(wProf.portaFTP))
        prof.SetValue("PortaTelnet", CInt(wProf.portaTelnet))
        prof.SetValue("FTPPassivo", CStr(wProf.ftpPassivo))
        prof.SetValue("Dir1", wProf.dir1)
        prof.SetValue("Dir2", wProf.dir2)
        ' Both hold the SettingType code: Settings is read at start and for the Spark list of
        ' frmSalvaFile, CodSettings by the FTP dialogs and as the format of frmSalvaFile.
        prof.SetValue("Settings", CInt(wProf.settings))
        prof.SetValue("CodSettings", CInt(wProf.codSetting))
        prof.SetValue("impostDecoder", wProf.impostDecoder)
        prof.SetValue("ProxyUrl", "" & wProxyUrl)
        prof.SetValue("UserProxy", "" & wUserProxy)
        prof.SetValue("PasswordProxy", "" & wPasswordProxy)
        prof.Close()

        If wOpz.Lingua <> "" Then regKey.SetValue("Lingua", wOpz.Lingua)
        If wOpz.profDefault <> "" Then regKey.SetValue("Default", wOpz.profDefault)
        regKey.SetValue("numerapreferiti", CStr(wOpz.numerapreferiti))
        regKey.SetValue("Proxy", CStr(wOpz.Proxy))
        regKey.SetValue("urlProxy", wOpz.urlProxy)
        regKey.SetValue("portProxy", CInt(wOpz.portProxy))
        regKey.SetValue("userProxy", wOpz.userProxy)
        regKey.SetValue("passwordProxy", wOpz.passwordProxy)

        ' As in Form1_Load: the default profile's Settings gives the current system.
        Dim wSettings As Byte = DefaultSettings()
        If Not IsDefault(vecchioDefault) OrElse vecchioSettings <> wSettings Then
            s_Setting_Corrente = wSettings
        End If

        If wOpz.Lingua <> "" AndAlso wOpz.Lingua <> s_Lingua Then
            s_Lingua = wOpz.Lingua
            ImpostaLingua()
            Dim wPrincipale As eSettings = Application.OpenForms.OfType(Of eSettings)().FirstOrDefault()
            If wPrincipale IsNot Nothing Then wPrincipale.ImpostaLingua()
        End If
        Return True
    End Function

    Private Function DefaultSettings() As Byte
        Dim subk As RegistryKey = regKey.OpenSubKey("" & regKey.GetValue("Default"))
        If subk Is Nothing Then Return 0
        Return CByte(subk.GetValue("Settings"))
    End Function

    Private Sub btChiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Me.Tag = "OFF"
        Me.Close()
    End Sub

End Class
