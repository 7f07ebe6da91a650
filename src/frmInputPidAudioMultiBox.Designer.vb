<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputPidAudioMultiBox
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInputPidAudioMultiBox))
        Me.olvListaField = New BrightIdeasSoftware.ObjectListView()
        Me.OlvColumn1 = New BrightIdeasSoftware.OLVColumn()
        Me.OlvPidAudio = New BrightIdeasSoftware.OLVColumn()
        Me.OlvLangAudio = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTypeAudio = New BrightIdeasSoftware.OLVColumn()
        Me.cmsControlloPidAudio = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsControlloPidAudio_Inserisci = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsControlloPidAudio_Cancella = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlScelta = New System.Windows.Forms.FlowLayoutPanel()
        Me.btChiudi = New System.Windows.Forms.Button()
        Me.btSalva = New System.Windows.Forms.Button()
        Me.lblInput = New System.Windows.Forms.Label()
        CType(Me.olvListaField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsControlloPidAudio.SuspendLayout()
        Me.pnlScelta.SuspendLayout()
        Me.SuspendLayout()
        '
        'olvListaField
        '
        Me.olvListaField.AllColumns.Add(Me.OlvColumn1)
        Me.olvListaField.AllColumns.Add(Me.OlvPidAudio)
        Me.olvListaField.AllColumns.Add(Me.OlvLangAudio)
        Me.olvListaField.AllColumns.Add(Me.OlvTypeAudio)
        Me.olvListaField.AlternateRowBackColor = System.Drawing.Color.AliceBlue
        Me.olvListaField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.olvListaField.BackColor = System.Drawing.SystemColors.Window
        Me.olvListaField.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.olvListaField.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.OlvColumn1, Me.OlvPidAudio, Me.OlvLangAudio, Me.OlvTypeAudio})
        Me.olvListaField.ContextMenuStrip = Me.cmsControlloPidAudio
        Me.olvListaField.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.olvListaField.FullRowSelect = True
        Me.olvListaField.GridLines = True
        Me.olvListaField.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.olvListaField.HideSelection = False
        Me.olvListaField.IsSearchOnSortColumn = False
        Me.olvListaField.Location = New System.Drawing.Point(14, 45)
        Me.olvListaField.MultiSelect = False
        Me.olvListaField.Name = "olvListaField"
        Me.olvListaField.ShowSortIndicators = False
        Me.olvListaField.Size = New System.Drawing.Size(341, 106)
        Me.olvListaField.SortGroupItemsByPrimaryColumn = False
        Me.olvListaField.TabIndex = 9
        Me.olvListaField.UseAlternatingBackColors = True
        Me.olvListaField.UseCellFormatEvents = True
        Me.olvListaField.UseCompatibleStateImageBehavior = False
        Me.olvListaField.View = System.Windows.Forms.View.Details
        '
        'OlvColumn1
        '
        Me.OlvColumn1.IsEditable = False
        Me.OlvColumn1.IsVisible = False
        Me.OlvColumn1.Width = 0
        '
        'OlvPidAudio
        '
        Me.OlvPidAudio.AspectName = "PidAudio"
        Me.OlvPidAudio.CellVerticalAlignment = System.Drawing.StringAlignment.Center
        Me.OlvPidAudio.Groupable = False
        Me.OlvPidAudio.MaximumWidth = 100
        Me.OlvPidAudio.MinimumWidth = 100
        Me.OlvPidAudio.Text = "Audio"
        Me.OlvPidAudio.Width = 100
        '
        'OlvLangAudio
        '
        Me.OlvLangAudio.AspectName = "LangAudio"
        Me.OlvLangAudio.CellVerticalAlignment = System.Drawing.StringAlignment.Center
        Me.OlvLangAudio.FillsFreeSpace = True
        Me.OlvLangAudio.MaximumWidth = 200
        Me.OlvLangAudio.MinimumWidth = 100
        Me.OlvLangAudio.Sortable = False
        Me.OlvLangAudio.Text = "Lang"
        Me.OlvLangAudio.Width = 100
        '
        'OlvTypeAudio
        '
        Me.OlvTypeAudio.AspectName = "TypeAudio"
        Me.OlvTypeAudio.CellVerticalAlignment = System.Drawing.StringAlignment.Center
        Me.OlvTypeAudio.FillsFreeSpace = True
        Me.OlvTypeAudio.MaximumWidth = 120
        Me.OlvTypeAudio.MinimumWidth = 120
        Me.OlvTypeAudio.Sortable = False
        Me.OlvTypeAudio.Text = "Type"
        Me.OlvTypeAudio.Width = 120
        '
        'cmsControlloPidAudio
        '
        Me.cmsControlloPidAudio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsControlloPidAudio.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsControlloPidAudio_Inserisci, Me.cmsControlloPidAudio_Cancella})
        Me.cmsControlloPidAudio.Name = "cmsControlloPidAudio"
        Me.cmsControlloPidAudio.Size = New System.Drawing.Size(153, 70)
        '
        'cmsControlloPidAudio_Inserisci
        '
        Me.cmsControlloPidAudio_Inserisci.Image = CType(resources.GetObject("cmsControlloPidAudio_Inserisci.Image"), System.Drawing.Image)
        Me.cmsControlloPidAudio_Inserisci.Name = "cmsControlloPidAudio_Inserisci"
        Me.cmsControlloPidAudio_Inserisci.Size = New System.Drawing.Size(152, 22)
        Me.cmsControlloPidAudio_Inserisci.Text = "Inserisci PID"
        '
        'cmsControlloPidAudio_Cancella
        '
        Me.cmsControlloPidAudio_Cancella.Image = CType(resources.GetObject("cmsControlloPidAudio_Cancella.Image"), System.Drawing.Image)
        Me.cmsControlloPidAudio_Cancella.Name = "cmsControlloPidAudio_Cancella"
        Me.cmsControlloPidAudio_Cancella.Size = New System.Drawing.Size(152, 22)
        Me.cmsControlloPidAudio_Cancella.Text = "Cancella PID"
        '
        'pnlScelta
        '
        Me.pnlScelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScelta.Controls.Add(Me.btChiudi)
        Me.pnlScelta.Controls.Add(Me.btSalva)
        Me.pnlScelta.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlScelta.Location = New System.Drawing.Point(14, 159)
        Me.pnlScelta.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlScelta.Name = "pnlScelta"
        Me.pnlScelta.Padding = New System.Windows.Forms.Padding(0, 0, 14, 0)
        Me.pnlScelta.Size = New System.Drawing.Size(341, 37)
        Me.pnlScelta.TabIndex = 59
        '
        'btChiudi
        '
        Me.btChiudi.AutoSize = True
        Me.btChiudi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btChiudi.Image = CType(resources.GetObject("btChiudi.Image"), System.Drawing.Image)
        Me.btChiudi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btChiudi.Location = New System.Drawing.Point(242, 3)
        Me.btChiudi.Name = "btChiudi"
        Me.btChiudi.Size = New System.Drawing.Size(82, 30)
        Me.btChiudi.TabIndex = 0
        Me.btChiudi.Text = "Annulla"
        Me.btChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btChiudi.UseVisualStyleBackColor = True
        '
        'btSalva
        '
        Me.btSalva.AutoSize = True
        Me.btSalva.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btSalva.FlatAppearance.BorderSize = 0
        Me.btSalva.Image = CType(resources.GetObject("btSalva.Image"), System.Drawing.Image)
        Me.btSalva.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btSalva.Location = New System.Drawing.Point(180, 3)
        Me.btSalva.Name = "btSalva"
        Me.btSalva.Size = New System.Drawing.Size(56, 30)
        Me.btSalva.TabIndex = 1
        Me.btSalva.Text = "Ok"
        Me.btSalva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btSalva.UseVisualStyleBackColor = True
        '
        'lblInput
        '
        Me.lblInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInput.Location = New System.Drawing.Point(10, 4)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(345, 36)
        Me.lblInput.TabIndex = 60
        Me.lblInput.Text = "Gestione PID Audio"
        Me.lblInput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmInputPidAudioMultiBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(369, 205)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInput)
        Me.Controls.Add(Me.olvListaField)
        Me.Controls.Add(Me.pnlScelta)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputPidAudioMultiBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Input"
        CType(Me.olvListaField, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsControlloPidAudio.ResumeLayout(False)
        Me.pnlScelta.ResumeLayout(False)
        Me.pnlScelta.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents olvListaField As BrightIdeasSoftware.ObjectListView
    Friend WithEvents OlvPidAudio As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvTypeAudio As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvLangAudio As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvColumn1 As BrightIdeasSoftware.OLVColumn
    Friend WithEvents pnlScelta As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btChiudi As System.Windows.Forms.Button
    Friend WithEvents btSalva As System.Windows.Forms.Button
    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents cmsControlloPidAudio As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsControlloPidAudio_Inserisci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsControlloPidAudio_Cancella As System.Windows.Forms.ToolStripMenuItem
End Class
