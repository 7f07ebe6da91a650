<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportInternet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgvSatelliti = New System.Windows.Forms.DataGridView()
        Me.colSelezionato = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNomeSat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPosizione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotTV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotRADIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotDATI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlScelta = New System.Windows.Forms.FlowLayoutPanel()
        Me.btChiudi = New System.Windows.Forms.Button()
        Me.btApplica = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.dgvSatelliti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScelta.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvSatelliti
        '
        Me.dgvSatelliti.AllowUserToAddRows = False
        Me.dgvSatelliti.AllowUserToDeleteRows = False
        Me.dgvSatelliti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSatelliti.BackgroundColor = System.Drawing.Color.White
        Me.dgvSatelliti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSatelliti.AutoGenerateColumns = False
        Me.dgvSatelliti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelezionato, Me.colNomeSat, Me.colPosizione, Me.colTotTV, Me.colTotRADIO, Me.colTotDATI})
        Me.dgvSatelliti.Location = New System.Drawing.Point(3, 5)
        Me.dgvSatelliti.MultiSelect = False
        Me.dgvSatelliti.Name = "dgvSatelliti"
        Me.dgvSatelliti.RowHeadersVisible = False
        Me.dgvSatelliti.Size = New System.Drawing.Size(438, 323)
        Me.dgvSatelliti.TabIndex = 3
        '
        'colSelezionato
        '
        Me.colSelezionato.DataPropertyName = "Selezionato"
        Me.colSelezionato.HeaderText = ""
        Me.colSelezionato.Name = "colSelezionato"
        Me.colSelezionato.Width = 30
        '
        'colNomeSat
        '
        Me.colNomeSat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNomeSat.DataPropertyName = "NomeSat"
        Me.colNomeSat.HeaderText = "Nome satellite"
        Me.colNomeSat.Name = "colNomeSat"
        Me.colNomeSat.ReadOnly = True
        '
        'colPosizione
        '
        Me.colPosizione.DataPropertyName = "position"
        Me.colPosizione.HeaderText = "Posizione"
        Me.colPosizione.Name = "colPosizione"
        Me.colPosizione.ReadOnly = True
        Me.colPosizione.Width = 70
        '
        'colTotTV
        '
        Me.colTotTV.DataPropertyName = "totTV"
        Me.colTotTV.HeaderText = "TV"
        Me.colTotTV.Name = "colTotTV"
        Me.colTotTV.ReadOnly = True
        Me.colTotTV.Width = 60
        '
        'colTotRADIO
        '
        Me.colTotRADIO.DataPropertyName = "totRADIO"
        Me.colTotRADIO.HeaderText = "Radio"
        Me.colTotRADIO.Name = "colTotRADIO"
        Me.colTotRADIO.ReadOnly = True
        Me.colTotRADIO.Width = 60
        '
        'colTotDATI
        '
        Me.colTotDATI.DataPropertyName = "totDATI"
        Me.colTotDATI.HeaderText = "Dati"
        Me.colTotDATI.Name = "colTotDATI"
        Me.colTotDATI.ReadOnly = True
        Me.colTotDATI.Width = 60
        '
        'pnlScelta
        '
        Me.pnlScelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScelta.Controls.Add(Me.btChiudi)
        Me.pnlScelta.Controls.Add(Me.btApplica)
        Me.pnlScelta.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlScelta.Location = New System.Drawing.Point(3, 340)
        Me.pnlScelta.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScelta.Name = "pnlScelta"
        Me.pnlScelta.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlScelta.Size = New System.Drawing.Size(438, 40)
        Me.pnlScelta.TabIndex = 58
        '
        'btChiudi
        '
        Me.btChiudi.AutoSize = True
        Me.btChiudi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btChiudi.Location = New System.Drawing.Point(351, 7)
        Me.btChiudi.Name = "btChiudi"
        Me.btChiudi.Size = New System.Drawing.Size(76, 30)
        Me.btChiudi.TabIndex = 0
        Me.btChiudi.Text = "Chiudi"
        Me.btChiudi.UseVisualStyleBackColor = True
        '
        'btApplica
        '
        Me.btApplica.AutoSize = True
        Me.btApplica.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btApplica.Location = New System.Drawing.Point(269, 7)
        Me.btApplica.Name = "btApplica"
        Me.btApplica.Size = New System.Drawing.Size(76, 30)
        Me.btApplica.TabIndex = 1
        Me.btApplica.Text = "Applica"
        Me.btApplica.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgvSatelliti)
        Me.Panel1.Controls.Add(Me.pnlScelta)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(444, 380)
        Me.Panel1.TabIndex = 59
        '
        'frmImportInternet
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(450, 386)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportInternet"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Importa"
        CType(Me.dgvSatelliti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScelta.ResumeLayout(False)
        Me.pnlScelta.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvSatelliti As System.Windows.Forms.DataGridView
    Friend WithEvents colSelezionato As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNomeSat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPosizione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTotTV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTotRADIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTotDATI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlScelta As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btChiudi As System.Windows.Forms.Button
    Friend WithEvents btApplica As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
