<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigura
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblProfilo = New System.Windows.Forms.Label()
        Me.cbProfilo = New System.Windows.Forms.ComboBox()
        Me.btNuovo = New System.Windows.Forms.Button()
        Me.btCancella = New System.Windows.Forms.Button()
        Me.lblNome = New System.Windows.Forms.Label()
        Me.txtProfilo = New System.Windows.Forms.TextBox()
        Me.lblIndirizzo = New System.Windows.Forms.Label()
        Me.txtIndirizzo = New System.Windows.Forms.TextBox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPortaFTP = New System.Windows.Forms.Label()
        Me.nudPortaFTP = New System.Windows.Forms.NumericUpDown()
        Me.chkFTPPassivo = New System.Windows.Forms.CheckBox()
        Me.lblPortaTelnet = New System.Windows.Forms.Label()
        Me.nudPortaTelnet = New System.Windows.Forms.NumericUpDown()
        Me.lblDir1 = New System.Windows.Forms.Label()
        Me.txtDir1 = New System.Windows.Forms.TextBox()
        Me.lblDir2 = New System.Windows.Forms.Label()
        Me.txtDir2 = New System.Windows.Forms.TextBox()
        Me.lblSetting = New System.Windows.Forms.Label()
        Me.cbSettings = New System.Windows.Forms.ComboBox()
        Me.lblImpostazioni = New System.Windows.Forms.Label()
        Me.txtImpostDecoder = New System.Windows.Forms.TextBox()
        Me.btImpostDecoder = New System.Windows.Forms.Button()
        Me.lblProfProxyUrl = New System.Windows.Forms.Label()
        Me.txtProfProxyUrl = New System.Windows.Forms.TextBox()
        Me.lblProfUserProxy = New System.Windows.Forms.Label()
        Me.txtProfUserProxy = New System.Windows.Forms.TextBox()
        Me.lblProfPasswordProxy = New System.Windows.Forms.Label()
        Me.txtProfPasswordProxy = New System.Windows.Forms.TextBox()
        Me.lblLingua = New System.Windows.Forms.Label()
        Me.cbLingua = New System.Windows.Forms.ComboBox()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.cbDefault = New System.Windows.Forms.ComboBox()
        Me.chkNumeraPreferiti = New System.Windows.Forms.CheckBox()
        Me.chkProxy = New System.Windows.Forms.CheckBox()
        Me.lblurlProxy = New System.Windows.Forms.Label()
        Me.txturlProxy = New System.Windows.Forms.TextBox()
        Me.lblportProxy = New System.Windows.Forms.Label()
        Me.nudportProxy = New System.Windows.Forms.NumericUpDown()
        Me.lbluserProxy = New System.Windows.Forms.Label()
        Me.txtuserProxy = New System.Windows.Forms.TextBox()
        Me.lblpasswordProxy = New System.Windows.Forms.Label()
        Me.txtpasswordProxy = New System.Windows.Forms.TextBox()
        Me.grpProfilo = New System.Windows.Forms.GroupBox()
        Me.grpOpzioni = New System.Windows.Forms.GroupBox()
        Me.pnlScelta = New System.Windows.Forms.FlowLayoutPanel()
        Me.btChiudi = New System.Windows.Forms.Button()
        Me.btSalva = New System.Windows.Forms.Button()
        Me.grpProfilo.SuspendLayout()
        Me.grpOpzioni.SuspendLayout()
        Me.pnlScelta.SuspendLayout()
        CType(Me.nudPortaFTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPortaTelnet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudportProxy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProfilo
        '
        Me.lblProfilo.Location = New System.Drawing.Point(12, 17)
        Me.lblProfilo.Name = "lblProfilo"
        Me.lblProfilo.Size = New System.Drawing.Size(55, 15)
        Me.lblProfilo.TabIndex = 0
        Me.lblProfilo.Text = "Profilo"
        '
        'cbProfilo
        '
        Me.cbProfilo.BackColor = System.Drawing.Color.White
        Me.cbProfilo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfilo.FormattingEnabled = True
        Me.cbProfilo.Location = New System.Drawing.Point(70, 13)
        Me.cbProfilo.Name = "cbProfilo"
        Me.cbProfilo.Size = New System.Drawing.Size(200, 23)
        Me.cbProfilo.TabIndex = 1
        '
        'btNuovo
        '
        Me.btNuovo.Location = New System.Drawing.Point(280, 10)
        Me.btNuovo.Name = "btNuovo"
        Me.btNuovo.Size = New System.Drawing.Size(80, 28)
        Me.btNuovo.TabIndex = 2
        Me.btNuovo.Text = "Nuovo"
        Me.btNuovo.UseVisualStyleBackColor = True
        '
        'btCancella
        '
        Me.btCancella.Location = New System.Drawing.Point(366, 10)
        Me.btCancella.Name = "btCancella"
        Me.btCancella.Size = New System.Drawing.Size(80, 28)
        Me.btCancella.TabIndex = 3
        Me.btCancella.Text = "Cancella"
        Me.btCancella.UseVisualStyleBackColor = True
        '
        'lblNome
        '
        Me.lblNome.Location = New System.Drawing.Point(10, 27)
        Me.lblNome.Name = "lblNome"
        Me.lblNome.Size = New System.Drawing.Size(95, 15)
        Me.lblNome.TabIndex = 0
        Me.lblNome.Text = "Nome"
        '
        'txtProfilo
        '
        Me.txtProfilo.Location = New System.Drawing.Point(110, 24)
        Me.txtProfilo.Name = "txtProfilo"
        Me.txtProfilo.Size = New System.Drawing.Size(240, 21)
        Me.txtProfilo.TabIndex = 1
        '
        'lblIndirizzo
        '
        Me.lblIndirizzo.Location = New System.Drawing.Point(10, 54)
        Me.lblIndirizzo.Name = "lblIndirizzo"
        Me.lblIndirizzo.Size = New System.Drawing.Size(95, 15)
        Me.lblIndirizzo.TabIndex = 2
        Me.lblIndirizzo.Text = "Indirizzo"
        '
        'txtIndirizzo
        '
        Me.txtIndirizzo.Location = New System.Drawing.Point(110, 51)
        Me.txtIndirizzo.Name = "txtIndirizzo"
        Me.txtIndirizzo.Size = New System.Drawing.Size(240, 21)
        Me.txtIndirizzo.TabIndex = 3
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(10, 81)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(95, 15)
        Me.lblUser.TabIndex = 4
        Me.lblUser.Text = "User"
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(110, 78)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(240, 21)
        Me.txtUser.TabIndex = 5
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(10, 108)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(95, 15)
        Me.lblPassword.TabIndex = 6
        Me.lblPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(110, 105)
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(240, 21)
        Me.txtPassword.TabIndex = 7
        '
        'lblPortaFTP
        '
        Me.lblPortaFTP.Location = New System.Drawing.Point(10, 135)
        Me.lblPortaFTP.Name = "lblPortaFTP"
        Me.lblPortaFTP.Size = New System.Drawing.Size(95, 15)
        Me.lblPortaFTP.TabIndex = 8
        Me.lblPortaFTP.Text = "Porta FTP"
        '
        'nudPortaFTP
        '
        Me.nudPortaFTP.Location = New System.Drawing.Point(110, 132)
        Me.nudPortaFTP.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudPortaFTP.Name = "nudPortaFTP"
        Me.nudPortaFTP.Size = New System.Drawing.Size(80, 21)
        Me.nudPortaFTP.TabIndex = 9
        '
        'chkFTPPassivo
        '
        Me.chkFTPPassivo.AutoSize = True
        Me.chkFTPPassivo.Location = New System.Drawing.Point(210, 132)
        Me.chkFTPPassivo.Name = "chkFTPPassivo"
        Me.chkFTPPassivo.Size = New System.Drawing.Size(100, 19)
        Me.chkFTPPassivo.TabIndex = 10
        Me.chkFTPPassivo.Text = "FTP passivo"
        Me.chkFTPPassivo.UseVisualStyleBackColor = True
        '
        'lblPortaTelnet
        '
        Me.lblPortaTelnet.Location = New System.Drawing.Point(10, 162)
        Me.lblPortaTelnet.Name = "lblPortaTelnet"
        Me.lblPortaTelnet.Size = New System.Drawing.Size(95, 15)
        Me.lblPortaTelnet.TabIndex = 11
        Me.lblPortaTelnet.Text = "Porta Telnet"
        '
        'nudPortaTelnet
        '
        Me.nudPortaTelnet.Location = New System.Drawing.Point(110, 159)
        Me.nudPortaTelnet.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudPortaTelnet.Name = "nudPortaTelnet"
        Me.nudPortaTelnet.Size = New System.Drawing.Size(80, 21)
        Me.nudPortaTelnet.TabIndex = 12
        '
        'lblDir1
        '
        Me.lblDir1.Location = New System.Drawing.Point(10, 189)
        Me.lblDir1.Name = "lblDir1"
        Me.lblDir1.Size = New System.Drawing.Size(95, 15)
        Me.lblDir1.TabIndex = 13
        Me.lblDir1.Text = "Dir1"
        '
        'txtDir1
        '
        Me.txtDir1.Location = New System.Drawing.Point(110, 186)
        Me.txtDir1.Name = "txtDir1"
        Me.txtDir1.Size = New System.Drawing.Size(240, 21)
        Me.txtDir1.TabIndex = 14
        '
        'lblDir2
        '
        Me.lblDir2.Location = New System.Drawing.Point(10, 216)
        Me.lblDir2.Name = "lblDir2"
        Me.lblDir2.Size = New System.Drawing.Size(95, 15)
        Me.lblDir2.TabIndex = 15
        Me.lblDir2.Text = "Dir2"
        '
        'txtDir2
        '
        Me.txtDir2.Location = New System.Drawing.Point(110, 213)
        Me.txtDir2.Name = "txtDir2"
        Me.txtDir2.Size = New System.Drawing.Size(240, 21)
        Me.txtDir2.TabIndex = 16
        '
        'lblSetting
        '
        Me.lblSetting.Location = New System.Drawing.Point(10, 243)
        Me.lblSetting.Name = "lblSetting"
        Me.lblSetting.Size = New System.Drawing.Size(95, 15)
        Me.lblSetting.TabIndex = 17
        Me.lblSetting.Text = "Sistema"
        '
        'cbSettings
        '
        Me.cbSettings.BackColor = System.Drawing.Color.White
        Me.cbSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSettings.FormattingEnabled = True
        Me.cbSettings.Location = New System.Drawing.Point(110, 240)
        Me.cbSettings.Name = "cbSettings"
        Me.cbSettings.Size = New System.Drawing.Size(240, 23)
        Me.cbSettings.TabIndex = 18
        '
        'lblImpostazioni
        '
        Me.lblImpostazioni.Location = New System.Drawing.Point(10, 270)
        Me.lblImpostazioni.Name = "lblImpostazioni"
        Me.lblImpostazioni.Size = New System.Drawing.Size(95, 15)
        Me.lblImpostazioni.TabIndex = 19
        Me.lblImpostazioni.Text = "Impostazioni"
        '
        'txtImpostDecoder
        '
        Me.txtImpostDecoder.Location = New System.Drawing.Point(110, 267)
        Me.txtImpostDecoder.Name = "txtImpostDecoder"
        Me.txtImpostDecoder.Size = New System.Drawing.Size(200, 21)
        Me.txtImpostDecoder.TabIndex = 20
        '
        'btImpostDecoder
        '
        Me.btImpostDecoder.Location = New System.Drawing.Point(315, 264)
        Me.btImpostDecoder.Name = "btImpostDecoder"
        Me.btImpostDecoder.Size = New System.Drawing.Size(35, 28)
        Me.btImpostDecoder.TabIndex = 21
        Me.btImpostDecoder.Text = "..."
        Me.btImpostDecoder.UseVisualStyleBackColor = True
        '
        'lblProfProxyUrl
        '
        Me.lblProfProxyUrl.Location = New System.Drawing.Point(10, 297)
        Me.lblProfProxyUrl.Name = "lblProfProxyUrl"
        Me.lblProfProxyUrl.Size = New System.Drawing.Size(95, 15)
        Me.lblProfProxyUrl.TabIndex = 22
        Me.lblProfProxyUrl.Text = "Proxy URL"
        '
        'txtProfProxyUrl
        '
        Me.txtProfProxyUrl.Location = New System.Drawing.Point(110, 294)
        Me.txtProfProxyUrl.Name = "txtProfProxyUrl"
        Me.txtProfProxyUrl.Size = New System.Drawing.Size(240, 21)
        Me.txtProfProxyUrl.TabIndex = 23
        '
        'lblProfUserProxy
        '
        Me.lblProfUserProxy.Location = New System.Drawing.Point(10, 324)
        Me.lblProfUserProxy.Name = "lblProfUserProxy"
        Me.lblProfUserProxy.Size = New System.Drawing.Size(95, 15)
        Me.lblProfUserProxy.TabIndex = 24
        Me.lblProfUserProxy.Text = "User proxy"
        '
        'txtProfUserProxy
        '
        Me.txtProfUserProxy.Location = New System.Drawing.Point(110, 321)
        Me.txtProfUserProxy.Name = "txtProfUserProxy"
        Me.txtProfUserProxy.Size = New System.Drawing.Size(240, 21)
        Me.txtProfUserProxy.TabIndex = 25
        '
        'lblProfPasswordProxy
        '
        Me.lblProfPasswordProxy.Location = New System.Drawing.Point(10, 351)
        Me.lblProfPasswordProxy.Name = "lblProfPasswordProxy"
        Me.lblProfPasswordProxy.Size = New System.Drawing.Size(95, 15)
        Me.lblProfPasswordProxy.TabIndex = 26
        Me.lblProfPasswordProxy.Text = "Password proxy"
        '
        'txtProfPasswordProxy
        '
        Me.txtProfPasswordProxy.Location = New System.Drawing.Point(110, 348)
        Me.txtProfPasswordProxy.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProfPasswordProxy.Name = "txtProfPasswordProxy"
        Me.txtProfPasswordProxy.Size = New System.Drawing.Size(240, 21)
        Me.txtProfPasswordProxy.TabIndex = 27
        '
        'lblLingua
        '
        Me.lblLingua.Location = New System.Drawing.Point(10, 24)
        Me.lblLingua.Name = "lblLingua"
        Me.lblLingua.Size = New System.Drawing.Size(95, 15)
        Me.lblLingua.TabIndex = 0
        Me.lblLingua.Text = "Lingua"
        '
        'cbLingua
        '
        Me.cbLingua.BackColor = System.Drawing.Color.White
        Me.cbLingua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLingua.FormattingEnabled = True
        Me.cbLingua.Location = New System.Drawing.Point(10, 42)
        Me.cbLingua.Name = "cbLingua"
        Me.cbLingua.Size = New System.Drawing.Size(205, 23)
        Me.cbLingua.TabIndex = 1
        '
        'lblDefault
        '
        Me.lblDefault.Location = New System.Drawing.Point(10, 75)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.Size = New System.Drawing.Size(95, 15)
        Me.lblDefault.TabIndex = 2
        Me.lblDefault.Text = "Default"
        '
        'cbDefault
        '
        Me.cbDefault.BackColor = System.Drawing.Color.White
        Me.cbDefault.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDefault.FormattingEnabled = True
        Me.cbDefault.Location = New System.Drawing.Point(10, 93)
        Me.cbDefault.Name = "cbDefault"
        Me.cbDefault.Size = New System.Drawing.Size(205, 23)
        Me.cbDefault.TabIndex = 3
        '
        'chkNumeraPreferiti
        '
        Me.chkNumeraPreferiti.AutoSize = True
        Me.chkNumeraPreferiti.Location = New System.Drawing.Point(10, 128)
        Me.chkNumeraPreferiti.Name = "chkNumeraPreferiti"
        Me.chkNumeraPreferiti.Size = New System.Drawing.Size(130, 19)
        Me.chkNumeraPreferiti.TabIndex = 4
        Me.chkNumeraPreferiti.Text = "Numera preferiti"
        Me.chkNumeraPreferiti.UseVisualStyleBackColor = True
        '
        'chkProxy
        '
        Me.chkProxy.AutoSize = True
        Me.chkProxy.Location = New System.Drawing.Point(10, 158)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(60, 19)
        Me.chkProxy.TabIndex = 5
        Me.chkProxy.Text = "Proxy"
        Me.chkProxy.UseVisualStyleBackColor = True
        '
        'lblurlProxy
        '
        Me.lblurlProxy.Location = New System.Drawing.Point(10, 188)
        Me.lblurlProxy.Name = "lblurlProxy"
        Me.lblurlProxy.Size = New System.Drawing.Size(65, 15)
        Me.lblurlProxy.TabIndex = 6
        Me.lblurlProxy.Text = "URL"
        '
        'txturlProxy
        '
        Me.txturlProxy.Location = New System.Drawing.Point(80, 185)
        Me.txturlProxy.Name = "txturlProxy"
        Me.txturlProxy.Size = New System.Drawing.Size(135, 21)
        Me.txturlProxy.TabIndex = 7
        '
        'lblportProxy
        '
        Me.lblportProxy.Location = New System.Drawing.Point(10, 215)
        Me.lblportProxy.Name = "lblportProxy"
        Me.lblportProxy.Size = New System.Drawing.Size(65, 15)
        Me.lblportProxy.TabIndex = 8
        Me.lblportProxy.Text = "Porta"
        '
        'nudportProxy
        '
        Me.nudportProxy.Location = New System.Drawing.Point(80, 212)
        Me.nudportProxy.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudportProxy.Name = "nudportProxy"
        Me.nudportProxy.Size = New System.Drawing.Size(80, 21)
        Me.nudportProxy.TabIndex = 9
        '
        'lbluserProxy
        '
        Me.lbluserProxy.Location = New System.Drawing.Point(10, 242)
        Me.lbluserProxy.Name = "lbluserProxy"
        Me.lbluserProxy.Size = New System.Drawing.Size(65, 15)
        Me.lbluserProxy.TabIndex = 10
        Me.lbluserProxy.Text = "User"
        '
        'txtuserProxy
        '
        Me.txtuserProxy.Location = New System.Drawing.Point(80, 239)
        Me.txtuserProxy.Name = "txtuserProxy"
        Me.txtuserProxy.Size = New System.Drawing.Size(135, 21)
        Me.txtuserProxy.TabIndex = 11
        '
        'lblpasswordProxy
        '
        Me.lblpasswordProxy.Location = New System.Drawing.Point(10, 269)
        Me.lblpasswordProxy.Name = "lblpasswordProxy"
        Me.lblpasswordProxy.Size = New System.Drawing.Size(65, 15)
        Me.lblpasswordProxy.TabIndex = 12
        Me.lblpasswordProxy.Text = "Password"
        '
        'txtpasswordProxy
        '
        Me.txtpasswordProxy.Location = New System.Drawing.Point(80, 266)
        Me.txtpasswordProxy.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpasswordProxy.Name = "txtpasswordProxy"
        Me.txtpasswordProxy.Size = New System.Drawing.Size(135, 21)
        Me.txtpasswordProxy.TabIndex = 13
        '
        'grpProfilo
        '
        Me.grpProfilo.Controls.Add(Me.lblNome)
        Me.grpProfilo.Controls.Add(Me.txtProfilo)
        Me.grpProfilo.Controls.Add(Me.lblIndirizzo)
        Me.grpProfilo.Controls.Add(Me.txtIndirizzo)
        Me.grpProfilo.Controls.Add(Me.lblUser)
        Me.grpProfilo.Controls.Add(Me.txtUser)
        Me.grpProfilo.Controls.Add(Me.lblPassword)
        Me.grpProfilo.Controls.Add(Me.txtPassword)
        Me.grpProfilo.Controls.Add(Me.lblPortaFTP)
        Me.grpProfilo.Controls.Add(Me.nudPortaFTP)
        Me.grpProfilo.Controls.Add(Me.chkFTPPassivo)
        Me.grpProfilo.Controls.Add(Me.lblPortaTelnet)
        Me.grpProfilo.Controls.Add(Me.nudPortaTelnet)
        Me.grpProfilo.Controls.Add(Me.lblDir1)
        Me.grpProfilo.Controls.Add(Me.txtDir1)
        Me.grpProfilo.Controls.Add(Me.lblDir2)
        Me.grpProfilo.Controls.Add(Me.txtDir2)
        Me.grpProfilo.Controls.Add(Me.lblSetting)
        Me.grpProfilo.Controls.Add(Me.cbSettings)
        Me.grpProfilo.Controls.Add(Me.lblImpostazioni)
        Me.grpProfilo.Controls.Add(Me.txtImpostDecoder)
        Me.grpProfilo.Controls.Add(Me.btImpostDecoder)
        Me.grpProfilo.Controls.Add(Me.lblProfProxyUrl)
        Me.grpProfilo.Controls.Add(Me.txtProfProxyUrl)
        Me.grpProfilo.Controls.Add(Me.lblProfUserProxy)
        Me.grpProfilo.Controls.Add(Me.txtProfUserProxy)
        Me.grpProfilo.Controls.Add(Me.lblProfPasswordProxy)
        Me.grpProfilo.Controls.Add(Me.txtProfPasswordProxy)
        Me.grpProfilo.Location = New System.Drawing.Point(12, 48)
        Me.grpProfilo.Name = "grpProfilo"
        Me.grpProfilo.Size = New System.Drawing.Size(362, 383)
        Me.grpProfilo.TabIndex = 4
        Me.grpProfilo.TabStop = False
        Me.grpProfilo.Text = "Profilo"
        '
        'grpOpzioni
        '
        Me.grpOpzioni.Controls.Add(Me.lblLingua)
        Me.grpOpzioni.Controls.Add(Me.cbLingua)
        Me.grpOpzioni.Controls.Add(Me.lblDefault)
        Me.grpOpzioni.Controls.Add(Me.cbDefault)
        Me.grpOpzioni.Controls.Add(Me.chkNumeraPreferiti)
        Me.grpOpzioni.Controls.Add(Me.chkProxy)
        Me.grpOpzioni.Controls.Add(Me.lblurlProxy)
        Me.grpOpzioni.Controls.Add(Me.txturlProxy)
        Me.grpOpzioni.Controls.Add(Me.lblportProxy)
        Me.grpOpzioni.Controls.Add(Me.nudportProxy)
        Me.grpOpzioni.Controls.Add(Me.lbluserProxy)
        Me.grpOpzioni.Controls.Add(Me.txtuserProxy)
        Me.grpOpzioni.Controls.Add(Me.lblpasswordProxy)
        Me.grpOpzioni.Controls.Add(Me.txtpasswordProxy)
        Me.grpOpzioni.Location = New System.Drawing.Point(382, 48)
        Me.grpOpzioni.Name = "grpOpzioni"
        Me.grpOpzioni.Size = New System.Drawing.Size(226, 383)
        Me.grpOpzioni.TabIndex = 5
        Me.grpOpzioni.TabStop = False
        Me.grpOpzioni.Text = "Configura"
        '
        'pnlScelta
        '
        Me.pnlScelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScelta.Controls.Add(Me.btChiudi)
        Me.pnlScelta.Controls.Add(Me.btSalva)
        Me.pnlScelta.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlScelta.Location = New System.Drawing.Point(12, 435)
        Me.pnlScelta.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScelta.Name = "pnlScelta"
        Me.pnlScelta.Padding = New System.Windows.Forms.Padding(0, 5, 5, 5)
        Me.pnlScelta.Size = New System.Drawing.Size(596, 43)
        Me.pnlScelta.TabIndex = 6
        '
        'btChiudi
        '
        Me.btChiudi.AutoSize = True
        Me.btChiudi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btChiudi.Location = New System.Drawing.Point(512, 8)
        Me.btChiudi.Name = "btChiudi"
        Me.btChiudi.Size = New System.Drawing.Size(76, 30)
        Me.btChiudi.TabIndex = 0
        Me.btChiudi.Text = "Chiudi"
        Me.btChiudi.UseVisualStyleBackColor = True
        '
        'btSalva
        '
        Me.btSalva.AutoSize = True
        Me.btSalva.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btSalva.Location = New System.Drawing.Point(430, 8)
        Me.btSalva.Name = "btSalva"
        Me.btSalva.Size = New System.Drawing.Size(76, 30)
        Me.btSalva.TabIndex = 1
        Me.btSalva.Text = "Salva"
        Me.btSalva.UseVisualStyleBackColor = True
        '
        'frmConfigura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(620, 483)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblProfilo)
        Me.Controls.Add(Me.cbProfilo)
        Me.Controls.Add(Me.btNuovo)
        Me.Controls.Add(Me.btCancella)
        Me.Controls.Add(Me.grpProfilo)
        Me.Controls.Add(Me.grpOpzioni)
        Me.Controls.Add(Me.pnlScelta)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigura"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profili"
        CType(Me.nudPortaFTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPortaTelnet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudportProxy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfilo.ResumeLayout(False)
        Me.grpProfilo.PerformLayout()
        Me.grpOpzioni.ResumeLayout(False)
        Me.grpOpzioni.PerformLayout()
        Me.pnlScelta.ResumeLayout(False)
        Me.pnlScelta.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProfilo As System.Windows.Forms.Label
    Friend WithEvents cbProfilo As System.Windows.Forms.ComboBox
    Friend WithEvents btNuovo As System.Windows.Forms.Button
    Friend WithEvents btCancella As System.Windows.Forms.Button
    Friend WithEvents lblNome As System.Windows.Forms.Label
    Friend WithEvents txtProfilo As System.Windows.Forms.TextBox
    Friend WithEvents lblIndirizzo As System.Windows.Forms.Label
    Friend WithEvents txtIndirizzo As System.Windows.Forms.TextBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPortaFTP As System.Windows.Forms.Label
    Friend WithEvents nudPortaFTP As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkFTPPassivo As System.Windows.Forms.CheckBox
    Friend WithEvents lblPortaTelnet As System.Windows.Forms.Label
    Friend WithEvents nudPortaTelnet As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDir1 As System.Windows.Forms.Label
    Friend WithEvents txtDir1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDir2 As System.Windows.Forms.Label
    Friend WithEvents txtDir2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSetting As System.Windows.Forms.Label
    Friend WithEvents cbSettings As System.Windows.Forms.ComboBox
    Friend WithEvents lblImpostazioni As System.Windows.Forms.Label
    Friend WithEvents txtImpostDecoder As System.Windows.Forms.TextBox
    Friend WithEvents btImpostDecoder As System.Windows.Forms.Button
    Friend WithEvents lblProfProxyUrl As System.Windows.Forms.Label
    Friend WithEvents txtProfProxyUrl As System.Windows.Forms.TextBox
    Friend WithEvents lblProfUserProxy As System.Windows.Forms.Label
    Friend WithEvents txtProfUserProxy As System.Windows.Forms.TextBox
    Friend WithEvents lblProfPasswordProxy As System.Windows.Forms.Label
    Friend WithEvents txtProfPasswordProxy As System.Windows.Forms.TextBox
    Friend WithEvents lblLingua As System.Windows.Forms.Label
    Friend WithEvents cbLingua As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents cbDefault As System.Windows.Forms.ComboBox
    Friend WithEvents chkNumeraPreferiti As System.Windows.Forms.CheckBox
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents lblurlProxy As System.Windows.Forms.Label
    Friend WithEvents txturlProxy As System.Windows.Forms.TextBox
    Friend WithEvents lblportProxy As System.Windows.Forms.Label
    Friend WithEvents nudportProxy As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbluserProxy As System.Windows.Forms.Label
    Friend WithEvents txtuserProxy As System.Windows.Forms.TextBox
    Friend WithEvents lblpasswordProxy As System.Windows.Forms.Label
    Friend WithEvents txtpasswordProxy As System.Windows.Forms.TextBox
    Friend WithEvents grpProfilo As System.Windows.Forms.GroupBox
    Friend WithEvents grpOpzioni As System.Windows.Forms.GroupBox
    Friend WithEvents pnlScelta As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btChiudi As System.Windows.Forms.Button
    Friend WithEvents btSalva As System.Windows.Forms.Button
End Class
