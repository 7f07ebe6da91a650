<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfrontaFile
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
        Me.lvConfronto = New System.Windows.Forms.ListView()
        Me.colStato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSatellite = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCanale = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCanaleAltro = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlScelta = New System.Windows.Forms.FlowLayoutPanel()
        Me.btChiudi = New System.Windows.Forms.Button()
        Me.btConfronta = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlScelta.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvConfronto
        '
        Me.lvConfronto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvConfronto.BackColor = System.Drawing.Color.White
        Me.lvConfronto.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStato, Me.colSatellite, Me.colCanale, Me.colCanaleAltro, Me.colSID, Me.colTID, Me.colNID})
        Me.lvConfronto.FullRowSelect = True
        Me.lvConfronto.GridLines = True
        Me.lvConfronto.HideSelection = False
        Me.lvConfronto.Location = New System.Drawing.Point(3, 5)
        Me.lvConfronto.Name = "lvConfronto"
        Me.lvConfronto.Size = New System.Drawing.Size(748, 383)
        Me.lvConfronto.TabIndex = 3
        Me.lvConfronto.UseCompatibleStateImageBehavior = False
        Me.lvConfronto.View = System.Windows.Forms.View.Details
        '
        'colStato
        '
        Me.colStato.Text = "Confronto"
        Me.colStato.Width = 150
        '
        'colSatellite
        '
        Me.colSatellite.Text = "Satellite"
        Me.colSatellite.Width = 130
        '
        'colCanale
        '
        Me.colCanale.Text = "Lista corrente"
        Me.colCanale.Width = 160
        '
        'colCanaleAltro
        '
        Me.colCanaleAltro.Text = "Altra lista"
        Me.colCanaleAltro.Width = 160
        '
        'colSID
        '
        Me.colSID.Text = "SID"
        Me.colSID.Width = 45
        '
        'colTID
        '
        Me.colTID.Text = "TID"
        Me.colTID.Width = 45
        '
        'colNID
        '
        Me.colNID.Text = "NID"
        Me.colNID.Width = 45
        '
        'pnlScelta
        '
        Me.pnlScelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScelta.Controls.Add(Me.btChiudi)
        Me.pnlScelta.Controls.Add(Me.btConfronta)
        Me.pnlScelta.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlScelta.Location = New System.Drawing.Point(3, 400)
        Me.pnlScelta.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScelta.Name = "pnlScelta"
        Me.pnlScelta.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlScelta.Size = New System.Drawing.Size(748, 40)
        Me.pnlScelta.TabIndex = 58
        '
        'btChiudi
        '
        Me.btChiudi.AutoSize = True
        Me.btChiudi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btChiudi.Location = New System.Drawing.Point(661, 7)
        Me.btChiudi.Name = "btChiudi"
        Me.btChiudi.Size = New System.Drawing.Size(76, 30)
        Me.btChiudi.TabIndex = 0
        Me.btChiudi.Text = "Chiudi"
        Me.btChiudi.UseVisualStyleBackColor = True
        '
        'btConfronta
        '
        Me.btConfronta.AutoSize = True
        Me.btConfronta.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btConfronta.Location = New System.Drawing.Point(569, 7)
        Me.btConfronta.Name = "btConfronta"
        Me.btConfronta.Size = New System.Drawing.Size(86, 30)
        Me.btConfronta.TabIndex = 1
        Me.btConfronta.Text = "Confronta"
        Me.btConfronta.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvConfronto)
        Me.Panel1.Controls.Add(Me.pnlScelta)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(754, 440)
        Me.Panel1.TabIndex = 59
        '
        'frmConfrontaFile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(760, 446)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfrontaFile"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Confronta"
        Me.pnlScelta.ResumeLayout(False)
        Me.pnlScelta.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvConfronto As System.Windows.Forms.ListView
    Friend WithEvents colStato As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSatellite As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCanale As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCanaleAltro As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNID As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlScelta As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btChiudi As System.Windows.Forms.Button
    Friend WithEvents btConfronta As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
