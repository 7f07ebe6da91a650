' Runs a save dialog: the user picks a folder on a drive and a target receiver system, then the
' code runs that system's conversion and its file writers into the folder. The folder tree loads
' lazily: each folder node holds a "*" placeholder child that BeforeExpand swaps for the real
' subfolders through FillChildNodes, and Cartella turns any node back into a disk path. The form
' shares one writable registry key, eSettings+ under the current user. Its "Filepath" value is
' read at load to reopen the last folder and is rewritten when a folder is created or a save
' starts, while its profile subkeys supply the initial system and the Spark decoder settings. The
' ALi branches report success by leaving the SettingType in Tag; btChiudi and failed steps set Tag
' to Nothing.
Imports Microsoft.Win32.Registry

Public Class frmSalvaFile
    ''' <summary>
    ''' Path of the folder to reopen. It is empty on a new instance, so the first Load reads it from
    ''' the registry, and a later Load of the same instance reuses it.
    ''' </summary>
    Dim currNode As String
    ''' <summary>
    ''' Opened once per form instance with write access, because the folder-creation and save
    ''' handlers store the chosen folder under "Filepath". The constructor also reads its "Default"
    ''' value and treats its subkeys as profiles.
    ''' </summary>
    Dim regKey As Microsoft.Win32.RegistryKey = CurrentUser.OpenSubKey("eSettings+", True)
    Dim prof As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Adds one child per subfolder of the node's folder, each holding a "*" placeholder so the
    ''' tree draws an expand button without reading deeper levels yet. Files are not listed. An
    ''' empty folder yields no children, and an unreadable one shows the exception message and keeps
    ''' whatever children were added before the failure.
    ''' </summary>
    Private Sub FillChildNodes(ByVal node As TreeNode)
        Dim dir As IO.DirectoryInfo
        Dim subDir As IO.DirectoryInfo
        Dim subNode As TreeNode
        Try
            'if there isn't a matching dir, leave this method
            dir = New IO.DirectoryInfo(Cartella(node))
            'add sub-directories to the selected node
            For Each subDir In dir.GetDirectories
                ' Image index 0 is used for folders; drive roots are created with index 1.
                subNode = New TreeNode(subDir.Name, 0, 0)
                node.Nodes.Add(subNode)
                'add a dummy node to the new node
                'so it can be exapanded
                subNode.Nodes.Add("*")
            Next
        Catch ex As Exception
            'typically this is thrown because you
            'don't have access to a directory
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The folder a node stands for. FullPath joins the node texts with the tree's "\" after the
    ''' drive's name, which already ends in a separator ("C:\", "/" under Mono): the doubled
    ''' separator is made one, so "C:\\Temp" gives "C:\Temp" and "/\tmp" gives "/tmp".
    ''' </summary>
    Private Function Cartella(ByVal node As TreeNode) As String
        Dim sep As String = IO.Path.DirectorySeparatorChar
        ' The tree separator is turned into the system one before doubles are collapsed; on
        ' Windows the first Replace changes nothing.
        Return Replace(Replace(node.FullPath, "\", sep), sep & sep, sep)
    End Function

    ''' <summary>
    ''' Once a node is filled, its first child is a real folder, so later expansions keep the loaded
    ''' nodes and do not read the disk again; folders created on disk afterwards by other means do
    ''' not appear.
    ''' </summary>
    Private Sub treeView1_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        'only allow the process to proceed if the first child
        'node of the current node has a "*" in his text
        'Par example: when you expand the C:\Temp, TreeView throws the
        'BeforeExpand() event for the C:\ node, so we can check
        'the "*" to see if we need to add the children nodes
        If e.Node.Nodes(0).Text = "*" Then
            'we get in here whenever we have a dummy node
            'in this case all we have to do is clear the dummy nodes
            'and fill it will the real children nodes
            e.Node.Nodes.Clear()
            'Add all the folders and sub-folders to the current node ;)
            FillChildNodes(e.Node)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the tree for the chosen drive. The combo's items are the DriveInfo objects bound in
    ''' Load, so SelectedValue is cast back to DriveInfo. A drive that is not ready gets a single
    ''' node with key "-" and text "**", which the folder-creation handlers refuse.
    ''' </summary>
    Private Sub cbDriver_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDriver.SelectedIndexChanged
        TreeView1.Nodes.Clear()

        If Not CType(cbDriver.SelectedValue, IO.DriveInfo).IsReady Then
            TreeView1.Nodes.Add("-", "**", 0)
            Exit Sub
        End If

        Dim ndTreeNode As New TreeNode(CType(cbDriver.SelectedValue, IO.DriveInfo).Name, 1, 1)
        TreeView1.Nodes.Add(ndTreeNode)
        ' The root has no placeholder, so its children are read directly; the Expand that follows
        ' finds a real first child and does not read the disk again.
        FillChildNodes(ndTreeNode)
        TreeView1.Nodes(0).Expand()
    End Sub

    ''' <summary>
    ''' Depth-first search by node text: each node is tested, then its loaded children, before the
    ''' next sibling, so a match under an earlier sibling wins over a later sibling with the same
    ''' text. Only loaded levels are searched, since unexpanded folders hold just the placeholder.
    ''' Returns Nothing when no node matches.
    ''' </summary>
    Private Function GetNode(ByVal text As String, ByVal parentCollection As System.Windows.Forms.TreeNodeCollection) As TreeNode
        For Each nd As TreeNode In parentCollection
            If nd.Text = text Then
                Return nd
            ElseIf nd.GetNodeCount(False) > 0 Then
                Dim child As TreeNode = GetNode(text, nd.Nodes)
                If child IsNot Nothing Then
                    Return child
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates a subfolder of the selected folder with a name asked for through frmInputBox, whose
    ''' Tag holds the name, or Nothing after a cancel. It then selects the new node and records it
    ''' as the last used folder.
    ''' </summary>
    Private Sub btAddDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddDir.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub 'se non ho nulla in treeview esco
        If TreeView1.SelectedNode.Text = "**" Then Exit Sub 'se il nodo selezionato è un cd senza cartelle esco
        Dim dir As New frmInputBox
        dir.Testo = "Nome directory"
        dir.ShowDialog()
        If dir.Tag Is Nothing Then Exit Sub 'se è stato cliccato annulla esco
        ' CreateDirectory does nothing when the folder already exists, so a name that is already
        ' present just leads to selecting that node.
        IO.Directory.CreateDirectory(IO.Path.Combine(Cartella(TreeView1.SelectedNode), dir.Tag))
        ' The first expansion reads the folder from disk, the new one included; it is added only when
        ' the folder had been read before.
        TreeView1.SelectedNode.Expand()
        ' Only direct children of the selected node are searched, by exact text.
        Dim dirCreate As Object = TreeView1.SelectedNode.Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = dir.Tag)
        ' A node added here has no placeholder child and no image index of its own.
        If dirCreate Is Nothing Then dirCreate = TreeView1.SelectedNode.Nodes.Add(dir.Tag)
        TreeView1.SelectedNode = dirCreate
        TreeView1.Select()
        ' Stores the new folder so the dialog reopens there.
        regKey.SetValue("Filepath", Cartella(TreeView1.SelectedNode))
    End Sub

    ''' <summary>
    ''' Context-menu twin of btAddDir_Click with the same steps, plus EnsureVisible so the new node
    ''' is scrolled into view.
    ''' </summary>
    Private Sub CreaCartellaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreaCartellaToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub 'se non ho nulla in treeview esco
        If TreeView1.SelectedNode.Text = "**" Then Exit Sub 'se il nodo selezionato è un cd senza cartelle esco
        Dim dir As New frmInputBox
        dir.Testo = "Nome directory"
        dir.ShowDialog()
        If dir.Tag Is Nothing Then Exit Sub 'se è stato cliccato annulla esco
        IO.Directory.CreateDirectory(IO.Path.Combine(Cartella(TreeView1.SelectedNode), dir.Tag))
        ' The first expansion reads the folder from disk, the new one included; it is added only when
        ' the folder had been read before.
        TreeView1.SelectedNode.Expand()
        Dim dirCreate As Object = TreeView1.SelectedNode.Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = dir.Tag)
        If dirCreate Is Nothing Then dirCreate = TreeView1.SelectedNode.Nodes.Add(dir.Tag)
        TreeView1.SelectedNode = dirCreate
        TreeView1.Select()
        TreeView1.SelectedNode.EnsureVisible()
        regKey.SetValue("Filepath", Cartella(TreeView1.SelectedNode))
    End Sub

    ''' <summary>
    ''' Jumps to the Desktop or Documents folder by rebuilding the tree from the drive root and
    ''' expanding each path segment in turn. The two buttons are told apart by comparing the
    ''' sender's Name, read late-bound from the Object parameter.
    ''' </summary>
    Private Sub btDesktop_Documenti(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDocumenti.Click, btDesktop.Click
        Dim wStr As String = ""
        If sender.name = btDesktop.Name Then wStr = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If sender.name = btDocumenti.Name Then wStr = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        Dim FilePath As String()
        FilePath = Split(Replace(wStr, "\\", "\"), IO.Path.DirectorySeparatorChar)
        ' Assigning the text selects the matching drive entry, which may itself fire
        ' cbDriver_SelectedIndexChanged; the tree is cleared and rebuilt below either way.
        cbDriver.Text = FilePath(0) + IO.Path.DirectorySeparatorChar
        TreeView1.Nodes.Clear()
        Dim ndTreeNodeApp As New TreeNode(FilePath(0) & IO.Path.DirectorySeparatorChar, 1, 1)
        TreeView1.Nodes.Add(ndTreeNodeApp)
        FillChildNodes(ndTreeNodeApp)
        TreeView1.Nodes(0).Expand()

        Dim temp As Object = Me.TreeView1
        Dim k As Integer = 0
        For i As Integer = 1 To (FilePath.Length - 1)
            TreeView1.SelectedNode = GetNode(FilePath(i), temp.Nodes(k).Nodes)
            ' A segment with no matching node leaves the selection at Nothing and stops the walk,
            ' which is why the final EnsureVisible checks for Nothing.
            If TreeView1.SelectedNode Is Nothing Then Exit For
            TreeView1.Select()
            temp = temp.Nodes(k)
            ' Expanding fires BeforeExpand, which replaces the placeholder so the next segment can
            ' be found among real children.
            temp.Nodes(TreeView1.SelectedNode.Index).Expand()
            k = TreeView1.SelectedNode.Index
        Next
        If TreeView1.SelectedNode IsNot Nothing Then TreeView1.SelectedNode.EnsureVisible()
    End Sub

    ''' <summary>
    ''' A Tag of Nothing tells the caller that nothing was saved.
    ''' </summary>
    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click
        Me.Tag = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' funziona solo per windows versione XP o superiore
    ''' </summary>
    ''' <param name="hwnd">Hanler della progress bar</param>
    ''' <param name="wMsg">Messaggio da associare alla progress bar</param>
    ''' <param name="wParam">valore dello stato di avanzamento della progress bar</param>
    ''' <param name="lParam">riservato per usi futuri</param>
    ''' <returns>istanzia un valore numerico</returns>
    ''' <remarks></remarks>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer,
                                                           ByVal wMsg As Integer, ByVal wParam As Integer,
                                                               ByVal lParam As Integer) As Integer

    Private Sub btSalva_Click(sender As System.Object, e As System.EventArgs) Handles btSalva.Click
        SendMessage(TsProgressBar1.ProgressBar.Handle, &H410I, 2, 0)

        ' The Temp folder under the program folder is deleted with all its contents and recreated
        ' empty on every save attempt, before the check that a folder is selected.
        Dim UserTemp As String = Application.StartupPath + "\Temp\"

        If IO.Directory.Exists(UserTemp) Then
            IO.Directory.Delete(UserTemp, True)
        End If

        IO.Directory.CreateDirectory(UserTemp)
        ' Without a selected folder nothing is written and the form stays open.
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' A folder Temp on drive C gives "C:\Temp\" (see Cartella). The folder is stored in the
        ' registry, so the next opening starts there.
        wPath = Cartella(TreeView1.SelectedNode) & IO.Path.DirectorySeparatorChar
        regKey.SetValue("Filepath", Cartella(TreeView1.SelectedNode))

        ' Each branch ends with Close and Exit Sub, so at most one branch runs; an index that
        ' matches none leaves the form open after the registry update.
        If cbSettings.SelectedIndex = SettingType.Enigma2 Then
            PulisciCartellaDestinazione(wPath, SettingType.Enigma2)
            PulisciTabelleBuffer()

            ' btSalva is disabled while the steps run, because each DoEvents call processes
            ' pending input, including a second click on it. The DoEvents calls let the label and
            ' progress bar repaint between the long synchronous steps.
            Me.Cursor = Cursors.WaitCursor

            TsProgressBar1.Maximum = 5
            btSalva.Enabled = False
            lblInfo.Text = "Covert to E2"
            TsProgressBar1.Increment(1)
            Application.DoEvents()
            ' Conversion runs before the writers, which receive only the destination folder.
            Generic_to_E2()

            lblInfo.Text = "WriteSatellite"
            TsProgressBar1.Increment(2)
            Application.DoEvents()
            WriteSatellitesXML(wPath)
            lblInfo.Text = "WriteLameDB"
            TsProgressBar1.Increment(3)
            Application.DoEvents()
            WriteLameDB("V4", wPath)
            lblInfo.Text = "WriteBlacklist"
            TsProgressBar1.Increment(4)
            Application.DoEvents()
            WriteBlacklist(wPath)
            lblInfo.Text = "WriteBouquets"
            TsProgressBar1.Increment(5)
            Application.DoEvents()
            WriteBouquets(wPath)

            Me.Cursor = Cursors.Default
            btSalva.Enabled = True

            Me.Close()
            Exit Sub
        End If

        ' ALi branch: unlike the other systems, it makes no destination clean-up call. A failed
        ' adjustment closes the form with Tag set to Nothing.
        If cbSettings.SelectedIndex = SettingType.ALi3612 Then
            PulisciTabelleBuffer()

            Me.Cursor = Cursors.WaitCursor
            TsProgressBar1.Maximum = 4
            btSalva.Enabled = False
            lblInfo.Text = "Adjusts to ALi3612"
            TsProgressBar1.Increment(1)
            Application.DoEvents()

            If Not Adeguamento_ALi3612() Then
                Me.Tag = Nothing
                Me.Cursor = Cursors.Default
                Me.Close()
                Exit Sub
            End If

            lblInfo.Text = "Import PID"
            TsProgressBar1.Increment(2)
            Application.DoEvents()

            ' frmAggiornaPID runs modally between adjustment and conversion; its result is not
            ' checked, so conversion follows whichever way it is closed.
            Dim dlgAgg As New frmAggiornaPID
            dlgAgg.ShowDialog()
            Application.DoEvents()

            lblInfo.Text = "Covert to ALi3612"
            TsProgressBar1.Increment(3)
            Application.DoEvents()
            Generic_to_ALi3612()

            ' frmCaricaFile is opened with typeSoloPath preset to this system. After it closes, a
            ' Tag that is not Nothing means it was confirmed, and typeSoloPath is read back as the
            ' type string passed to WriteFileABS.
            Dim sl As New frmCaricaFile
            sl.typeSoloBuffer = False
            sl.typeSoloPath = SettingType.ALi3612
            sl.ShowDialog()

            If Not sl.Tag = Nothing Then
                Dim wTipo As String = sl.typeSoloPath
                sl.Dispose()

                Application.DoEvents()
                lblInfo.Text = "WriteABS"
                TsProgressBar1.Increment(4)
                Application.DoEvents()
                WriteFileABS(wPath, wTipo, SettingType.ALi3612)

                btSalva.Enabled = True
                ' Leaving the system in Tag is how the caller learns which format was written.
                Me.Tag = SettingType.ALi3612

                Me.Close()
                Exit Sub
            Else
                ' Cancelling frmCaricaFile closes this form without writing the ABS file.
                Me.Tag = Nothing
            End If
            Me.Close()
            Exit Sub
        End If

        ' Same sequence as ALi3612, including Adeguamento_ALi3612 and Generic_to_ALi3612; only the
        ' labels and the SettingType handed to frmCaricaFile and WriteFileABS differ.
        If cbSettings.SelectedIndex = SettingType.ALi3516 Then
            PulisciTabelleBuffer()

            Me.Cursor = Cursors.WaitCursor
            TsProgressBar1.Maximum = 4
            btSalva.Enabled = False
            lblInfo.Text = "Adjusts to ALi3516"
            TsProgressBar1.Increment(1)
            Application.DoEvents()

            If Not Adeguamento_ALi3612() Then
                Me.Tag = Nothing
                Me.Cursor = Cursors.Default
                Me.Close()
                Exit Sub
            End If

            lblInfo.Text = "Import PID"
            TsProgressBar1.Increment(2)
            Application.DoEvents()

            Dim dlgAgg As New frmAggiornaPID
            dlgAgg.ShowDialog()
            Application.DoEvents()

            lblInfo.Text = "Covert to ALi3516"
            TsProgressBar1.Increment(3)
            Application.DoEvents()
            Generic_to_ALi3612()

            Dim sl As New frmCaricaFile
            sl.typeSoloBuffer = False
            sl.typeSoloPath = SettingType.ALi3516
            sl.ShowDialog()

            If Not sl.Tag = Nothing Then
                Dim wTipo As String = sl.typeSoloPath
                sl.Dispose()

                Application.DoEvents()
                lblInfo.Text = "WriteABS"
                TsProgressBar1.Increment(4)
                Application.DoEvents()
                WriteFileABS(wPath, wTipo, SettingType.ALi3516)

                btSalva.Enabled = True
                Me.Tag = SettingType.ALi3516

                Me.Close()
                Exit Sub
            Else
                Me.Tag = Nothing
            End If
            Me.Close()
            Exit Sub
        End If

        ' Spark branch: after the PID dialog, the decoder setting chosen in cbImpostDecoder is
        ' passed to the conversion, and six XML writers each receive the folder and
        ' SettingType.Spark.
        If cbSettings.SelectedIndex = SettingType.Spark Then
            PulisciCartellaDestinazione(wPath, SettingType.Spark)
            PulisciTabelleBuffer()

            Me.Cursor = Cursors.WaitCursor
            TsProgressBar1.Maximum = 9
            btSalva.Enabled = False
            lblInfo.Text = "Adjusts to Spark"
            TsProgressBar1.Increment(1)
            Application.DoEvents()

            If Not Adeguamento_Spark() Then
                Me.Tag = Nothing
                Me.Cursor = Cursors.Default
                Me.Close()
                Exit Sub
            End If

            lblInfo.Text = "Import PID"
            TsProgressBar1.Increment(2)
            Application.DoEvents()

            Dim dlgAgg As New frmAggiornaPID
            dlgAgg.ShowDialog()
            Application.DoEvents()
            Dim wTPDecoder As String = ""
            ' The constructor always adds the "---" entry, whose value is an empty string, so the
            ' list is not empty on this form. The value is read late-bound from the selected
            ' DictionaryEntry.
            If cbImpostDecoder.Items.Count <> 0 Then
                wTPDecoder = cbImpostDecoder.SelectedItem.value
            Else
                wTPDecoder = ""
            End If

            lblInfo.Text = "Covert to Spark"
            TsProgressBar1.Increment(3)
            Application.DoEvents()
            Generic_to_Spark(wTPDecoder)
            lblInfo.Text = "WriteSatXML"
            TsProgressBar1.Increment(4)
            Application.DoEvents()
            WriteSatXML(wPath, SettingType.Spark)

            lblInfo.Text = "WriteSatTXML"
            TsProgressBar1.Increment(5)
            Application.DoEvents()
            WriteSat_t_XML(wPath, SettingType.Spark)

            lblInfo.Text = "WriteTVProgXML"
            TsProgressBar1.Increment(6)
            Application.DoEvents()
            WriteTVProgXML(wPath, SettingType.Spark)

            lblInfo.Text = "WriteRadioProgXML"
            TsProgressBar1.Increment(7)
            Application.DoEvents()
            WriteRadioProgXML(wPath, SettingType.Spark)

            lblInfo.Text = "WriteTVFavXML"
            TsProgressBar1.Increment(8)
            Application.DoEvents()
            WriteTVFavXML(wPath, SettingType.Spark)

            lblInfo.Text = "WriterFavXML"
            TsProgressBar1.Increment(9)
            Application.DoEvents()
            WriteRadioFavXML(wPath, SettingType.Spark)

            Me.Cursor = Cursors.Default
            btSalva.Enabled = True
            Me.Close()
            Exit Sub
        End If

        ' Spark2 follows the Spark steps exactly, passing SettingType.Spark2 to the writers.
        If cbSettings.SelectedIndex = SettingType.Spark2 Then
            PulisciCartellaDestinazione(wPath, SettingType.Spark2)
            PulisciTabelleBuffer()

            Me.Cursor = Cursors.WaitCursor
            TsProgressBar1.Maximum = 9
            btSalva.Enabled = False
            lblInfo.Text = "Adjusts to Spark2"
            TsProgressBar1.Increment(1)
            Application.DoEvents()

            If Not Adeguamento_Spark() Then
                Me.Tag = Nothing
                Me.Cursor = Cursors.Default
                Me.Close()
                Exit Sub
            End If

            lblInfo.Text = "Import PID"
            TsProgressBar1.Increment(2)
            Application.DoEvents()

            Dim dlgAgg As New frmAggiornaPID
            dlgAgg.ShowDialog()
            Application.DoEvents()

            Dim wTPDecoder As String = ""
            If cbImpostDecoder.Items.Count <> 0 Then
                wTPDecoder = cbImpostDecoder.SelectedItem.value
            Else
                wTPDecoder = ""
            End If

            lblInfo.Text = "Covert to Spark2"
            TsProgressBar1.Increment(3)
            Application.DoEvents()
            Generic_to_Spark(wTPDecoder)
            lblInfo.Text = "WriteSatXML"
            TsProgressBar1.Increment(4)
            Application.DoEvents()
            WriteSatXML(wPath, SettingType.Spark2)

            lblInfo.Text = "WriteSatTXML"
            TsProgressBar1.Increment(5)
            Application.DoEvents()
            WriteSat_t_XML(wPath, SettingType.Spark2)

            lblInfo.Text = "WriteTVProgXML"
            TsProgressBar1.Increment(6)
            Application.DoEvents()
            WriteTVProgXML(wPath, SettingType.Spark2)

            lblInfo.Text = "WriteRadioProgXML"
            TsProgressBar1.Increment(7)
            Application.DoEvents()
            WriteRadioProgXML(wPath, SettingType.Spark2)

            lblInfo.Text = "WriteTVFavXML"
            TsProgressBar1.Increment(8)
            Application.DoEvents()
            WriteTVFavXML(wPath, SettingType.Spark2)

            lblInfo.Text = "WriterFavXML"
            TsProgressBar1.Increment(9)
            Application.DoEvents()
            WriteRadioFavXML(wPath, SettingType.Spark2)

            Me.Cursor = Cursors.Default
            btSalva.Enabled = True
            Me.Close()
            Exit Sub
        End If
        ' NeutrinoHD branch: no adjustment step runs before the PID dialog.
        If cbSettings.SelectedIndex = SettingType.NeutrinoHD Then
            PulisciCartellaDestinazione(wPath, SettingType.NeutrinoHD)
            PulisciTabelleBuffer()

            ' The working lists are rebuilt as new List instances from the general channel,
            ' favourites and satellite tables, so adding or removing items in them does not change
            ' which items the source lists hold.
            w_tb_ListaCanaliGenerali = New List(Of ListaCanali)(tb_ListaCanaliGenerali)
            w_tb_ListaPreferiti = New List(Of ListaPreferiti)(tb_ListaPreferiti)
            w_tb_ListaSatelliti = New List(Of ListaSatelliti)(tb_ListaSatelliti)

            Me.Cursor = Cursors.WaitCursor
            TsProgressBar1.Maximum = 7
            btSalva.Enabled = False

            lblInfo.Text = "Import PID"
            TsProgressBar1.Increment(2)
            Application.DoEvents()

            Dim dlgAgg As New frmAggiornaPID
            dlgAgg.ShowDialog()
            Application.DoEvents()

            lblInfo.Text = "Covert to Spark2"
            TsProgressBar1.Increment(1)
            Application.DoEvents()
            Generic_to_NeutrinoHD()
            lblInfo.Text = " WriteServices"
            TsProgressBar1.Increment(2)
            Application.DoEvents()
            WriteServicesNeutrino(wPath)

            lblInfo.Text = "WriteUBouquets"
            TsProgressBar1.Increment(3)
            Application.DoEvents()
            WriteUBouquetsNeutrino(wPath)

            lblInfo.Text = "WriteBouquets"
            TsProgressBar1.Increment(4)
            Application.DoEvents()
            WriteBouquetsNeutrino(wPath)

            lblInfo.Text = "WriteSatellites"
            TsProgressBar1.Increment(5)
            Application.DoEvents()
            WriteSatellitesNeutrino(wPath)

            lblInfo.Text = "WriteTerrestrial"
            TsProgressBar1.Increment(6)
            Application.DoEvents()
            WriteTerrestrialNeutrino(wPath)

            lblInfo.Text = " WriteWeb"
            TsProgressBar1.Increment(7)
            Application.DoEvents()
            WriteWebTVNeutrino(wPath)

            Me.Cursor = Cursors.Default
            btSalva.Enabled = True
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The decoder panel and its label are shown only for Spark and Spark2, the two branches of
    ''' btSalva_Click that read cbImpostDecoder.
    ''' </summary>
    Private Sub cbSettings_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbSettings.SelectedIndexChanged
        If cbSettings.SelectedIndex = SettingType.Spark Or cbSettings.SelectedIndex = SettingType.Spark2 Then
            Panel5.Visible = True
            lblImpostazioni.Visible = True
        Else
            Panel5.Visible = False
            lblImpostazioni.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Binds the drives, then rebuilds the tree along the stored path so that the last used folder
    ''' is selected.
    ''' </summary>
    Private Sub frmSalvaFile_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Binding the drive list selects its first entry, which runs cbDriver_SelectedIndexChanged
        ' and builds a first tree that the stored path may replace below.
        cbDriver.DataSource = My.Computer.FileSystem.Drives
        Dim FilePath As String
        If currNode Is Nothing Then
            FilePath = CStr(regKey.GetValue("Filepath"))
            currNode = regKey.GetValue("Filepath")
        Else
            FilePath = currNode
        End If

        ' With no stored path the first drive is shown and Save starts disabled.
        If FilePath Is Nothing Then
            cbDriver.SelectedIndex = 0
            btSalva.Visible = True
            btSalva.Enabled = False
        Else
            ' Stored paths may hold "\\" after the drive (FullPath). Collapsing that
            ' first keeps Split from yielding an empty segment. Example: "C:\\Temp\Out" becomes
            ' "C:\Temp\Out" and splits into "C:", "Temp", "Out"; "/tmp/Out" under Mono into "",
            ' "tmp", "Out".
            FilePath = Replace(FilePath, "\\", "\")
            Dim myPath() As String
            myPath = Split(FilePath, IO.Path.DirectorySeparatorChar)
            ' Setting Text selects the drive entry whose display text matches, such as "C:\" or
            ' "/", hence the appended separator.
            cbDriver.Text = myPath(0) + IO.Path.DirectorySeparatorChar
            TreeView1.Nodes.Clear()
            Dim ndTreeNodeApp As New TreeNode(myPath(0) & IO.Path.DirectorySeparatorChar, 1, 1)
            TreeView1.Nodes.Add(ndTreeNodeApp)
            FillChildNodes(ndTreeNodeApp)
            TreeView1.Nodes(0).Expand()

            Dim temp As Object = Me.TreeView1
            Dim k As Integer = 0
            For i As Integer = 1 To (myPath.Length - 1)
                TreeView1.SelectedNode = GetNode(myPath(i), temp.Nodes(k).Nodes)
                If TreeView1.SelectedNode Is Nothing Then Exit For
                TreeView1.Select()
                temp = temp.Nodes(k)
                ' The last segment is selected but left collapsed, so the target folder shows
                ' without its subfolders expanded; EnsureVisible scrolls each matched level into
                ' view.
                If Not i = myPath.Length - 1 Then temp.Nodes(TreeView1.SelectedNode.Index).Expand()
                k = TreeView1.SelectedNode.Index
                TreeView1.SelectedNode.EnsureVisible()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the system and decoder combos from the registry profiles and preselects the current
    ''' system.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.ControlBox = False
        ' ControlBox has just been switched off, removing the title-bar buttons, so the form
        ' closes through btChiudi or a save branch.
        ImpostaLingua()
        Dim wProf As Microsoft.Win32.RegistryKey

        ' Every system is offered, so the list position equals the SettingType compared in btSalva_Click.
        Me.cbSettings.DisplayMember = "key"
        Me.cbSettings.ValueMember = "value"
        ' Each entry is a DictionaryEntry whose Key is the description shown and whose Value is
        ' the system key, matching DisplayMember "key" and ValueMember "value".
        For Each wRow As tabellaDati In wtb_TipoSistema
            cbSettings.Items.Add(New System.Collections.DictionaryEntry(wRow.Descrizione, wRow.key))
        Next

        ' The registry's "Default" value names the profile subkey whose "CodSettings" value gives
        ' the initial system, unless s_Setting_Corrente is nonzero. Setting SelectedIndex here
        ' already runs cbSettings_SelectedIndexChanged, so the decoder panel's visibility is set
        ' before the form is shown.
        wProf = regKey.OpenSubKey(regKey.GetValue("Default").ToString)
        If s_Setting_Corrente = 0 Then
            cbSettings.SelectedIndex = wProf.GetValue("CodSettings")
        Else
            cbSettings.SelectedIndex = s_Setting_Corrente
        End If

        Me.cbImpostDecoder.DisplayMember = "key"
        Me.cbImpostDecoder.ValueMember = "value"
        ' The "---" entry with an empty value comes first and stands for no decoder setting.
        Me.cbImpostDecoder.Items.Add(New System.Collections.DictionaryEntry("---", ""))
        For Each wS As String In regKey.GetSubKeyNames
            wProf = regKey.OpenSubKey(wS)
            ' Only profiles whose "Settings" value is Spark or Spark2 are offered, each named by
            ' its subkey and carrying its "impostDecoder" string; a missing "Settings" value
            ' converts to 0 through CByte(Nothing).
            If CByte(wProf.GetValue("Settings")) = SettingType.Spark Or CByte(wProf.GetValue("Settings")) = SettingType.Spark2 Then
                cbImpostDecoder.Items.Add(New System.Collections.DictionaryEntry(wS, wProf.GetValue("impostDecoder")))
            End If
            ' This runs on every pass of the loop, so afterwards the "---" entry is the one
            ' selected.
            If cbImpostDecoder.Items.Count <> 0 Then cbImpostDecoder.SelectedIndex = 0
        Next

    End Sub

    ''' <summary>
    ''' An empty s_Lingua keeps the designer texts. Otherwise each caption and tooltip is replaced
    ''' by CercaTraduzione's result for its key in that language, and the folder-creation button and
    ''' menu item share the "creacartella" key.
    ''' </summary>
    Public Sub ImpostaLingua()
        If s_Lingua = "" Then Exit Sub
        Me.btSalva.Text = CercaTraduzione("salva", s_Lingua)
        Me.btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.btDesktop.Text = CercaTraduzione("desktop", s_Lingua)
        Me.btDocumenti.Text = CercaTraduzione("documenti", s_Lingua)
        btDesktop.ToolTipText = CercaTraduzione("tip_desktop", s_Lingua)
        btDocumenti.ToolTipText = CercaTraduzione("tip_documenti", s_Lingua)
        ToolTip1.SetToolTip(Me.btAddDir, CercaTraduzione("creacartella", s_Lingua))
        lblImpostazioni.Text = CercaTraduzione("impostazioni", s_Lingua)
        lblSetting.Text = CercaTraduzione("sistema", s_Lingua)

        CreaCartellaToolStripMenuItem.Text = CercaTraduzione("creacartella", s_Lingua)
        Me.Text = CercaTraduzione("salvafile", s_Lingua)
    End Sub

End Class
