''' <summary>
''' Edits a list of audio PID entries that arrive as three parallel semicolon-terminated strings for
''' PID, type and language. The caller sets wPidAudio, wtypeAudio and wLangAudio before the form
''' loads. Load splits them into structurePidAudio rows in tb_PidAudio and binds those rows to the
''' ObjectListView. The edit handlers swap in a combo box or numeric editor per column and write the
''' result back to the row. Save rebuilds the three strings in the same format, so the caller reads
''' the edited values from the same public fields.
''' </summary>
Public Class frmInputPidAudioMultiBox

    Public wPidAudio, wtypeAudio, wLangAudio As String
    Dim tb_PidAudio As List(Of structurePidAudio) = New List(Of structurePidAudio)
    Dim flag_modificato As Boolean = False
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Each string is expected to end with ";". For example, "100;101;" splits into three
        ' elements, the last one empty.
        Dim tb_ListPidAudio() As String = Split(wPidAudio, ";")
        Dim tb_ListTypeAudio() As String = Split(wtypeAudio, ";")
        Dim tb_ListLangAudio() As String = Split(wLangAudio, ";")
        Dim i = 0

        ' The loop stops at Length - 2 to skip that trailing empty element, so "100;101;" gives
        ' rows 0 and 1. The type and language strings must have at least as many entries as the
        ' PID string, or indexing throws.
        For i = 0 To tb_ListPidAudio.Length - 2
            Dim riga_pid As New structurePidAudio
            riga_pid.LangAudio = tb_ListLangAudio(i)
            ' Each entry must convert to Integer, or loading throws.
            riga_pid.PidAudio = CInt(tb_ListPidAudio(i))
            riga_pid.TypeAudio = tb_ListTypeAudio(i)
            tb_PidAudio.Add(riga_pid)
        Next

        olvListaField.ShowGroups = False
        olvListaField.PrimarySortOrder = SortOrder.None
        olvListaField.SortGroupItemsByPrimaryColumn = False
        olvListaField.CellEditActivation = BrightIdeasSoftware.ObjectListView.CellEditActivateMode.SingleClick
        ' The list is bound directly, so in-place cell edits change tb_PidAudio itself, and Save
        ' reads them from there.
        olvListaField.SetObjects(tb_PidAudio)
        olvListaField.Refresh()
    End Sub


    Private Sub ObjectListView1_CellEditFinishing(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs) Handles olvListaField.CellEditFinishing
        ' This records whether any cell value actually changed during editing.
        If e.Value <> e.NewValue Then
            flag_modificato = True
        End If
        ' The editor's text is pushed into the row object explicitly, so the shown label is what
        ' gets stored in the row.
        If TypeOf (e.Control) Is ComboBox Then
            e.NewValue = CType(e.Control, ComboBox).Text
            e.Column.PutValue(e.RowObject, CType(e.Control, ComboBox).Text)
        End If
        If TypeOf (e.Control) Is NumericUpDown Then
            ' If the numeric editor is left blank, the PID is stored as "0" instead of an empty
            ' value.
            e.NewValue = If(CType(e.Control, NumericUpDown).Text = "", "0", CType(e.Control, NumericUpDown).Text)
            e.Column.PutValue(e.RowObject, e.NewValue)
        End If

    End Sub


    Private Sub ObjectListView1_CellEditStarting(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs) Handles olvListaField.CellEditStarting
        Dim cboEditor As New ComboBox()
        Dim nudEditor As New NumericUpDown()

        Dim paramMin As Long = 0
        Dim paramMax As Long = 0

        ' The editor is chosen by the column's AspectName. Columns not named here keep the list's
        ' default editor.
        Select Case e.Column.AspectName
            Case "TypeAudio"
                cboEditor.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)
                cboEditor.Font = CType(sender, BrightIdeasSoftware.ObjectListView).Font
                cboEditor.DropDownStyle = ComboBoxStyle.DropDownList
                cboEditor.FlatStyle = FlatStyle.Popup
                cboEditor.Items.Clear()
                cboEditor.DisplayMember = "key"
                cboEditor.ValueMember = "value"
                ' Type entries whose key is -1 are left out of the choices.
                For Each tb As tabellaDati In (wtb_TypeAudio.Where(Function(tb1) tb1.key <> -1))
                    cboEditor.Items.Add(New DictionaryEntry(tb.Descrizione, tb.key))
                Next
                ' The first item is selected first, then the combo tries to match the cell's
                ' current text. That way the drop-down has a selection even for an empty new row.
                cboEditor.SelectedIndex = 0
                cboEditor.Text = e.Value
                e.Control = cboEditor
            Case "LangAudio"

                cboEditor.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)
                cboEditor.Font = CType(sender, BrightIdeasSoftware.ObjectListView).Font
                cboEditor.DropDownStyle = ComboBoxStyle.DropDownList
                cboEditor.FlatStyle = FlatStyle.Popup
                cboEditor.Items.Clear()
                cboEditor.DisplayMember = "key"
                cboEditor.ValueMember = "value"
                For Each tb As tabellaDati In wtb_AudioLanguage
                    cboEditor.Items.Add(New DictionaryEntry(tb.Descrizione, tb.key))
                Next
                cboEditor.SelectedIndex = 0
                cboEditor.Text = e.Value
                e.Control = cboEditor

            ' A numeric editor is used only when the current value is numeric. The range is 0 to
            ' 65535, which is the span of an unsigned 16-bit value.
            Case "PidAudio"
                If IsNumeric(e.Value) Then
                    nudEditor.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)
                    paramMax = 65535
                    paramMin = 0
                    nudEditor.Minimum = paramMin
                    nudEditor.Maximum = paramMax
                    nudEditor.Text = e.Value
                    e.Control = nudEditor
                End If
        End Select

    End Sub

    Private Sub cmsControlloPidAudio_Inserisci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsControlloPidAudio_Inserisci.Click
        ' The new row starts with default values: PID 0 and empty type and language. Save accepts
        ' that row as it is.
        Dim riga_pid As New structurePidAudio

        tb_PidAudio.Add(riga_pid)
        olvListaField.SetObjects(tb_PidAudio)
        ' The newly added last row is selected, so the user can edit it straight away.
        olvListaField.SelectedIndex = tb_PidAudio.Count - 1
        olvListaField.Refresh()
    End Sub

    Private Sub btChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btChiudi.Click
        ' Closing without saving clears Tag and leaves the three public strings unchanged.
        Me.Tag = Nothing
        Me.Close()
    End Sub

    Private Sub btSalva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSalva.Click

        wPidAudio = ""
        wtypeAudio = ""
        wLangAudio = ""

        ' Every row is written with a trailing ";", which matches the format that Load expects.
        For Each riga_pid As structurePidAudio In tb_PidAudio
            ' Rows with PID 0 skip validation, so their type and language are saved even when
            ' empty.
            If riga_pid.PidAudio = 0 Then
                wPidAudio = wPidAudio & "0" & ";"
                wtypeAudio = wtypeAudio & riga_pid.TypeAudio & ";"
                wLangAudio = wLangAudio & riga_pid.LangAudio & ";"
            Else


                wPidAudio = wPidAudio & riga_pid.PidAudio & ";"
                ' A non-zero PID needs both a language and a type. Otherwise a message is shown
                ' and the method returns without closing the form.
                If riga_pid.LangAudio = "" Or riga_pid.TypeAudio = "" Then
                    Dim frmMessage As frmMessageBox = New frmMessageBox("Display", 5, msg002)
                    frmMessage.ShowDialog()
                    frmMessage.Dispose()
                    Exit Sub
                Else
                    wtypeAudio = wtypeAudio & riga_pid.TypeAudio & ";"
                    wLangAudio = wLangAudio & riga_pid.LangAudio & ";"
                End If

            End If
        Next
        Me.Close()

    End Sub

    Private Sub cmsControlloPidAudio_Cancella_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmsControlloPidAudio_Cancella.Click

        If olvListaField.SelectedObjects.Count = 0 Then
            Exit Sub
        End If
        ' Only the row at SelectedIndex is removed, even when several rows are selected.
        Dim rowToDelete As Integer = olvListaField.SelectedIndex
        tb_PidAudio.RemoveAt(rowToDelete)
        olvListaField.SetObjects(tb_PidAudio)
        olvListaField.Refresh()
    End Sub

    Sub ImpostaLingua()
        ' With no language set, the captions keep their designer text.
        If s_Lingua = "" Then Exit Sub

        btSalva.Text = CercaTraduzione("salva", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)

        lblInput.Text = CercaTraduzione("gestionepidaudio", s_Lingua)

        Me.Text = CercaTraduzione("input", s_Lingua)

    End Sub

    Public Sub New()
        InitializeComponent()

        ' This runs after InitializeComponent because it sets captions on controls that method
        ' creates.
        ImpostaLingua()

    End Sub
End Class
