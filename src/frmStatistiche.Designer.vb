<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatistiche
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatistiche))
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btChiudi = New System.Windows.Forms.Button()
        Me.ObjectListView1 = New BrightIdeasSoftware.ObjectListView()
        Me.OlvNomeSatellite = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTot_canaleTV = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTot_CanaleTVcod = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTot_CanaleTVHD = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTot_CanaleRADIO = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTot_canaleRADIOcod = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTot_CanaleDATI = New BrightIdeasSoftware.OLVColumn()
        Me.OlvTot_canale = New BrightIdeasSoftware.OLVColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5.SuspendLayout()
        CType(Me.ObjectListView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel5
        '
        Me.Panel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel5.Controls.Add(Me.btChiudi)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(5, 350)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel5.Size = New System.Drawing.Size(913, 38)
        Me.Panel5.TabIndex = 82
        '
        'btChiudi
        '
        Me.btChiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btChiudi.AutoSize = True
        Me.btChiudi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btChiudi.Image = CType(resources.GetObject("btChiudi.Image"), System.Drawing.Image)
        Me.btChiudi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btChiudi.Location = New System.Drawing.Point(828, 3)
        Me.btChiudi.Name = "btChiudi"
        Me.btChiudi.Size = New System.Drawing.Size(76, 30)
        Me.btChiudi.TabIndex = 0
        Me.btChiudi.Text = "Chiudi"
        Me.btChiudi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btChiudi.UseVisualStyleBackColor = True
        '
        'ObjectListView1
        '
        Me.ObjectListView1.AllColumns.Add(Me.OlvNomeSatellite)
        Me.ObjectListView1.AllColumns.Add(Me.OlvTot_canaleTV)
        Me.ObjectListView1.AllColumns.Add(Me.OlvTot_CanaleTVcod)
        Me.ObjectListView1.AllColumns.Add(Me.OlvTot_CanaleTVHD)
        Me.ObjectListView1.AllColumns.Add(Me.OlvTot_CanaleRADIO)
        Me.ObjectListView1.AllColumns.Add(Me.OlvTot_canaleRADIOcod)
        Me.ObjectListView1.AllColumns.Add(Me.OlvTot_CanaleDATI)
        Me.ObjectListView1.AllColumns.Add(Me.OlvTot_canale)
        Me.ObjectListView1.AlternateRowBackColor = System.Drawing.Color.AliceBlue
        Me.ObjectListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.OlvNomeSatellite, Me.OlvTot_canaleTV, Me.OlvTot_CanaleTVcod, Me.OlvTot_CanaleTVHD, Me.OlvTot_CanaleRADIO, Me.OlvTot_canaleRADIOcod, Me.OlvTot_CanaleDATI, Me.OlvTot_canale})
        Me.ObjectListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjectListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ObjectListView1.FullRowSelect = True
        Me.ObjectListView1.GridLines = True
        Me.ObjectListView1.GroupImageList = Me.ImageList1
        Me.ObjectListView1.HasCollapsibleGroups = False
        Me.ObjectListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ObjectListView1.HeaderWordWrap = True
        Me.ObjectListView1.Location = New System.Drawing.Point(0, 0)
        Me.ObjectListView1.Name = "ObjectListView1"
        Me.ObjectListView1.ShowGroups = False
        Me.ObjectListView1.Size = New System.Drawing.Size(913, 339)
        Me.ObjectListView1.SmallImageList = Me.ImageList1
        Me.ObjectListView1.SortGroupItemsByPrimaryColumn = False
        Me.ObjectListView1.TabIndex = 81
        Me.ObjectListView1.UseAlternatingBackColors = True
        Me.ObjectListView1.UseCompatibleStateImageBehavior = False
        Me.ObjectListView1.View = System.Windows.Forms.View.Details
        '
        'OlvNomeSatellite
        '
        Me.OlvNomeSatellite.AspectName = "NomeSatellite"
        Me.OlvNomeSatellite.Groupable = False
        Me.OlvNomeSatellite.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvNomeSatellite.IsEditable = False
        Me.OlvNomeSatellite.MaximumWidth = 200
        Me.OlvNomeSatellite.MinimumWidth = 200
        Me.OlvNomeSatellite.Text = "Satellite"
        Me.OlvNomeSatellite.Width = 200
        '
        'OlvTot_canaleTV
        '
        Me.OlvTot_canaleTV.AspectName = "tot_canaleTV"
        Me.OlvTot_canaleTV.Groupable = False
        Me.OlvTot_canaleTV.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_canaleTV.IsEditable = False
        Me.OlvTot_canaleTV.MaximumWidth = 100
        Me.OlvTot_canaleTV.MinimumWidth = 100
        Me.OlvTot_canaleTV.Sortable = False
        Me.OlvTot_canaleTV.Text = "canali TV"
        Me.OlvTot_canaleTV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_canaleTV.Width = 100
        '
        'OlvTot_CanaleTVcod
        '
        Me.OlvTot_CanaleTVcod.AspectName = "tot_canaleTVcod"
        Me.OlvTot_CanaleTVcod.Groupable = False
        Me.OlvTot_CanaleTVcod.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleTVcod.IsEditable = False
        Me.OlvTot_CanaleTVcod.MaximumWidth = 100
        Me.OlvTot_CanaleTVcod.MinimumWidth = 100
        Me.OlvTot_CanaleTVcod.Sortable = False
        Me.OlvTot_CanaleTVcod.Text = "canali TV codif"
        Me.OlvTot_CanaleTVcod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleTVcod.Width = 100
        '
        'OlvTot_CanaleTVHD
        '
        Me.OlvTot_CanaleTVHD.AspectName = "tot_canaleTVhd"
        Me.OlvTot_CanaleTVHD.Groupable = False
        Me.OlvTot_CanaleTVHD.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleTVHD.IsEditable = False
        Me.OlvTot_CanaleTVHD.MaximumWidth = 100
        Me.OlvTot_CanaleTVHD.MinimumWidth = 100
        Me.OlvTot_CanaleTVHD.Sortable = False
        Me.OlvTot_CanaleTVHD.Text = "canali TV HD"
        Me.OlvTot_CanaleTVHD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleTVHD.Width = 100
        '
        'OlvTot_CanaleRADIO
        '
        Me.OlvTot_CanaleRADIO.AspectName = "tot_canaleRADIO"
        Me.OlvTot_CanaleRADIO.Groupable = False
        Me.OlvTot_CanaleRADIO.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleRADIO.IsEditable = False
        Me.OlvTot_CanaleRADIO.MaximumWidth = 100
        Me.OlvTot_CanaleRADIO.MinimumWidth = 100
        Me.OlvTot_CanaleRADIO.Sortable = False
        Me.OlvTot_CanaleRADIO.Text = "canali RADIO"
        Me.OlvTot_CanaleRADIO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleRADIO.Width = 100
        '
        'OlvTot_canaleRADIOcod
        '
        Me.OlvTot_canaleRADIOcod.AspectName = "tot_canaleRADIOcod"
        Me.OlvTot_canaleRADIOcod.Groupable = False
        Me.OlvTot_canaleRADIOcod.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_canaleRADIOcod.IsEditable = False
        Me.OlvTot_canaleRADIOcod.MaximumWidth = 100
        Me.OlvTot_canaleRADIOcod.MinimumWidth = 100
        Me.OlvTot_canaleRADIOcod.Sortable = False
        Me.OlvTot_canaleRADIOcod.Text = "canali RADIO codif."
        Me.OlvTot_canaleRADIOcod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_canaleRADIOcod.Width = 100
        '
        'OlvTot_CanaleDATI
        '
        Me.OlvTot_CanaleDATI.AspectName = "tot_canaleDATI"
        Me.OlvTot_CanaleDATI.Groupable = False
        Me.OlvTot_CanaleDATI.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleDATI.IsEditable = False
        Me.OlvTot_CanaleDATI.MaximumWidth = 100
        Me.OlvTot_CanaleDATI.MinimumWidth = 100
        Me.OlvTot_CanaleDATI.Sortable = False
        Me.OlvTot_CanaleDATI.Text = "canali DATI"
        Me.OlvTot_CanaleDATI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_CanaleDATI.Width = 100
        '
        'OlvTot_canale
        '
        Me.OlvTot_canale.AspectName = "tot_canale"
        Me.OlvTot_canale.FillsFreeSpace = True
        Me.OlvTot_canale.Groupable = False
        Me.OlvTot_canale.HeaderTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_canale.IsEditable = False
        Me.OlvTot_canale.Sortable = False
        Me.OlvTot_canale.Text = "Totali"
        Me.OlvTot_canale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OlvTot_canale.Width = 100
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "TV")
        Me.ImageList1.Images.SetKeyName(1, "RADIO")
        Me.ImageList1.Images.SetKeyName(2, "SAT")
        Me.ImageList1.Images.SetKeyName(3, "TP")
        Me.ImageList1.Images.SetKeyName(4, "DDT")
        Me.ImageList1.Images.SetKeyName(5, "IPTV")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ObjectListView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(913, 339)
        Me.Panel1.TabIndex = 83
        '
        'frmStatistiche
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(923, 393)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStatistiche"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Statistiche dati"
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.ObjectListView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btChiudi As System.Windows.Forms.Button
    Friend WithEvents ObjectListView1 As BrightIdeasSoftware.ObjectListView
    Friend WithEvents OlvNomeSatellite As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvTot_canaleTV As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvTot_CanaleTVcod As BrightIdeasSoftware.OLVColumn
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OlvTot_CanaleTVHD As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvTot_CanaleRADIO As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvTot_canaleRADIOcod As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvTot_CanaleDATI As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvTot_canale As BrightIdeasSoftware.OLVColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
