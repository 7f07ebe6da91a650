<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportIPTV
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportIPTV))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsSelezionaElementi = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDeselezionaElementi = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlScelta = New System.Windows.Forms.FlowLayoutPanel()
        Me.btChiudi = New System.Windows.Forms.Button()
        Me.btApplica = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btDownload = New System.Windows.Forms.Button()
        Me.olvListaCanaliIPTV = New BrightIdeasSoftware.ObjectListView()
        Me.OlvNomeIPTV = New BrightIdeasSoftware.OLVColumn()
        Me.OlvURLIPTV = New BrightIdeasSoftware.OLVColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlScelta.SuspendLayout()
        CType(Me.olvListaCanaliIPTV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsSelezionaElementi, Me.cmsDeselezionaElementi})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(233, 56)
        '
        'cmsSelezionaElementi
        '
        Me.cmsSelezionaElementi.Image = CType(resources.GetObject("cmsSelezionaElementi.Image"), System.Drawing.Image)
        Me.cmsSelezionaElementi.Name = "cmsSelezionaElementi"
        Me.cmsSelezionaElementi.Size = New System.Drawing.Size(232, 26)
        Me.cmsSelezionaElementi.Text = "Seleziona tutti i canali IPTV"
        '
        'cmsDeselezionaElementi
        '
        Me.cmsDeselezionaElementi.Image = CType(resources.GetObject("cmsDeselezionaElementi.Image"), System.Drawing.Image)
        Me.cmsDeselezionaElementi.Name = "cmsDeselezionaElementi"
        Me.cmsDeselezionaElementi.Size = New System.Drawing.Size(232, 26)
        Me.cmsDeselezionaElementi.Text = "Deselziona tutti i canali IPTV"
        '
        'pnlScelta
        '
        Me.pnlScelta.Controls.Add(Me.btChiudi)
        Me.pnlScelta.Controls.Add(Me.btApplica)
        Me.pnlScelta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlScelta.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlScelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlScelta.Location = New System.Drawing.Point(0, 397)
        Me.pnlScelta.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScelta.Name = "pnlScelta"
        Me.pnlScelta.Padding = New System.Windows.Forms.Padding(0, 6, 6, 6)
        Me.pnlScelta.Size = New System.Drawing.Size(608, 49)
        Me.pnlScelta.TabIndex = 57
        '
        'btChiudi
        '
        Me.btChiudi.AutoSize = True
        Me.btChiudi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btChiudi.Image = CType(resources.GetObject("btChiudi.Image"), System.Drawing.Image)
        Me.btChiudi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btChiudi.Location = New System.Drawing.Point(523, 9)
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
        Me.btApplica.Location = New System.Drawing.Point(436, 9)
        Me.btApplica.Name = "btApplica"
        Me.btApplica.Size = New System.Drawing.Size(81, 30)
        Me.btApplica.TabIndex = 1
        Me.btApplica.Text = "Applica"
        Me.btApplica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btApplica.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(13, 18)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(201, 15)
        Me.lblInfo.TabIndex = 59
        Me.lblInfo.Text = "Selezionale il file m3u da importare"
        '
        'btDownload
        '
        Me.btDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDownload.AutoSize = True
        Me.btDownload.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btDownload.FlatAppearance.BorderSize = 0
        Me.btDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btDownload.Image = CType(resources.GetObject("btDownload.Image"), System.Drawing.Image)
        Me.btDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btDownload.Location = New System.Drawing.Point(499, 10)
        Me.btDownload.Name = "btDownload"
        Me.btDownload.Size = New System.Drawing.Size(97, 30)
        Me.btDownload.TabIndex = 58
        Me.btDownload.Text = "Download"
        Me.btDownload.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDownload.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btDownload.UseVisualStyleBackColor = True
        '
        'olvListaCanaliIPTV
        '
        Me.olvListaCanaliIPTV.AllColumns.Add(Me.OlvNomeIPTV)
        Me.olvListaCanaliIPTV.AllColumns.Add(Me.OlvURLIPTV)
        Me.olvListaCanaliIPTV.AlternateRowBackColor = System.Drawing.Color.AliceBlue
        Me.olvListaCanaliIPTV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.olvListaCanaliIPTV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.OlvNomeIPTV, Me.OlvURLIPTV})
        Me.olvListaCanaliIPTV.ContextMenuStrip = Me.ContextMenuStrip1
        Me.olvListaCanaliIPTV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.olvListaCanaliIPTV.FullRowSelect = True
        Me.olvListaCanaliIPTV.GridLines = True
        Me.olvListaCanaliIPTV.Location = New System.Drawing.Point(12, 55)
        Me.olvListaCanaliIPTV.Name = "olvListaCanaliIPTV"
        Me.olvListaCanaliIPTV.Size = New System.Drawing.Size(584, 327)
        Me.olvListaCanaliIPTV.TabIndex = 99
        Me.olvListaCanaliIPTV.UseAlternatingBackColors = True
        Me.olvListaCanaliIPTV.UseCompatibleStateImageBehavior = False
        Me.olvListaCanaliIPTV.View = System.Windows.Forms.View.Details
        '
        'OlvNomeIPTV
        '
        Me.OlvNomeIPTV.AspectName = "nomeCanaleIPTV"
        Me.OlvNomeIPTV.MaximumWidth = 200
        Me.OlvNomeIPTV.MinimumWidth = 200
        Me.OlvNomeIPTV.Text = "Nome"
        Me.OlvNomeIPTV.Width = 200
        '
        'OlvURLIPTV
        '
        Me.OlvURLIPTV.AspectName = "URLCanaleIPTV"
        Me.OlvURLIPTV.FillsFreeSpace = True
        Me.OlvURLIPTV.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvURLIPTV.Text = "URL"
        Me.OlvURLIPTV.Width = 25
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblInfo)
        Me.Panel1.Controls.Add(Me.btDownload)
        Me.Panel1.Controls.Add(Me.olvListaCanaliIPTV)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 394)
        Me.Panel1.TabIndex = 100
        '
        'frmImportIPTV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(608, 446)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlScelta)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportIPTV"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmImportIPTV"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlScelta.ResumeLayout(False)
        Me.pnlScelta.PerformLayout()
        CType(Me.olvListaCanaliIPTV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnlScelta As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btChiudi As System.Windows.Forms.Button
    Friend WithEvents btApplica As System.Windows.Forms.Button
    Friend WithEvents btDownload As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsSelezionaElementi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDeselezionaElementi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents olvListaCanaliIPTV As BrightIdeasSoftware.ObjectListView
    Friend WithEvents OlvNomeIPTV As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvURLIPTV As BrightIdeasSoftware.OLVColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
