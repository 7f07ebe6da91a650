<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputIPTV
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInputIPTV))
        Me.pnlScelta = New System.Windows.Forms.FlowLayoutPanel()
        Me.btChiudi = New System.Windows.Forms.Button()
        Me.btApplica = New System.Windows.Forms.Button()
        Me.lblNomeCanale = New System.Windows.Forms.Label()
        Me.lblURL = New System.Windows.Forms.Label()
        Me.rbTV = New System.Windows.Forms.RadioButton()
        Me.rbRadio = New System.Windows.Forms.RadioButton()
        Me.txtNomeCanaleIPTV = New System.Windows.Forms.TextBox()
        Me.txtURLiptv = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlScelta.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlScelta
        '
        Me.pnlScelta.Controls.Add(Me.btChiudi)
        Me.pnlScelta.Controls.Add(Me.btApplica)
        Me.pnlScelta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlScelta.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlScelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlScelta.Location = New System.Drawing.Point(0, 135)
        Me.pnlScelta.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScelta.Name = "pnlScelta"
        Me.pnlScelta.Padding = New System.Windows.Forms.Padding(0, 6, 6, 6)
        Me.pnlScelta.Size = New System.Drawing.Size(402, 42)
        Me.pnlScelta.TabIndex = 57
        '
        'btChiudi
        '
        Me.btChiudi.AutoSize = True
        Me.btChiudi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btChiudi.Image = CType(resources.GetObject("btChiudi.Image"), System.Drawing.Image)
        Me.btChiudi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btChiudi.Location = New System.Drawing.Point(317, 9)
        Me.btChiudi.Name = "btChiudi"
        Me.btChiudi.Size = New System.Drawing.Size(76, 30)
        Me.btChiudi.TabIndex = 0
        Me.btChiudi.Text = "Chiudi"
        Me.btChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btChiudi.UseVisualStyleBackColor = True
        '
        'btApplica
        '
        Me.btApplica.AutoSize = True
        Me.btApplica.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btApplica.FlatAppearance.BorderSize = 0
        Me.btApplica.Image = CType(resources.GetObject("btApplica.Image"), System.Drawing.Image)
        Me.btApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btApplica.Location = New System.Drawing.Point(230, 9)
        Me.btApplica.Name = "btApplica"
        Me.btApplica.Size = New System.Drawing.Size(81, 30)
        Me.btApplica.TabIndex = 1
        Me.btApplica.Text = "Applica"
        Me.btApplica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btApplica.UseVisualStyleBackColor = True
        '
        'lblNomeCanale
        '
        Me.lblNomeCanale.AutoSize = True
        Me.lblNomeCanale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeCanale.Location = New System.Drawing.Point(3, 9)
        Me.lblNomeCanale.Name = "lblNomeCanale"
        Me.lblNomeCanale.Size = New System.Drawing.Size(81, 15)
        Me.lblNomeCanale.TabIndex = 59
        Me.lblNomeCanale.Text = "Nome canale"
        '
        'lblURL
        '
        Me.lblURL.AutoSize = True
        Me.lblURL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblURL.Location = New System.Drawing.Point(3, 40)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(32, 15)
        Me.lblURL.TabIndex = 60
        Me.lblURL.Text = "URL"
        '
        'rbTV
        '
        Me.rbTV.AutoSize = True
        Me.rbTV.Checked = True
        Me.rbTV.Location = New System.Drawing.Point(6, 69)
        Me.rbTV.Name = "rbTV"
        Me.rbTV.Size = New System.Drawing.Size(39, 19)
        Me.rbTV.TabIndex = 61
        Me.rbTV.TabStop = True
        Me.rbTV.Text = "TV"
        Me.rbTV.UseVisualStyleBackColor = True
        '
        'rbRadio
        '
        Me.rbRadio.AutoSize = True
        Me.rbRadio.Location = New System.Drawing.Point(6, 94)
        Me.rbRadio.Name = "rbRadio"
        Me.rbRadio.Size = New System.Drawing.Size(58, 19)
        Me.rbRadio.TabIndex = 62
        Me.rbRadio.Text = "Radio"
        Me.rbRadio.UseVisualStyleBackColor = True
        '
        'txtNomeCanaleIPTV
        '
        Me.txtNomeCanaleIPTV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNomeCanaleIPTV.Location = New System.Drawing.Point(91, 6)
        Me.txtNomeCanaleIPTV.Name = "txtNomeCanaleIPTV"
        Me.txtNomeCanaleIPTV.Size = New System.Drawing.Size(294, 21)
        Me.txtNomeCanaleIPTV.TabIndex = 63
        '
        'txtURLiptv
        '
        Me.txtURLiptv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtURLiptv.Location = New System.Drawing.Point(91, 37)
        Me.txtURLiptv.Multiline = True
        Me.txtURLiptv.Name = "txtURLiptv"
        Me.txtURLiptv.Size = New System.Drawing.Size(294, 51)
        Me.txtURLiptv.TabIndex = 64
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblNomeCanale)
        Me.Panel1.Controls.Add(Me.txtURLiptv)
        Me.Panel1.Controls.Add(Me.lblURL)
        Me.Panel1.Controls.Add(Me.txtNomeCanaleIPTV)
        Me.Panel1.Controls.Add(Me.rbTV)
        Me.Panel1.Controls.Add(Me.rbRadio)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(402, 133)
        Me.Panel1.TabIndex = 65
        '
        'frmInputIPTV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(402, 177)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlScelta)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputIPTV"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmImportIPTV"
        Me.pnlScelta.ResumeLayout(False)
        Me.pnlScelta.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlScelta As FlowLayoutPanel
    Friend WithEvents btChiudi As Button
    Friend WithEvents btApplica As Button
    Friend WithEvents lblNomeCanale As Label
    Friend WithEvents lblURL As Label
    Friend WithEvents rbTV As RadioButton
    Friend WithEvents rbRadio As RadioButton
    Friend WithEvents txtNomeCanaleIPTV As TextBox
    Friend WithEvents txtURLiptv As TextBox
    Friend WithEvents Panel1 As Panel
End Class
