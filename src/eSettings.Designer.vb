<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class eSettings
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(eSettings))
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.OlvIDBouquet = New BrightIdeasSoftware.OLVColumn()
        Me.miniToolStrip = New System.Windows.Forms.StatusStrip()
        Me.tslTotTv = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslTotRadio = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslTotDati = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslTotListaBouquet = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslTotCanaliBouquet = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuStrip1_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Strumenti = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool_Apri = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1_File_LeggiDaFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_File_ScriviSuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_File_LeggiDaDecoder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_File_ScriviSuDecoder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool_Open = New System.Windows.Forms.ToolStripButton()
        Me.MenuTool_Salva = New System.Windows.Forms.ToolStripButton()
        Me.MenuTool_FromDecoder = New System.Windows.Forms.ToolStripButton()
        Me.MenuTool_ToDecoder = New System.Windows.Forms.ToolStripButton()
        Me.HeaderFormatStyle1 = New BrightIdeasSoftware.HeaderFormatStyle()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip1_File_Esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Strumenti_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Strumenti_Confronta = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Strumenti_Dati = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Strumenti_Statistica = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Strumenti_GestioneSatellite = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Configura = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip1_Configura_Profili = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbTipo = New System.Windows.Forms.ComboBox()
        Me.cbsatelliti = New System.Windows.Forms.ComboBox()
        Me.OlvListaCanali = New BrightIdeasSoftware.FastObjectListView()
        Me.OlvNomeCanale = New BrightIdeasSoftware.OLVColumn()
        Me.OlvStatus = New BrightIdeasSoftware.OLVColumn()
        Me.OlvPosSat = New BrightIdeasSoftware.OLVColumn()
        Me.OlvProvider = New BrightIdeasSoftware.OLVColumn()
        Me.OlvFrequenza = New BrightIdeasSoftware.OLVColumn()
        Me.OlvSID = New BrightIdeasSoftware.OLVColumn()
        Me.olvListaBouquet = New BrightIdeasSoftware.FastObjectListView()
        Me.OlvBouquetName = New BrightIdeasSoftware.OLVColumn()
        Me.olvListaPreferiti = New BrightIdeasSoftware.FastObjectListView()
        Me.olvPrefCanale = New BrightIdeasSoftware.OLVColumn()
        Me.olvPrefStatus = New BrightIdeasSoftware.OLVColumn()
        Me.olvPrefSat = New BrightIdeasSoftware.OLVColumn()
        Me.olvPrefSID = New BrightIdeasSoftware.OLVColumn()
        Me.olvPrefFreq = New BrightIdeasSoftware.OLVColumn()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tss_Tot_Canali_TV = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tss_Tot_Canali_Radio = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tss_Tot_Canali_Dati = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tss_Tot_Canali_in_lista = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.tss_Tot_Bouquet = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip3 = New System.Windows.Forms.StatusStrip()
        Me.tss_Tot_CanaliPreferiti = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.lblSatellite = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.OlvTypeBouquet = New BrightIdeasSoftware.OLVColumn()
        Me.OlvidPreferiti = New BrightIdeasSoftware.OLVColumn()
        Me.cmsListaCanali = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsListaCanali_ModificaCanale = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_CancellaCanale = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsListaCanali_CancellaSatellite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsListaCanali_Blocca = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Nascondi = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Criptato = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsListaCanali_EsportaDati = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsListaCanali_Cerca = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Filtro = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaBouquet = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsListaBouquet_Inserisci = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaBouquet_Modifica = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaBouquet_Cancella = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaBouquet_Esporta = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaBouquet_Importa = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsListaPreferiti = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsListaPreferiti_InserisciMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_CancellaPreferiti = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsListaPreferiti_Copia = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_Taglia = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_Incolla = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Blocca_Attiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Blocca_Disattiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Nascondi_Attiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Nascondi_Disattiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Criptato_Attiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_Criptato_Disattiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tsFiltro = New System.Windows.Forms.ToolStrip()
        Me.tsFiltro_Chiudi = New System.Windows.Forms.ToolStripButton()
        Me.tsFiltro_Testo = New System.Windows.Forms.ToolStripTextBox()
        Me.tsFiltro_Filtro = New System.Windows.Forms.ToolStripButton()
        Me.tsCerca = New System.Windows.Forms.ToolStrip()
        Me.tsCerca_Chiudi = New System.Windows.Forms.ToolStripButton()
        Me.tsCerca_Testo = New System.Windows.Forms.ToolStripTextBox()
        Me.tsCerca_CercaGIU = New System.Windows.Forms.ToolStripButton()
        Me.tsCerca_cercaSU = New System.Windows.Forms.ToolStripButton()
        Me.cmsListaBouquet_Inserisci_TV = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaBouquet_Inserisci_Radio = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_ModificaMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip1_Help_Info = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Help_Aggiorna = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1_Help_Guida = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip1_Help_NoteVersione = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmsListaPreferiti_Blocca = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_Blocca_Attiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_Blocca_Disattiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_Nascondi = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_Nascondi_Attiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaPreferiti_Nascondi_Disattiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsListaCanali_ImportIPTV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tss_Tot_Canali_IPTV = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmsListaCanali_InputIPTV = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.MenuTool_Apri.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.OlvListaCanali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.olvListaBouquet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.olvListaPreferiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip3.SuspendLayout()
        Me.cmsListaCanali.SuspendLayout()
        Me.cmsListaBouquet.SuspendLayout()
        Me.cmsListaPreferiti.SuspendLayout()
        Me.tsCerca.SuspendLayout()
        Me.tsFiltro.SuspendLayout()
        Me.miniToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "TV")
        Me.ImageList2.Images.SetKeyName(1, "radio")
        Me.ImageList2.Images.SetKeyName(2, "vuoto")
        Me.ImageList2.Images.SetKeyName(3, "HD")
        Me.ImageList2.Images.SetKeyName(4, "lock")
        Me.ImageList2.Images.SetKeyName(5, "skip")
        Me.ImageList2.Images.SetKeyName(6, "dati")
        Me.ImageList2.Images.SetKeyName(7, "tunerA")
        Me.ImageList2.Images.SetKeyName(8, "tunerB")
        Me.ImageList2.Images.SetKeyName(9, "criptato")
        Me.ImageList2.Images.SetKeyName(10, "bouquetTV")
        Me.ImageList2.Images.SetKeyName(11, "bouquetRadio")
        Me.ImageList2.Images.SetKeyName(12, "IPTV")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuStrip1_File, Me.MenuStrip1_Strumenti, Me.MenuStrip1_Configura, Me.MenuStrip1_Help})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuStrip1_File
        '
        Me.MenuStrip1_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuStrip1_File_LeggiDaFile, Me.MenuStrip1_File_ScriviSuFile, Me.MenuStrip1_File_LeggiDaDecoder, Me.MenuStrip1_File_ScriviSuDecoder, Me.ToolStripSeparator1, Me.MenuStrip1_File_Esci})
        Me.MenuStrip1_File.Name = "MenuStrip1_File"
        Me.MenuStrip1_File.Size = New System.Drawing.Size(70, 20)
        Me.MenuStrip1_File.Text = "File"
        '
        'MenuStrip1_File_LeggiDaFile
        '
        Me.MenuStrip1_File_LeggiDaFile.Name = "MenuStrip1_File_LeggiDaFile"
        Me.MenuStrip1_File_LeggiDaFile.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_File_LeggiDaFile.Text = "Leggi da file"
        '
        'MenuStrip1_File_ScriviSuFile
        '
        Me.MenuStrip1_File_ScriviSuFile.Name = "MenuStrip1_File_ScriviSuFile"
        Me.MenuStrip1_File_ScriviSuFile.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_File_ScriviSuFile.Text = "Scrivi su file"
        '
        'MenuStrip1_File_LeggiDaDecoder
        '
        Me.MenuStrip1_File_LeggiDaDecoder.Name = "MenuStrip1_File_LeggiDaDecoder"
        Me.MenuStrip1_File_LeggiDaDecoder.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_File_LeggiDaDecoder.Text = "Leggi da decoder"
        '
        'MenuStrip1_File_ScriviSuDecoder
        '
        Me.MenuStrip1_File_ScriviSuDecoder.Name = "MenuStrip1_File_ScriviSuDecoder"
        Me.MenuStrip1_File_ScriviSuDecoder.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_File_ScriviSuDecoder.Text = "Scrivi su decoder"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'MenuStrip1_File_Esci
        '
        Me.MenuStrip1_File_Esci.Name = "MenuStrip1_File_Esci"
        Me.MenuStrip1_File_Esci.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_File_Esci.Text = "Esci"
        '
        'MenuStrip1_Strumenti
        '
        Me.MenuStrip1_Strumenti.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuStrip1_Strumenti_Import, Me.MenuStrip1_Strumenti_Confronta, Me.MenuStrip1_Strumenti_Dati, Me.ToolStripSeparator2, Me.MenuStrip1_Strumenti_Statistica, Me.MenuStrip1_Strumenti_GestioneSatellite})
        Me.MenuStrip1_Strumenti.Name = "MenuStrip1_Strumenti"
        Me.MenuStrip1_Strumenti.Size = New System.Drawing.Size(70, 20)
        Me.MenuStrip1_Strumenti.Text = "Strumenti"
        '
        'MenuStrip1_Strumenti_Import
        '
        Me.MenuStrip1_Strumenti_Import.Name = "MenuStrip1_Strumenti_Import"
        Me.MenuStrip1_Strumenti_Import.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Strumenti_Import.Text = "Importa"
        '
        'MenuStrip1_Strumenti_Confronta
        '
        Me.MenuStrip1_Strumenti_Confronta.Name = "MenuStrip1_Strumenti_Confronta"
        Me.MenuStrip1_Strumenti_Confronta.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Strumenti_Confronta.Text = "Confronta"
        '
        'MenuStrip1_Strumenti_Dati
        '
        Me.MenuStrip1_Strumenti_Dati.Name = "MenuStrip1_Strumenti_Dati"
        Me.MenuStrip1_Strumenti_Dati.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Strumenti_Dati.Text = "Dati"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(177, 6)
        '
        'MenuStrip1_Strumenti_Statistica
        '
        Me.MenuStrip1_Strumenti_Statistica.Name = "MenuStrip1_Strumenti_Statistica"
        Me.MenuStrip1_Strumenti_Statistica.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Strumenti_Statistica.Text = "Statistica"
        '
        'MenuStrip1_Strumenti_GestioneSatellite
        '
        Me.MenuStrip1_Strumenti_GestioneSatellite.Name = "MenuStrip1_Strumenti_GestioneSatellite"
        Me.MenuStrip1_Strumenti_GestioneSatellite.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Strumenti_GestioneSatellite.Text = "Gestione satellite"
        '
        'MenuStrip1_Configura
        '
        Me.MenuStrip1_Configura.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuStrip1_Configura_Profili})
        Me.MenuStrip1_Configura.Name = "MenuStrip1_Configura"
        Me.MenuStrip1_Configura.Size = New System.Drawing.Size(70, 20)
        Me.MenuStrip1_Configura.Text = "Configura"
        '
        'MenuStrip1_Configura_Profili
        '
        Me.MenuStrip1_Configura_Profili.Name = "MenuStrip1_Configura_Profili"
        Me.MenuStrip1_Configura_Profili.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Configura_Profili.Text = "Profili"
        '
        'MenuStrip1_Help
        '
        Me.MenuStrip1_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuStrip1_Help_Guida, Me.MenuStrip1_Help_Info, Me.MenuStrip1_Help_Aggiorna, Me.ToolStripSeparator10, Me.MenuStrip1_Help_NoteVersione})
        Me.MenuStrip1_Help.Name = "MenuStrip1_Help"
        Me.MenuStrip1_Help.Size = New System.Drawing.Size(70, 20)
        Me.MenuStrip1_Help.Text = "Aiuto"
        '
        'MenuStrip1_Help_Guida
        '
        Me.MenuStrip1_Help_Guida.Name = "MenuStrip1_Help_Guida"
        Me.MenuStrip1_Help_Guida.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Help_Guida.Text = "Guida"
        '
        'MenuStrip1_Help_Info
        '
        Me.MenuStrip1_Help_Info.Name = "MenuStrip1_Help_Info"
        Me.MenuStrip1_Help_Info.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Help_Info.Text = "Info"
        '
        'MenuStrip1_Help_Aggiorna
        '
        Me.MenuStrip1_Help_Aggiorna.Name = "MenuStrip1_Help_Aggiorna"
        Me.MenuStrip1_Help_Aggiorna.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Help_Aggiorna.Text = "Aggiorna"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(177, 6)
        '
        'MenuStrip1_Help_NoteVersione
        '
        Me.MenuStrip1_Help_NoteVersione.Name = "MenuStrip1_Help_NoteVersione"
        Me.MenuStrip1_Help_NoteVersione.Size = New System.Drawing.Size(180, 22)
        Me.MenuStrip1_Help_NoteVersione.Text = "Note versione"
        '
        'MenuTool_Apri
        '
        Me.MenuTool_Apri.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuTool_Apri.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuTool_Apri.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuTool_Open, Me.MenuTool_Salva, Me.MenuTool_FromDecoder, Me.MenuTool_ToDecoder, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5})
        Me.MenuTool_Apri.Location = New System.Drawing.Point(0, 24)
        Me.MenuTool_Apri.Name = "MenuTool_Apri"
        Me.MenuTool_Apri.Size = New System.Drawing.Size(1000, 25)
        Me.MenuTool_Apri.TabIndex = 1
        Me.MenuTool_Apri.Text = "ToolStrip1"
        '
        'MenuTool_Open
        '
        Me.MenuTool_Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuTool_Open.Name = "MenuTool_Open"
        Me.MenuTool_Open.Size = New System.Drawing.Size(35, 22)
        Me.MenuTool_Open.Text = "Apri"
        '
        'MenuTool_Salva
        '
        Me.MenuTool_Salva.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuTool_Salva.Name = "MenuTool_Salva"
        Me.MenuTool_Salva.Size = New System.Drawing.Size(38, 22)
        Me.MenuTool_Salva.Text = "Salva"
        '
        'MenuTool_FromDecoder
        '
        Me.MenuTool_FromDecoder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuTool_FromDecoder.Name = "MenuTool_FromDecoder"
        Me.MenuTool_FromDecoder.Size = New System.Drawing.Size(72, 22)
        Me.MenuTool_FromDecoder.Text = "Da decoder"
        '
        'MenuTool_ToDecoder
        '
        Me.MenuTool_ToDecoder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuTool_ToDecoder.Name = "MenuTool_ToDecoder"
        Me.MenuTool_ToDecoder.Size = New System.Drawing.Size(68, 22)
        Me.MenuTool_ToDecoder.Text = "A decoder"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.Visible = False
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.Visible = False
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        Me.ToolStripButton5.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitContainer2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 49)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 551)
        Me.Panel1.TabIndex = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(1000, 551)
        Me.SplitContainer2.SplitterDistance = 540
        Me.SplitContainer2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.StatusStrip1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(540, 551)
        Me.Panel3.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.FlowLayoutPanel2)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(540, 32)
        Me.Panel2.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.lblSatellite)
        Me.FlowLayoutPanel2.Controls.Add(Me.cbsatelliti)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblTipo)
        Me.FlowLayoutPanel2.Controls.Add(Me.cbTipo)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(508, 32)
        Me.FlowLayoutPanel2.TabIndex = 0
        Me.FlowLayoutPanel2.WrapContents = False
        '
        'lblSatellite
        '
        Me.lblSatellite.AutoSize = True
        Me.lblSatellite.Location = New System.Drawing.Point(3, 8)
        Me.lblSatellite.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblSatellite.Name = "lblSatellite"
        Me.lblSatellite.Size = New System.Drawing.Size(44, 13)
        Me.lblSatellite.TabIndex = 0
        Me.lblSatellite.Text = "Satellite"
        '
        'cbsatelliti
        '
        Me.cbsatelliti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbsatelliti.FormattingEnabled = True
        Me.cbsatelliti.Location = New System.Drawing.Point(53, 4)
        Me.cbsatelliti.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.cbsatelliti.Name = "cbsatelliti"
        Me.cbsatelliti.Size = New System.Drawing.Size(250, 21)
        Me.cbsatelliti.TabIndex = 1
        '
        'lblTipo
        '
        Me.lblTipo.AutoSize = True
        Me.lblTipo.Location = New System.Drawing.Point(309, 8)
        Me.lblTipo.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(28, 13)
        Me.lblTipo.TabIndex = 2
        Me.lblTipo.Text = "Tipo"
        '
        'cbTipo
        '
        Me.cbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo.FormattingEnabled = True
        Me.cbTipo.Location = New System.Drawing.Point(343, 4)
        Me.cbTipo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.Size = New System.Drawing.Size(150, 21)
        Me.cbTipo.TabIndex = 3
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.PictureBox1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(508, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(32, 32)
        Me.Panel7.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(4, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.OlvListaCanali)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 32)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(540, 497)
        Me.Panel4.TabIndex = 1
        '
        'OlvListaCanali
        '
        Me.OlvListaCanali.AllColumns.Add(Me.OlvNomeCanale)
        Me.OlvListaCanali.AllColumns.Add(Me.OlvStatus)
        Me.OlvListaCanali.AllColumns.Add(Me.OlvPosSat)
        Me.OlvListaCanali.AllColumns.Add(Me.OlvProvider)
        Me.OlvListaCanali.AllColumns.Add(Me.OlvFrequenza)
        Me.OlvListaCanali.AllColumns.Add(Me.OlvSID)
        Me.OlvListaCanali.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.OlvNomeCanale, Me.OlvStatus, Me.OlvPosSat, Me.OlvProvider, Me.OlvFrequenza, Me.OlvSID})
        Me.OlvListaCanali.ContextMenuStrip = Me.cmsListaCanali
        Me.OlvListaCanali.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OlvListaCanali.FullRowSelect = True
        Me.OlvListaCanali.HideSelection = False
        Me.OlvListaCanali.Location = New System.Drawing.Point(0, 0)
        Me.OlvListaCanali.Name = "OlvListaCanali"
        Me.OlvListaCanali.ShowGroups = False
        Me.OlvListaCanali.Size = New System.Drawing.Size(540, 497)
        Me.OlvListaCanali.SmallImageList = Me.ImageList2
        Me.OlvListaCanali.TabIndex = 0
        Me.OlvListaCanali.UseCompatibleStateImageBehavior = False
        Me.OlvListaCanali.View = System.Windows.Forms.View.Details
        '
        'OlvNomeCanale
        '
        Me.OlvNomeCanale.AspectName = "NomeCanale"
        Me.OlvNomeCanale.Text = "Canale"
        Me.OlvNomeCanale.Width = 200
        '
        'OlvStatus
        '
        Me.OlvStatus.Text = "Stato"
        Me.OlvStatus.Width = 90
        '
        'OlvPosSat
        '
        Me.OlvPosSat.AspectName = "satPos"
        Me.OlvPosSat.Text = "Satellite"
        Me.OlvPosSat.Width = 70
        '
        'OlvProvider
        '
        Me.OlvProvider.AspectName = "Provider"
        Me.OlvProvider.Text = "Provider"
        Me.OlvProvider.Width = 110
        '
        'OlvFrequenza
        '
        Me.OlvFrequenza.AspectName = "frequency"
        Me.OlvFrequenza.Text = "Frequenza"
        Me.OlvFrequenza.Width = 110
        '
        'OlvSID
        '
        Me.OlvSID.AspectName = "SID"
        Me.OlvSID.Text = "SID"
        Me.OlvSID.Width = 50
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageList = Me.ImageList2
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tss_Tot_Canali_TV, Me.tss_Tot_Canali_Radio, Me.tss_Tot_Canali_Dati, Me.tss_Tot_Canali_IPTV, Me.ToolStripStatusLabel1, Me.tss_Tot_Canali_in_lista})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 529)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(540, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tss_Tot_Canali_TV
        '
        Me.tss_Tot_Canali_TV.ImageIndex = 0
        Me.tss_Tot_Canali_TV.Name = "tss_Tot_Canali_TV"
        Me.tss_Tot_Canali_TV.Size = New System.Drawing.Size(29, 17)
        Me.tss_Tot_Canali_TV.Text = "0"
        '
        'tss_Tot_Canali_Radio
        '
        Me.tss_Tot_Canali_Radio.ImageIndex = 1
        Me.tss_Tot_Canali_Radio.Name = "tss_Tot_Canali_Radio"
        Me.tss_Tot_Canali_Radio.Size = New System.Drawing.Size(29, 17)
        Me.tss_Tot_Canali_Radio.Text = "0"
        '
        'tss_Tot_Canali_Dati
        '
        Me.tss_Tot_Canali_Dati.ImageIndex = 6
        Me.tss_Tot_Canali_Dati.Name = "tss_Tot_Canali_Dati"
        Me.tss_Tot_Canali_Dati.Size = New System.Drawing.Size(29, 17)
        Me.tss_Tot_Canali_Dati.Text = "0"
        '
        'tss_Tot_Canali_IPTV
        '
        Me.tss_Tot_Canali_IPTV.ImageIndex = 12
        Me.tss_Tot_Canali_IPTV.Name = "tss_Tot_Canali_IPTV"
        Me.tss_Tot_Canali_IPTV.Size = New System.Drawing.Size(29, 17)
        Me.tss_Tot_Canali_IPTV.Text = "0"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(45, 17)
        Me.ToolStripStatusLabel1.Text = "In lista:"
        '
        'tss_Tot_Canali_in_lista
        '
        Me.tss_Tot_Canali_in_lista.Name = "tss_Tot_Canali_in_lista"
        Me.tss_Tot_Canali_in_lista.Size = New System.Drawing.Size(13, 17)
        Me.tss_Tot_Canali_in_lista.Text = "0"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Panel5)
        Me.SplitContainer3.Panel1.Controls.Add(Me.StatusStrip2)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel6)
        Me.SplitContainer3.Panel2.Controls.Add(Me.StatusStrip3)
        Me.SplitContainer3.Size = New System.Drawing.Size(456, 551)
        Me.SplitContainer3.SplitterDistance = 180
        Me.SplitContainer3.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.olvListaBouquet)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(180, 529)
        Me.Panel5.TabIndex = 0
        '
        'olvListaBouquet
        '
        Me.olvListaBouquet.AllColumns.Add(Me.OlvBouquetName)
        Me.olvListaBouquet.AllColumns.Add(Me.OlvIDBouquet)
        Me.olvListaBouquet.AllColumns.Add(Me.OlvTypeBouquet)
        Me.olvListaBouquet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.OlvBouquetName})
        Me.olvListaBouquet.ContextMenuStrip = Me.cmsListaBouquet
        Me.olvListaBouquet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.olvListaBouquet.FullRowSelect = True
        Me.olvListaBouquet.HideSelection = False
        Me.olvListaBouquet.Location = New System.Drawing.Point(0, 0)
        Me.olvListaBouquet.Name = "olvListaBouquet"
        Me.olvListaBouquet.ShowGroups = False
        Me.olvListaBouquet.Size = New System.Drawing.Size(180, 529)
        Me.olvListaBouquet.SmallImageList = Me.ImageList2
        Me.olvListaBouquet.TabIndex = 0
        Me.olvListaBouquet.UseCompatibleStateImageBehavior = False
        Me.olvListaBouquet.View = System.Windows.Forms.View.Details
        '
        'OlvBouquetName
        '
        Me.OlvBouquetName.AspectName = "BouquetName"
        Me.OlvBouquetName.FillsFreeSpace = True
        Me.OlvBouquetName.Text = "Bouquet"
        Me.OlvBouquetName.Width = 180
        '
        'OlvIDBouquet
        '
        Me.OlvIDBouquet.AspectName = "IDBouquet"
        Me.OlvIDBouquet.IsVisible = False
        Me.OlvIDBouquet.Text = "ID"
        '
        'OlvTypeBouquet
        '
        Me.OlvTypeBouquet.AspectName = "TypeBouquet"
        Me.OlvTypeBouquet.IsVisible = False
        Me.OlvTypeBouquet.Text = "Tipo"
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tss_Tot_Bouquet})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 529)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(180, 22)
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.TabIndex = 1
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'tss_Tot_Bouquet
        '
        Me.tss_Tot_Bouquet.Name = "tss_Tot_Bouquet"
        Me.tss_Tot_Bouquet.Size = New System.Drawing.Size(13, 17)
        Me.tss_Tot_Bouquet.Text = "0"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.olvListaPreferiti)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(272, 529)
        Me.Panel6.TabIndex = 0
        '
        'olvListaPreferiti
        '
        Me.olvListaPreferiti.AllColumns.Add(Me.olvPrefCanale)
        Me.olvListaPreferiti.AllColumns.Add(Me.olvPrefStatus)
        Me.olvListaPreferiti.AllColumns.Add(Me.olvPrefSat)
        Me.olvListaPreferiti.AllColumns.Add(Me.olvPrefSID)
        Me.olvListaPreferiti.AllColumns.Add(Me.olvPrefFreq)
        Me.olvListaPreferiti.AllColumns.Add(Me.OlvidPreferiti)
        Me.olvListaPreferiti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.olvPrefCanale, Me.olvPrefStatus, Me.olvPrefSat, Me.olvPrefSID, Me.olvPrefFreq})
        Me.olvListaPreferiti.ContextMenuStrip = Me.cmsListaPreferiti
        Me.olvListaPreferiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.olvListaPreferiti.FullRowSelect = True
        Me.olvListaPreferiti.HideSelection = False
        Me.olvListaPreferiti.Location = New System.Drawing.Point(0, 0)
        Me.olvListaPreferiti.Name = "olvListaPreferiti"
        Me.olvListaPreferiti.ShowGroups = False
        Me.olvListaPreferiti.Size = New System.Drawing.Size(272, 529)
        Me.olvListaPreferiti.SmallImageList = Me.ImageList2
        Me.olvListaPreferiti.TabIndex = 0
        Me.olvListaPreferiti.UseCompatibleStateImageBehavior = False
        Me.olvListaPreferiti.View = System.Windows.Forms.View.Details
        '
        'olvPrefCanale
        '
        Me.olvPrefCanale.AspectName = "ChannelName"
        Me.olvPrefCanale.Text = "Canale"
        Me.olvPrefCanale.Width = 160
        '
        'olvPrefStatus
        '
        Me.olvPrefStatus.Text = "Stato"
        Me.olvPrefStatus.Width = 70
        '
        'olvPrefSat
        '
        Me.olvPrefSat.AspectName = "sat"
        Me.olvPrefSat.Text = "Satellite"
        Me.olvPrefSat.Width = 90
        '
        'olvPrefSID
        '
        Me.olvPrefSID.AspectName = "SID"
        Me.olvPrefSID.Text = "SID"
        Me.olvPrefSID.Width = 50
        '
        'olvPrefFreq
        '
        Me.olvPrefFreq.Text = "Frequenza"
        Me.olvPrefFreq.Width = 80
        '
        'OlvidPreferiti
        '
        Me.OlvidPreferiti.AspectName = "IDPreferiti"
        Me.OlvidPreferiti.IsVisible = False
        Me.OlvidPreferiti.Text = "ID"
        '
        'StatusStrip3
        '
        Me.StatusStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tss_Tot_CanaliPreferiti})
        Me.StatusStrip3.Location = New System.Drawing.Point(0, 529)
        Me.StatusStrip3.Name = "StatusStrip3"
        Me.StatusStrip3.Size = New System.Drawing.Size(272, 22)
        Me.StatusStrip3.SizingGrip = False
        Me.StatusStrip3.TabIndex = 1
        Me.StatusStrip3.Text = "StatusStrip3"
        '
        'tss_Tot_CanaliPreferiti
        '
        Me.tss_Tot_CanaliPreferiti.Name = "tss_Tot_CanaliPreferiti"
        Me.tss_Tot_CanaliPreferiti.Size = New System.Drawing.Size(13, 17)
        Me.tss_Tot_CanaliPreferiti.Text = "0"
        '
        'cmsListaCanali
        '
        Me.cmsListaCanali.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaCanali_ModificaCanale, Me.cmsListaCanali_CancellaCanale, Me.ToolStripSeparator3, Me.cmsListaCanali_CancellaSatellite, Me.ToolStripSeparator4, Me.cmsListaCanali_Blocca, Me.cmsListaCanali_Nascondi, Me.cmsListaCanali_Criptato, Me.ToolStripSeparator5, Me.cmsListaCanali_EsportaDati, Me.ToolStripSeparator6, Me.cmsListaCanali_Cerca, Me.cmsListaCanali_Filtro, Me.ToolStripSeparator12, Me.cmsListaCanali_ImportIPTV, Me.cmsListaCanali_InputIPTV})
        Me.cmsListaCanali.Name = "cmsListaCanali"
        Me.cmsListaCanali.Size = New System.Drawing.Size(181, 356)
        '
        'cmsListaCanali_ModificaCanale
        '
        Me.cmsListaCanali_ModificaCanale.Name = "cmsListaCanali_ModificaCanale"
        Me.cmsListaCanali_ModificaCanale.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_ModificaCanale.Text = "Modifica canale"
        '
        'cmsListaCanali_CancellaCanale
        '
        Me.cmsListaCanali_CancellaCanale.Name = "cmsListaCanali_CancellaCanale"
        Me.cmsListaCanali_CancellaCanale.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_CancellaCanale.Text = "Cancella canale"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaCanali_CancellaSatellite
        '
        Me.cmsListaCanali_CancellaSatellite.Name = "cmsListaCanali_CancellaSatellite"
        Me.cmsListaCanali_CancellaSatellite.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_CancellaSatellite.Text = "Cancella satellite"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaCanali_Blocca
        '
        Me.cmsListaCanali_Blocca.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaCanali_Blocca_Attiva, Me.cmsListaCanali_Blocca_Disattiva})
        Me.cmsListaCanali_Blocca.Name = "cmsListaCanali_Blocca"
        Me.cmsListaCanali_Blocca.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Blocca.Text = "Blocca"
        '
        'cmsListaCanali_Blocca_Attiva
        '
        Me.cmsListaCanali_Blocca_Attiva.Name = "cmsListaCanali_Blocca_Attiva"
        Me.cmsListaCanali_Blocca_Attiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Blocca_Attiva.Text = "Attiva"
        '
        'cmsListaCanali_Blocca_Disattiva
        '
        Me.cmsListaCanali_Blocca_Disattiva.Name = "cmsListaCanali_Blocca_Disattiva"
        Me.cmsListaCanali_Blocca_Disattiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Blocca_Disattiva.Text = "Disattiva"
        '
        'cmsListaCanali_Nascondi
        '
        Me.cmsListaCanali_Nascondi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaCanali_Nascondi_Attiva, Me.cmsListaCanali_Nascondi_Disattiva})
        Me.cmsListaCanali_Nascondi.Name = "cmsListaCanali_Nascondi"
        Me.cmsListaCanali_Nascondi.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Nascondi.Text = "Nascondi"
        '
        'cmsListaCanali_Nascondi_Attiva
        '
        Me.cmsListaCanali_Nascondi_Attiva.Name = "cmsListaCanali_Nascondi_Attiva"
        Me.cmsListaCanali_Nascondi_Attiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Nascondi_Attiva.Text = "Attiva"
        '
        'cmsListaCanali_Nascondi_Disattiva
        '
        Me.cmsListaCanali_Nascondi_Disattiva.Name = "cmsListaCanali_Nascondi_Disattiva"
        Me.cmsListaCanali_Nascondi_Disattiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Nascondi_Disattiva.Text = "Disattiva"
        '
        'cmsListaCanali_Criptato
        '
        Me.cmsListaCanali_Criptato.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaCanali_Criptato_Attiva, Me.cmsListaCanali_Criptato_Disattiva})
        Me.cmsListaCanali_Criptato.Name = "cmsListaCanali_Criptato"
        Me.cmsListaCanali_Criptato.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Criptato.Text = "Criptato"
        '
        'cmsListaCanali_Criptato_Attiva
        '
        Me.cmsListaCanali_Criptato_Attiva.Name = "cmsListaCanali_Criptato_Attiva"
        Me.cmsListaCanali_Criptato_Attiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Criptato_Attiva.Text = "Attiva"
        '
        'cmsListaCanali_Criptato_Disattiva
        '
        Me.cmsListaCanali_Criptato_Disattiva.Name = "cmsListaCanali_Criptato_Disattiva"
        Me.cmsListaCanali_Criptato_Disattiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Criptato_Disattiva.Text = "Disattiva"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaCanali_EsportaDati
        '
        Me.cmsListaCanali_EsportaDati.Name = "cmsListaCanali_EsportaDati"
        Me.cmsListaCanali_EsportaDati.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_EsportaDati.Text = "Esporta dati"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaCanali_Cerca
        '
        Me.cmsListaCanali_Cerca.Name = "cmsListaCanali_Cerca"
        Me.cmsListaCanali_Cerca.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Cerca.Text = "Cerca"
        '
        'cmsListaCanali_Filtro
        '
        Me.cmsListaCanali_Filtro.Name = "cmsListaCanali_Filtro"
        Me.cmsListaCanali_Filtro.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_Filtro.Text = "Filtro"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaCanali_ImportIPTV
        '
        Me.cmsListaCanali_ImportIPTV.Name = "cmsListaCanali_ImportIPTV"
        Me.cmsListaCanali_ImportIPTV.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_ImportIPTV.Text = "Importa IPTV"
        '
        'cmsListaCanali_InputIPTV
        '
        Me.cmsListaCanali_InputIPTV.Name = "cmsListaCanali_InputIPTV"
        Me.cmsListaCanali_InputIPTV.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaCanali_InputIPTV.Text = "Inserisci IPTV"
        '
        'cmsListaBouquet
        '
        Me.cmsListaBouquet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaBouquet_Inserisci, Me.cmsListaBouquet_Modifica, Me.cmsListaBouquet_Cancella, Me.ToolStripSeparator7, Me.cmsListaBouquet_Esporta, Me.cmsListaBouquet_Importa})
        Me.cmsListaBouquet.Name = "cmsListaBouquet"
        Me.cmsListaBouquet.Size = New System.Drawing.Size(181, 136)
        '
        'cmsListaBouquet_Inserisci
        '
        Me.cmsListaBouquet_Inserisci.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaBouquet_Inserisci_TV, Me.cmsListaBouquet_Inserisci_Radio})
        Me.cmsListaBouquet_Inserisci.Name = "cmsListaBouquet_Inserisci"
        Me.cmsListaBouquet_Inserisci.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaBouquet_Inserisci.Text = "Inserisci bouquet"
        '
        'cmsListaBouquet_Inserisci_TV
        '
        Me.cmsListaBouquet_Inserisci_TV.Name = "cmsListaBouquet_Inserisci_TV"
        Me.cmsListaBouquet_Inserisci_TV.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaBouquet_Inserisci_TV.Text = "TV"
        '
        'cmsListaBouquet_Inserisci_Radio
        '
        Me.cmsListaBouquet_Inserisci_Radio.Name = "cmsListaBouquet_Inserisci_Radio"
        Me.cmsListaBouquet_Inserisci_Radio.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaBouquet_Inserisci_Radio.Text = "Radio"
        '
        'cmsListaBouquet_Modifica
        '
        Me.cmsListaBouquet_Modifica.Name = "cmsListaBouquet_Modifica"
        Me.cmsListaBouquet_Modifica.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaBouquet_Modifica.Text = "Modifica bouquet"
        '
        'cmsListaBouquet_Cancella
        '
        Me.cmsListaBouquet_Cancella.Name = "cmsListaBouquet_Cancella"
        Me.cmsListaBouquet_Cancella.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaBouquet_Cancella.Text = "Cancella bouquet"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaBouquet_Esporta
        '
        Me.cmsListaBouquet_Esporta.Name = "cmsListaBouquet_Esporta"
        Me.cmsListaBouquet_Esporta.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaBouquet_Esporta.Text = "Esporta bouquet"
        '
        'cmsListaBouquet_Importa
        '
        Me.cmsListaBouquet_Importa.Name = "cmsListaBouquet_Importa"
        Me.cmsListaBouquet_Importa.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaBouquet_Importa.Text = "Importa bouquet"
        '
        'cmsListaPreferiti
        '
        Me.cmsListaPreferiti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaPreferiti_InserisciMarker, Me.cmsListaPreferiti_ModificaMarker, Me.cmsListaPreferiti_CancellaPreferiti, Me.ToolStripSeparator8, Me.cmsListaPreferiti_Copia, Me.cmsListaPreferiti_Taglia, Me.cmsListaPreferiti_Incolla, Me.ToolStripSeparator9, Me.cmsListaPreferiti_Blocca, Me.cmsListaPreferiti_Nascondi})
        Me.cmsListaPreferiti.Name = "cmsListaPreferiti"
        Me.cmsListaPreferiti.Size = New System.Drawing.Size(181, 224)
        '
        'cmsListaPreferiti_InserisciMarker
        '
        Me.cmsListaPreferiti_InserisciMarker.Name = "cmsListaPreferiti_InserisciMarker"
        Me.cmsListaPreferiti_InserisciMarker.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_InserisciMarker.Text = "Inserisci marker"
        '
        'cmsListaPreferiti_ModificaMarker
        '
        Me.cmsListaPreferiti_ModificaMarker.Name = "cmsListaPreferiti_ModificaMarker"
        Me.cmsListaPreferiti_ModificaMarker.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_ModificaMarker.Text = "Modifica marker"
        '
        'cmsListaPreferiti_CancellaPreferiti
        '
        Me.cmsListaPreferiti_CancellaPreferiti.Name = "cmsListaPreferiti_CancellaPreferiti"
        Me.cmsListaPreferiti_CancellaPreferiti.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_CancellaPreferiti.Text = "Cancella preferiti"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaPreferiti_Copia
        '
        Me.cmsListaPreferiti_Copia.Name = "cmsListaPreferiti_Copia"
        Me.cmsListaPreferiti_Copia.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Copia.Text = "Copia"
        '
        'cmsListaPreferiti_Taglia
        '
        Me.cmsListaPreferiti_Taglia.Name = "cmsListaPreferiti_Taglia"
        Me.cmsListaPreferiti_Taglia.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Taglia.Text = "Taglia"
        '
        'cmsListaPreferiti_Incolla
        '
        Me.cmsListaPreferiti_Incolla.Name = "cmsListaPreferiti_Incolla"
        Me.cmsListaPreferiti_Incolla.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Incolla.Text = "Incolla"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(177, 6)
        '
        'cmsListaPreferiti_Blocca
        '
        Me.cmsListaPreferiti_Blocca.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaPreferiti_Blocca_Attiva, Me.cmsListaPreferiti_Blocca_Disattiva})
        Me.cmsListaPreferiti_Blocca.Name = "cmsListaPreferiti_Blocca"
        Me.cmsListaPreferiti_Blocca.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Blocca.Text = "Blocca"
        '
        'cmsListaPreferiti_Blocca_Attiva
        '
        Me.cmsListaPreferiti_Blocca_Attiva.Name = "cmsListaPreferiti_Blocca_Attiva"
        Me.cmsListaPreferiti_Blocca_Attiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Blocca_Attiva.Text = "Attiva"
        '
        'cmsListaPreferiti_Blocca_Disattiva
        '
        Me.cmsListaPreferiti_Blocca_Disattiva.Name = "cmsListaPreferiti_Blocca_Disattiva"
        Me.cmsListaPreferiti_Blocca_Disattiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Blocca_Disattiva.Text = "Disattiva"
        '
        'cmsListaPreferiti_Nascondi
        '
        Me.cmsListaPreferiti_Nascondi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsListaPreferiti_Nascondi_Attiva, Me.cmsListaPreferiti_Nascondi_Disattiva})
        Me.cmsListaPreferiti_Nascondi.Name = "cmsListaPreferiti_Nascondi"
        Me.cmsListaPreferiti_Nascondi.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Nascondi.Text = "Nascondi"
        '
        'cmsListaPreferiti_Nascondi_Attiva
        '
        Me.cmsListaPreferiti_Nascondi_Attiva.Name = "cmsListaPreferiti_Nascondi_Attiva"
        Me.cmsListaPreferiti_Nascondi_Attiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Nascondi_Attiva.Text = "Attiva"
        '
        'cmsListaPreferiti_Nascondi_Disattiva
        '
        Me.cmsListaPreferiti_Nascondi_Disattiva.Name = "cmsListaPreferiti_Nascondi_Disattiva"
        Me.cmsListaPreferiti_Nascondi_Disattiva.Size = New System.Drawing.Size(180, 22)
        Me.cmsListaPreferiti_Nascondi_Disattiva.Text = "Disattiva"
        '
        'tsCerca
        '
        Me.tsCerca.BackColor = System.Drawing.Color.Transparent
        Me.tsCerca.Dock = System.Windows.Forms.DockStyle.None
        Me.tsCerca.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCerca.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCerca_Chiudi, Me.tsCerca_Testo, Me.tsCerca_CercaGIU, Me.tsCerca_cercaSU})
        Me.tsCerca.Location = New System.Drawing.Point(0, 0)
        Me.tsCerca.Name = "tsCerca"
        Me.tsCerca.Size = New System.Drawing.Size(230, 25)
        Me.tsCerca.TabIndex = 0
        Me.tsCerca.Text = "tsCerca"
        '
        'tsCerca_Chiudi
        '
        Me.tsCerca_Chiudi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsCerca_Chiudi.Name = "tsCerca_Chiudi"
        Me.tsCerca_Chiudi.Size = New System.Drawing.Size(23, 22)
        Me.tsCerca_Chiudi.Text = "X"
        '
        'tsCerca_Testo
        '
        Me.tsCerca_Testo.Name = "tsCerca_Testo"
        Me.tsCerca_Testo.Control.MinimumSize = New System.Drawing.Size(140, 0)
        Me.tsCerca_Testo.Size = New System.Drawing.Size(140, 21)
        '
        'tsCerca_CercaGIU
        '
        Me.tsCerca_CercaGIU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsCerca_CercaGIU.Name = "tsCerca_CercaGIU"
        Me.tsCerca_CercaGIU.Size = New System.Drawing.Size(23, 22)
        Me.tsCerca_CercaGIU.Text = "v"
        '
        'tsCerca_cercaSU
        '
        Me.tsCerca_cercaSU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsCerca_cercaSU.Name = "tsCerca_cercaSU"
        Me.tsCerca_cercaSU.Size = New System.Drawing.Size(23, 22)
        Me.tsCerca_cercaSU.Text = "^"
        '
        'tsFiltro
        '
        Me.tsFiltro.BackColor = System.Drawing.Color.Transparent
        Me.tsFiltro.Dock = System.Windows.Forms.DockStyle.None
        Me.tsFiltro.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFiltro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFiltro_Chiudi, Me.tsFiltro_Testo, Me.tsFiltro_Filtro})
        Me.tsFiltro.Location = New System.Drawing.Point(0, 0)
        Me.tsFiltro.Name = "tsFiltro"
        Me.tsFiltro.Size = New System.Drawing.Size(220, 25)
        Me.tsFiltro.TabIndex = 0
        Me.tsFiltro.Text = "tsFiltro"
        '
        'tsFiltro_Chiudi
        '
        Me.tsFiltro_Chiudi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsFiltro_Chiudi.Name = "tsFiltro_Chiudi"
        Me.tsFiltro_Chiudi.Size = New System.Drawing.Size(23, 22)
        Me.tsFiltro_Chiudi.Text = "X"
        '
        'tsFiltro_Testo
        '
        Me.tsFiltro_Testo.Name = "tsFiltro_Testo"
        Me.tsFiltro_Testo.Control.MinimumSize = New System.Drawing.Size(140, 0)
        Me.tsFiltro_Testo.Size = New System.Drawing.Size(140, 21)
        '
        'tsFiltro_Filtro
        '
        Me.tsFiltro_Filtro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsFiltro_Filtro.Name = "tsFiltro_Filtro"
        Me.tsFiltro_Filtro.Size = New System.Drawing.Size(40, 22)
        Me.tsFiltro_Filtro.Text = "Filtro"
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslTotTv, Me.tslTotRadio, Me.tslTotDati, Me.tslTotListaBouquet, Me.tslTotCanaliBouquet})
        Me.miniToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Size = New System.Drawing.Size(300, 22)
        Me.miniToolStrip.TabIndex = 0
        '
        'tslTotTv
        '
        Me.tslTotTv.Name = "tslTotTv"
        Me.tslTotTv.Size = New System.Drawing.Size(13, 17)
        Me.tslTotTv.Text = "0"
        '
        'tslTotRadio
        '
        Me.tslTotRadio.Name = "tslTotRadio"
        Me.tslTotRadio.Size = New System.Drawing.Size(13, 17)
        Me.tslTotRadio.Text = "0"
        '
        'tslTotDati
        '
        Me.tslTotDati.Name = "tslTotDati"
        Me.tslTotDati.Size = New System.Drawing.Size(13, 17)
        Me.tslTotDati.Text = "0"
        '
        'tslTotListaBouquet
        '
        Me.tslTotListaBouquet.Name = "tslTotListaBouquet"
        Me.tslTotListaBouquet.Size = New System.Drawing.Size(13, 17)
        Me.tslTotListaBouquet.Text = "0"
        '
        'tslTotCanaliBouquet
        '
        Me.tslTotCanaliBouquet.Name = "tslTotCanaliBouquet"
        Me.tslTotCanaliBouquet.Size = New System.Drawing.Size(13, 17)
        Me.tslTotCanaliBouquet.Text = "0"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'eSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuTool_Apri)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "eSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eSettings+"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.MenuTool_Apri.ResumeLayout(False)
        Me.MenuTool_Apri.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.OlvListaCanali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.olvListaBouquet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        CType(Me.olvListaPreferiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip3.ResumeLayout(False)
        Me.StatusStrip3.PerformLayout()
        Me.cmsListaCanali.ResumeLayout(False)
        Me.cmsListaBouquet.ResumeLayout(False)
        Me.cmsListaPreferiti.ResumeLayout(False)
        Me.tsCerca.ResumeLayout(False)
        Me.tsCerca.PerformLayout()
        Me.tsFiltro.ResumeLayout(False)
        Me.tsFiltro.PerformLayout()
        Me.miniToolStrip.ResumeLayout(False)
        Me.miniToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents OlvIDBouquet As BrightIdeasSoftware.OLVColumn
    Friend WithEvents miniToolStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tslTotTv As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslTotRadio As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslTotDati As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslTotListaBouquet As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslTotCanaliBouquet As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuStrip1_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Strumenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTool_Apri As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1_File_LeggiDaFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_File_ScriviSuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_File_LeggiDaDecoder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_File_ScriviSuDecoder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTool_Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuTool_Salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuTool_FromDecoder As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuTool_ToDecoder As System.Windows.Forms.ToolStripButton
    Friend WithEvents HeaderFormatStyle1 As BrightIdeasSoftware.HeaderFormatStyle
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1_File_Esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Strumenti_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Strumenti_Confronta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Strumenti_Dati As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Strumenti_Statistica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Strumenti_GestioneSatellite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1_Configura As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1_Configura_Profili As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents cbsatelliti As System.Windows.Forms.ComboBox
    Friend WithEvents OlvListaCanali As BrightIdeasSoftware.FastObjectListView
    Friend WithEvents OlvNomeCanale As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvStatus As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvPosSat As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvProvider As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvFrequenza As BrightIdeasSoftware.OLVColumn
    Friend WithEvents OlvSID As BrightIdeasSoftware.OLVColumn
    Friend WithEvents olvListaBouquet As BrightIdeasSoftware.FastObjectListView
    Friend WithEvents OlvBouquetName As BrightIdeasSoftware.OLVColumn
    Friend WithEvents olvListaPreferiti As BrightIdeasSoftware.FastObjectListView
    Friend WithEvents olvPrefCanale As BrightIdeasSoftware.OLVColumn
    Friend WithEvents olvPrefStatus As BrightIdeasSoftware.OLVColumn
    Friend WithEvents olvPrefSat As BrightIdeasSoftware.OLVColumn
    Friend WithEvents olvPrefSID As BrightIdeasSoftware.OLVColumn
    Friend WithEvents olvPrefFreq As BrightIdeasSoftware.OLVColumn
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tss_Tot_Canali_TV As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tss_Tot_Canali_Radio As System.Windows.Forms.ToolStripStatusLabel
End Class
