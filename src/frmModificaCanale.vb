' Lets the user edit one channel record as a grouped property list and write the edits back into
' the shared channel table. The constructor loads the localized labels and hints, then Load turns
' each field of rigaCanale into a Buff row shown in an ObjectListView, grouped by the first Buff
' argument. CellEditStarting picks an editor for each row type. The change handlers keep the
' channel-type, HD, TV/radio/data and service-type rows consistent, and CellEditFinishing marks
' the form as changed. Saving reads the list's displayed texts by position into every record of
' tb_ListaCanaliGenerali with the same id, so list positions must keep the order of tb_buff.
Imports System.Runtime.InteropServices.Marshal
Imports System.AppDomain
Imports System.Threading
Imports BrightIdeasSoftware


Public Class frmModificaCanale

    ''' <summary>
    ''' One row per edited field, in the fixed order built by Load. The handlers and the save
    ''' address entries and list items by this position, for example 21 for HD, 28 to 30 for TV,
    ''' radio and data, and 36 for service type.
    ''' </summary>
    Dim tb_buff() As Buff
    ''' <summary>
    ''' Group headings indexed by group number 1 to 4. Slot 0 is never filled.
    ''' </summary>
    Dim des_Gruppo(4) As String
    ''' <summary>
    ''' The record being edited. It must be set by the caller before the form loads, because Load
    ''' reads every field from it. Saving writes to the rows of tb_ListaCanaliGenerali that share
    ''' its id.
    ''' </summary>
    Public rigaCanale As ListaCanali
    ''' <summary>
    ''' Set when a cell edit ends with a changed value and cleared after a save. Closing checks it
    ''' to decide whether to offer saving.
    ''' </summary>
    Dim flag_modificato As Boolean = False

    ''' <summary>
    ''' Localized row labels. ImpostaLingua fills them before Load copies them into the rows.
    ''' </summary>
    Dim des_typeCanale As String
    Dim des_NameSpaces As String
    Dim des_NomeCanale As String
    Dim des_Provider As String
    Dim des_Genere As String

    Dim des_TID As String
    Dim des_NID As String
    Dim des_SID As String
    Dim des_VPID As String
    Dim des_PCRPID As String
    Dim des_AC3PID As String
    Dim des_PMTPID As String
    Dim des_VType As String

    Dim des_AudioChannel As String
    Dim des_AC3Delay As String
    Dim des_PCMDelay As String
    Dim des_SubtitlePD As String
    Dim des_TeletextPID As String

    Dim des_Audio_pid As String
    Dim des_Audio_type As String
    Dim des_Audio_Lang As String

    Dim des_SFlags As String
    Dim des_ServiceNumber As String
    Dim des_Servicetype As String

    Dim des_bNoSDT As String
    Dim des_bNoPMT As String

    Dim des_HD As String
    Dim des_criptato As String
    Dim des_dati As String
    Dim des_blocked As String
    Dim des_lock As String
    Dim des_newServ As String
    Dim des_radio As String
    Dim des_skip As String
    Dim des_tunerA As String
    Dim des_tunerB As String
    Dim des_TV As String
    Dim des_URL As String


    ''' <summary>
    ''' Localized hint texts, one per row, filled alongside the labels.
    ''' </summary>
    Dim tip_typeCanale As String
    Dim tip_NameSpaces As String
    Dim tip_NomeCanale As String
    Dim tip_Provider As String
    Dim tip_Genere As String

    Dim tip_TID As String
    Dim tip_NID As String
    Dim tip_SID As String
    Dim tip_VPID As String
    Dim tip_PCRPID As String
    Dim tip_AC3PID As String
    Dim tip_PMTPID As String
    Dim tip_VType As String

    Dim tip_AudioChannel As String
    Dim tip_AC3Delay As String
    Dim tip_PCMDelay As String
    Dim tip_SubtitlePD As String
    Dim tip_TeletextPID As String

    Dim tip_Audio_pid As String
    Dim tip_Audio_type As String
    Dim tip_Audio_Lang As String

    Dim tip_SFlags As String
    Dim tip_ServiceNumber As String
    Dim tip_Servicetype As String

    Dim tip_bNoSDT As String
    Dim tip_bNoPMT As String

    Dim tip_HD As String
    Dim tip_criptato As String
    Dim tip_dati As String
    Dim tip_blocked As String
    Dim tip_lock As String
    Dim tip_newServ As String
    Dim tip_radio As String
    Dim tip_skip As String
    Dim tip_tunerA As String
    Dim tip_tunerB As String
    Dim tip_TV As String
    Dim tip_URL As String

    ''' <summary>
    ''' ImpostaLingua runs here, not in Load, because Load builds the rows from the des_ and tip_
    ''' fields, which would otherwise still be Nothing.
    ''' </summary>
    Sub New()

        InitializeComponent()
        ImpostaLingua()

    End Sub

    Private Sub frmModificaCanale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cnt_index As UShort = 0

        ' Builds the rows in display order. The channel type is shown by its description, looked
        ' up in wtb_TipoCanale by key, and First throws if rigaCanale.typeCanale has no entry
        ' there. The last argument runs 1 to 38. It matches the ordgroup values the handlers later
        ' test: 1 for channel type, 19 to 21 for audio, 22 for HD.
        tb_buff = New Buff() _
        {
          New Buff(1, des_typeCanale, (wtb_TipoCanale.First(Function(f) f.key = rigaCanale.typeCanale)).Descrizione, 1, wtb_TipoCanale, tip_typeCanale, True, 1),
            New Buff(1, des_NomeCanale, rigaCanale.NomeCanale, 0, Nothing, tip_NomeCanale, True, 2),
              New Buff(1, des_Provider, rigaCanale.Provider, 0, Nothing, tip_Provider, True, 3),
                New Buff(1, des_Genere, rigaCanale.Genere, 0, Nothing, tip_Genere, True, 4),
               New Buff(1, des_NameSpaces, rigaCanale.NameSpaces, 0, Nothing, tip_NameSpaces, True, 5),
          New Buff(2, des_TID, rigaCanale.TID, 5, Nothing, tip_TID, False, 6),
            New Buff(2, des_NID, rigaCanale.NID, 5, Nothing, tip_NID, False, 7),
              New Buff(2, des_SID, rigaCanale.SID, 5, Nothing, tip_SID, True, 8),
                  New Buff(2, des_VPID, rigaCanale.VPID, 5, Nothing, tip_VPID, True, 9),
                     New Buff(2, des_PCRPID, rigaCanale.PCRPID, 5, Nothing, tip_PCRPID, True, 10),
                        New Buff(2, des_AC3PID, rigaCanale.AC3PID, 5, Nothing, tip_AC3PID, True, 11),
                           New Buff(2, des_PMTPID, rigaCanale.PMTPID, 5, Nothing, tip_PMTPID, True, 12),
                              New Buff(2, des_VType, rigaCanale.VType, 1, wtb_TypeVideo, tip_VType, True, 13),
                                      New Buff(2, des_AudioChannel, rigaCanale.AudioChannel, 5, Nothing, tip_AudioChannel, True, 14),
                              New Buff(2, des_AC3Delay, rigaCanale.AC3Delay, 5, Nothing, tip_AC3Delay, True, 15),
                              New Buff(2, des_PCMDelay, rigaCanale.PCMDelay, 5, Nothing, tip_PCMDelay, True, 16),
                              New Buff(2, des_SubtitlePD, rigaCanale.SubtitlePID, 5, Nothing, tip_SubtitlePD, True, 17),
                              New Buff(2, des_TeletextPID, rigaCanale.TeletextPID, 5, Nothing, tip_TeletextPID, True, 18),
                              New Buff(2, des_Audio_pid, rigaCanale.Audio_pid, 10, Nothing, tip_Audio_pid, True, 19),
                              New Buff(2, des_Audio_type, rigaCanale.Audio_type, 10, Nothing, tip_Audio_type, True, 20),
                              New Buff(2, des_Audio_Lang, rigaCanale.Audio_Lang, 10, Nothing, tip_Audio_Lang, True, 21),
              New Buff(3, des_HD, rigaCanale.HD, 3, Nothing, tip_HD, True, 22),
                   New Buff(3, des_criptato, rigaCanale.criptato, 3, Nothing, tip_criptato, True, 23),
                    New Buff(3, des_blocked, rigaCanale.blocked, 3, Nothing, tip_blocked, True, 24),
                   New Buff(3, des_lock, rigaCanale.lock, 3, Nothing, tip_lock, True, 25),
                       New Buff(3, des_skip, rigaCanale.skip, 3, Nothing, tip_skip, True, 26),
                   New Buff(3, des_tunerA, rigaCanale.tunerA, 3, Nothing, tip_tunerA, True, 27),
                       New Buff(3, des_tunerB, rigaCanale.tunerB, 3, Nothing, tip_tunerB, True, 28),
                       New Buff(3, des_TV, rigaCanale.TV, 3, Nothing, tip_TV, True, 29),
                           New Buff(3, des_radio, rigaCanale.radio, 3, Nothing, tip_radio, True, 30),
                                             New Buff(3, des_dati, rigaCanale.dati, 3, Nothing, tip_dati, True, 31),
                           New Buff(3, des_newServ, rigaCanale.newServ, 3, Nothing, tip_newServ, True, 32),
                          New Buff(3, des_bNoSDT, rigaCanale.bNoSDT, 3, Nothing, tip_bNoSDT, True, 33),
                             New Buff(3, des_bNoPMT, rigaCanale.bNoPMT, 3, Nothing, tip_bNoPMT, True, 34),
                               New Buff(4, des_SFlags, rigaCanale.SFlags, 5, Nothing, tip_SFlags, True, 35),
              New Buff(4, des_ServiceNumber, rigaCanale.ServiceNumber, 5, Nothing, tip_ServiceNumber, True, 36),
              New Buff(4, des_Servicetype, rigaCanale.Servicetype, 5, Nothing, tip_Servicetype, True, 37),
                 New Buff(4, des_URL, rigaCanale.url, 0, Nothing, tip_URL, True, 38)}


        ' Groups are shown, and items inside a group are not re-sorted by the primary column, so
        ' rows keep the order set in BeforeCreatingGroups.
        olvListaField.ShowGroups = True
        olvListaField.PrimarySortOrder = SortOrder.None
        olvListaField.SortGroupItemsByPrimaryColumn = False
        ' Rows whose Abilitato is False are disabled and cannot be edited. TID and NID are the only
        ' entries built with False.
        olvListaField.DisableObjects((From tb1 In tb_buff Where tb1.Abilitato = False))

        'Imposta il comparatore x gruppo
        olvListaField.AlwaysGroupByColumn = OlvGroup

        ' Each group gets its image and localized heading from olvGroupFormatterDelegate.
        OlvGroup.GroupFormatter = AddressOf olvGroupFormatterDelegate

        ' A single click on a value cell starts editing, which raises CellEditStarting.
        olvListaField.CellEditActivation = BrightIdeasSoftware.ObjectListView.CellEditActivateMode.SingleClick

        olvListaField.SetObjects(tb_buff)

        olvListaField.Refresh()

    End Sub


    ''' <summary>
    ''' Unsaved edits prompt with msg016. A positive answer saves before the form is closed.
    ''' </summary>
    Private Sub btChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChiudi.Click

        If flag_modificato = True Then

            Dim frmBox As New frmMessageBox("input", 2, msg016)
            frmBox.ShowDialog()

            ' The save runs before Close, while the list items it reads still exist.
            If frmBox.Risposta = True Then
                btSalva_Click(sender, e)
            End If
            frmBox = Nothing

        End If

        Me.Cursor = Cursors.Default
        Me.Tag = "OFF"

        Me.Close()

    End Sub

    ''' <summary>
    ''' Uses the text of the group's first item both as the ImageList key and as the des_Gruppo
    ''' index. That text must therefore be a group number from 1 to 4 that also exists as an image
    ''' key. Member access is late-bound and the function returns Nothing.
    ''' </summary>
    Private Function olvGroupFormatterDelegate(ByVal group As Object, ByVal parms As GroupingParameters) As System.Object

        'Aggiunge le immagini x visualizzare i group 
        group.titleimage = ImageList1.Images.Keys(ImageList1.Images.IndexOfKey(group.items(0).text))

        'Imposta il titolo del gruppoo
        group.header = des_Gruppo(group.items(0).text)

    End Function
    ''' <summary>
    ''' Orders the groups ascending by the OlvordGroup column before they are created.
    ''' </summary>
    Private Sub ObjectListView1_BeforeCreatingGroups(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CreateGroupsEventArgs) Handles olvListaField.BeforeCreatingGroups

        'Ordina x grouppo
        e.Parameters.PrimarySort = OlvordGroup
        e.Parameters.PrimarySortOrder = SortOrder.Ascending

    End Sub
    ''' <summary>
    ''' Runs when an edit ends. Any difference between the old and new value marks the form as
    ''' changed.
    ''' </summary>
    Private Sub ObjectListView1_CellEditFinishing(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs) Handles olvListaField.CellEditFinishing

        If e.Value <> e.NewValue Then
            flag_modificato = True
        End If

        ' For a combo, the stored value is the shown text, which is the description, not the key.
        ' btSalva_Click maps the channel-type description back to its key.
        If TypeOf e.Control Is ComboBox Then

            e.NewValue = DirectCast(e.Control, ComboBox).Text

            e.Column.PutValue(e.RowObject, DirectCast(e.Control, ComboBox).Text)

        End If

    End Sub
    ''' <summary>
    ''' Chooses the editor control from the row's tipo, and only edits of the Valore column are
    ''' handled. When no branch assigns a control, e.Control stays as the event supplied it. Any
    ''' started edit also shows the row's note in lblInfo and reveals the save button.
    ''' </summary>
    Private Sub ObjectListView1_CellEditStarting(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs) Handles olvListaField.CellEditStarting

        Dim riga As Object = e.RowObject

        ' All four candidate controls are created on every call, though at most one is handed to
        ' the list.
        Dim MytmpComboxBox As New ComboBox
        Dim Mytmplabel As New Label
        Dim MytmpNumericUpDown As New NumericUpDown
        Dim Mytmpcheckbox As New CheckBox

        Dim varmax As Int64 = 0
        Dim varmin As Int64 = 0

        Me.lblInfo.Text = riga.nota

        btSalva.Visible = True

        Select Case e.Column.AspectName

            Case "Valore"

                If riga.tipo = TipoVal._combo Then

                    MytmpComboxBox.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)

                    MytmpComboxBox.Font = DirectCast(sender, ObjectListView).Font
                    MytmpComboxBox.DropDownStyle = ComboBoxStyle.DropDownList
                    MytmpComboxBox.FlatStyle = FlatStyle.Popup
                    MytmpComboxBox.Items.Clear()
                    ' Each item is a DictionaryEntry whose Key is the description and whose Value
                    ' is the lookup key, so the list displays descriptions.
                    MytmpComboxBox.DisplayMember = "key"
                    MytmpComboxBox.ValueMember = "value"

                    For Each rowapp In riga.valoririf
                        MytmpComboxBox.Items.Add(New DictionaryEntry(rowapp.descrizione, rowapp.key))
                    Next

                    ' Index 0 is selected first so the box starts with a valid selection. Setting
                    ' Text then moves the selection to the item with the current description.
                    MytmpComboxBox.SelectedIndex = 0
                    MytmpComboxBox.Text = e.Value
                    ' The ordgroup becomes the control name so the shared change handler can tell
                    ' which row it serves.
                    MytmpComboxBox.Name = riga.ordgroup
                    ' The handler is attached only after the initial selection is set, so opening
                    ' the editor does not trigger the dependent-row updates.
                    AddHandler MytmpComboxBox.SelectedIndexChanged, AddressOf MytmpComboxBox_SelectedIndexChanged
                    e.Control = MytmpComboxBox

                End If

                ' Unsigned types allow -1 up to the type's maximum; for _uint16 the range is -1 to
                ' 65535. A negative current value is shown as -1. Non-numeric values skip this
                ' branch.
                If (riga.tipo = TipoVal._ubyte Or riga.tipo = TipoVal._uint16 Or riga.tipo = TipoVal._uint32) And IsNumeric(e.Value) Then

                    MytmpNumericUpDown.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)

                    If riga.tipo = TipoVal._ubyte Then
                        varmax = 255
                    End If

                    If riga.tipo = TipoVal._uint16 Then
                        varmax = 65535
                    End If

                    If riga.tipo = TipoVal._uint32 Then
                        varmax = 4294967295
                    End If

                    MytmpNumericUpDown.Minimum = -1
                    MytmpNumericUpDown.Maximum = varmax

                    If e.Value < 0 Then
                        MytmpNumericUpDown.Text = -1
                    Else
                        MytmpNumericUpDown.Text = e.Value
                    End If

                    e.Control = MytmpNumericUpDown

                End If

                ' Signed types use their full range, for example -32768 to 32767 for _int16 and
                ' -128 to 127 for _byte. Non-numeric values skip this branch.
                If (riga.tipo = TipoVal._byte Or riga.tipo = TipoVal._int16 Or riga.tipo = TipoVal._int32) And IsNumeric(e.Value) Then

                    MytmpNumericUpDown.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)

                    If riga.tipo = TipoVal._byte Then
                        varmin = -128
                        varmax = 127
                    End If

                    If riga.tipo = TipoVal._int16 Then
                        varmin = -32768
                        varmax = 32767
                    End If

                    If riga.tipo = TipoVal._int32 Then
                        varmin = -2147483648
                        varmax = 2147483647
                    End If

                    MytmpNumericUpDown.Minimum = varmin
                    MytmpNumericUpDown.Maximum = varmax
                    MytmpNumericUpDown.Text = e.Value
                    e.Control = MytmpNumericUpDown

                End If


                ' The three audio rows are edited together in a modal dialog, pre-filled from list
                ' positions 18 to 20. After the dialog closes, the clicked row's new value
                ' (ordgroup 19, 20 or 21) goes into e.NewValue, and all three texts are written
                ' back. Editing one audio row can therefore change the other two.
                If riga.tipo = TipoVal._multi_int16 Then


                    Mytmplabel.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)

                    Dim frmPidAudio As New frmInputPidAudioMultiBox

                    frmPidAudio.wPidAudio = olvListaField.Items(18).SubItems.Item(2).Text
                    frmPidAudio.wtypeAudio = olvListaField.Items(19).SubItems.Item(2).Text
                    frmPidAudio.wLangAudio = olvListaField.Items(20).SubItems.Item(2).Text

                    frmPidAudio.ShowDialog()

                    If e.RowObject.ordgroup = 19 Then
                        e.NewValue = frmPidAudio.wPidAudio
                        Mytmplabel.Text = frmPidAudio.wPidAudio
                    End If

                    If e.RowObject.ordgroup = 20 Then
                        e.NewValue = frmPidAudio.wtypeAudio
                        Mytmplabel.Text = frmPidAudio.wtypeAudio
                    End If

                    If e.RowObject.ordgroup = 21 Then
                        e.NewValue = frmPidAudio.wLangAudio
                        Mytmplabel.Text = frmPidAudio.wLangAudio
                    End If

                    olvListaField.Items(18).SubItems.Item(2).Text = frmPidAudio.wPidAudio
                    olvListaField.Items(19).SubItems.Item(2).Text = frmPidAudio.wtypeAudio
                    olvListaField.Items(20).SubItems.Item(2).Text = frmPidAudio.wLangAudio
                    frmPidAudio.Dispose()

                    ' A label only displays the result, because the editing already happened in
                    ' the dialog.
                    e.Control = Mytmplabel

                End If


                If riga.tipo = TipoVal._boolean Then

                    Mytmpcheckbox.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 10, e.CellBounds.Height)

                    ' e.Value is converted to Boolean through late binding, so it must be a
                    ' Boolean or a text that converts to one.
                    Mytmpcheckbox.Checked = e.Value

                    Mytmpcheckbox.Name = riga.ordgroup

                    ' The handler is attached after Checked is set, so the initial state does not
                    ' fire it.
                    AddHandler Mytmpcheckbox.CheckedChanged, AddressOf Mytmpcheckbox_CheckedChanged

                    e.Control = Mytmpcheckbox

                End If

        End Select

    End Sub
    ''' <summary>
    ''' Reacts only to the channel-type combo, whose name is 1. Each selection sets HD (21), TV
    ''' (28), radio (29), data (30) and service type (36). It updates both the list text, which
    ''' btSalva_Click reads, and the tb_buff entry, so the two agree.
    ''' </summary>
    Private Sub MytmpComboxBox_SelectedIndexChanged(sender As Object, e As EventArgs)


        'Il cambio del tipo di canale comporta un'scambio di canale e pid audio
        If sender.name = 1 Then

            ' Selection 1 sets radio, clears the other flags and sets service type 2.
            If sender.selectedindex = 1 Then

                olvListaField.Items(21).SubItems.Item(2).Text = False
                olvListaField.Items(28).SubItems.Item(2).Text = False
                olvListaField.Items(29).SubItems.Item(2).Text = True
                olvListaField.Items(30).SubItems.Item(2).Text = False


                olvListaField.Items(36).SubItems.Item(2).Text = 2

                tb_buff(21).Valore = False
                tb_buff(28).Valore = False
                tb_buff(29).Valore = True
                tb_buff(30).Valore = False

                tb_buff(36).Valore = 2


            End If


            ' Selection 0 sets TV and clears the rest. HD was cleared just above, so the
            ' conditional service type yields 1, not 25.
            If sender.selectedindex = 0 Then

                olvListaField.Items(21).SubItems.Item(2).Text = False
                olvListaField.Items(28).SubItems.Item(2).Text = True
                olvListaField.Items(29).SubItems.Item(2).Text = False
                olvListaField.Items(30).SubItems.Item(2).Text = False

                olvListaField.Items(36).SubItems.Item(2).Text = 1

                tb_buff(21).Valore = False
                tb_buff(28).Valore = True
                tb_buff(29).Valore = False
                tb_buff(30).Valore = False

                tb_buff(36).Valore = If(tb_buff(21).Valore = True, 25, 1)

            End If


            ' Selection 2 sets data, clears the other flags and sets service type 3.
            If sender.selectedindex = 2 Then

                olvListaField.Items(21).SubItems.Item(2).Text = False
                olvListaField.Items(28).SubItems.Item(2).Text = False
                olvListaField.Items(29).SubItems.Item(2).Text = False
                olvListaField.Items(30).SubItems.Item(2).Text = True

                olvListaField.Items(36).SubItems.Item(2).Text = 3

                tb_buff(21).Valore = False
                tb_buff(28).Valore = False
                tb_buff(29).Valore = False
                tb_buff(30).Valore = True

                tb_buff(36).Valore = 3

            End If


        End If

    End Sub
    ''' <summary>
    ''' Shared by every checkbox editor, but only the HD row (name 22) has an effect. Checking it
    ''' sets service type to 25 and unchecking sets 1, in both the list text and tb_buff(36).
    ''' </summary>
    Private Sub Mytmpcheckbox_CheckedChanged(sender As Object, e As EventArgs)


        If sender.name = 22 Then

            If sender.checked = True Then

                olvListaField.Items(36).SubItems.Item(2).Text = 25


                tb_buff(36).Valore = 25

            Else

                olvListaField.Items(36).SubItems.Item(2).Text = 1

                tb_buff(36).Valore = 1

            End If


        End If

    End Sub

    ''' <summary>
    ''' Looks up every visible text for the language in s_Lingua through CercaTraduzione. It must
    ''' run before Load, because Load copies these strings into the rows.
    ''' </summary>
    Public Sub ImpostaLingua()

        ' Indices 1 to 4 match the group numbers passed as the first Buff argument in Load.
        des_Gruppo(1) = CercaTraduzione("canale", s_Lingua)
        des_Gruppo(2) = CercaTraduzione("pid", s_Lingua)
        des_Gruppo(3) = CercaTraduzione("flag", s_Lingua)
        des_Gruppo(4) = CercaTraduzione("altri", s_Lingua)


        des_typeCanale = CercaTraduzione("des_typeCanale", s_Lingua)

        des_NameSpaces = CercaTraduzione("des_NameSpaces", s_Lingua)
        des_NomeCanale = CercaTraduzione("des_NomeCanale", s_Lingua)
        des_Provider = CercaTraduzione("des_Provider", s_Lingua)
        des_Genere = CercaTraduzione("des_Genere", s_Lingua)


        des_TID = CercaTraduzione("des_TID", s_Lingua)
        des_NID = CercaTraduzione("des_NID", s_Lingua)
        des_SID = CercaTraduzione("des_SID", s_Lingua)
        des_VPID = CercaTraduzione("des_VPID", s_Lingua)
        des_PCRPID = CercaTraduzione("des_PCRPID", s_Lingua)
        des_AC3PID = CercaTraduzione("des_AC3PID", s_Lingua)
        des_PMTPID = CercaTraduzione("des_PMTPID", s_Lingua)
        des_VType = CercaTraduzione("des_VType", s_Lingua)

        des_AudioChannel = CercaTraduzione("des_AudioChannel", s_Lingua)
        des_AC3Delay = CercaTraduzione("des_AC3Delay", s_Lingua)
        des_PCMDelay = CercaTraduzione("des_PCMDelay", s_Lingua)
        des_SubtitlePD = CercaTraduzione("des_SubtitlePD", s_Lingua)
        des_TeletextPID = CercaTraduzione("des_TeletextPID", s_Lingua)

        des_Audio_pid = CercaTraduzione("des_Audio_pid", s_Lingua)
        des_Audio_type = CercaTraduzione("des_Audio_type", s_Lingua)
        des_Audio_Lang = CercaTraduzione("des_Audio_Lang", s_Lingua)

        des_SFlags = CercaTraduzione("des_SFlags", s_Lingua)
        des_ServiceNumber = CercaTraduzione("des_ServiceNumber", s_Lingua)
        des_Servicetype = CercaTraduzione("des_Servicetype", s_Lingua)

        des_bNoSDT = CercaTraduzione("des_bNoSDT", s_Lingua)
        des_bNoPMT = CercaTraduzione("des_bNoPMT", s_Lingua)

        des_HD = CercaTraduzione("des_HD", s_Lingua)
        des_criptato = CercaTraduzione("des_criptato", s_Lingua)
        des_dati = CercaTraduzione("des_dati", s_Lingua)
        des_blocked = CercaTraduzione("des_blocked", s_Lingua)
        des_lock = CercaTraduzione("des_lock", s_Lingua)
        des_newServ = CercaTraduzione("des_newServ", s_Lingua)
        des_radio = CercaTraduzione("des_radio", s_Lingua)
        des_skip = CercaTraduzione("des_skip", s_Lingua)
        des_tunerA = CercaTraduzione("des_tunerA", s_Lingua)
        des_tunerB = CercaTraduzione("des_tunerB", s_Lingua)
        des_TV = CercaTraduzione("des_TV", s_Lingua)
        ' The lookup keys for the URL texts are lowercase, unlike the field names.
        des_URL = CercaTraduzione("des_url", s_Lingua)

        tip_typeCanale = CercaTraduzione("tip_typeCanale", s_Lingua)
        tip_NameSpaces = CercaTraduzione("tip_NameSpaces", s_Lingua)
        tip_NomeCanale = CercaTraduzione("tip_NomeCanale", s_Lingua)
        tip_Provider = CercaTraduzione("tip_Provider", s_Lingua)
        tip_Genere = CercaTraduzione("tip_Genere", s_Lingua)

        tip_TID = CercaTraduzione("tip_TID", s_Lingua)
        tip_NID = CercaTraduzione("tip_NID", s_Lingua)
        tip_SID = CercaTraduzione("tip_SID", s_Lingua)
        tip_VPID = CercaTraduzione("tip_VPID", s_Lingua)
        tip_PCRPID = CercaTraduzione("tip_PCRPID", s_Lingua)
        tip_AC3PID = CercaTraduzione("tip_AC3PID", s_Lingua)
        tip_PMTPID = CercaTraduzione("tip_PMTPID", s_Lingua)
        tip_VType = CercaTraduzione("tip_VType", s_Lingua)

        tip_AudioChannel = CercaTraduzione("tip_AudioChannel", s_Lingua)
        tip_AC3Delay = CercaTraduzione("tip_AC3Delay", s_Lingua)
        tip_PCMDelay = CercaTraduzione("tip_PCMDelay", s_Lingua)
        tip_SubtitlePD = CercaTraduzione("tip_SubtitlePD", s_Lingua)
        tip_TeletextPID = CercaTraduzione("tip_TeletextPID", s_Lingua)

        tip_Audio_pid = CercaTraduzione("tip_Audio_pid", s_Lingua)
        tip_Audio_type = CercaTraduzione("tip_Audio_type", s_Lingua)
        tip_Audio_Lang = CercaTraduzione("tip_Audio_Lang", s_Lingua)

        tip_SFlags = CercaTraduzione("tip_SFlags", s_Lingua)
        tip_ServiceNumber = CercaTraduzione("tip_ServiceNumber", s_Lingua)
        tip_Servicetype = CercaTraduzione("tip_Servicetype", s_Lingua)

        tip_bNoSDT = CercaTraduzione("tip_bNoSDT", s_Lingua)
        tip_bNoPMT = CercaTraduzione("tip_bNoPMT", s_Lingua)

        tip_HD = CercaTraduzione("tip_HD", s_Lingua)
        tip_criptato = CercaTraduzione("tip_criptato", s_Lingua)
        tip_dati = CercaTraduzione("tip_dati", s_Lingua)
        tip_blocked = CercaTraduzione("tip_blocked", s_Lingua)
        tip_lock = CercaTraduzione("tip_lock", s_Lingua)
        tip_newServ = CercaTraduzione("tip_newServ", s_Lingua)
        tip_radio = CercaTraduzione("tip_radio", s_Lingua)
        tip_skip = CercaTraduzione("tip_skip", s_Lingua)
        tip_tunerA = CercaTraduzione("tip_tunerA", s_Lingua)
        tip_tunerB = CercaTraduzione("tip_tunerB", s_Lingua)
        tip_TV = CercaTraduzione("tip_TV", s_Lingua)
        tip_URL = CercaTraduzione("tip_url", s_Lingua)

        Me.Text = CercaTraduzione("modificacanale", s_Lingua)
        Me.btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)

    End Sub

    ''' <summary>
    ''' Copies the displayed text of each list item, by position, into every record of
    ''' tb_ListaCanaliGenerali that has the edited record's id, then clears the changed flag. Values
    ''' are assigned from strings, so each field depends on implicit conversion of that text.
    ''' </summary>
    Private Sub btSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalva.Click


        Dim de_lista = From tbapp1 In tb_ListaCanaliGenerali Where tbapp1.id = rigaCanale.id

        For Each rowapp In de_lista

            ' The channel-type text is a description, so it is turned back into its key; First
            ' throws if no description matches.
            rowapp.typeCanale = (wtb_TipoCanale.First(Function(f) f.Descrizione = olvListaField.Items.Item(0).SubItems.Item(2).Text)).key
            rowapp.NomeCanale = olvListaField.Items(1).SubItems.Item(2).Text
            rowapp.Provider = olvListaField.Items(2).SubItems.Item(2).Text
            rowapp.Genere = olvListaField.Items(3).SubItems.Item(2).Text

            rowapp.NameSpaces = olvListaField.Items(4).SubItems.Item(2).Text

            rowapp.TID = olvListaField.Items(5).SubItems.Item(2).Text
            rowapp.NID = olvListaField.Items(6).SubItems.Item(2).Text
            rowapp.SID = olvListaField.Items(7).SubItems.Item(2).Text
            rowapp.VPID = olvListaField.Items(8).SubItems.Item(2).Text
            rowapp.PCRPID = olvListaField.Items(9).SubItems.Item(2).Text
            rowapp.AC3PID = olvListaField.Items(10).SubItems.Item(2).Text
            rowapp.PMTPID = olvListaField.Items(11).SubItems.Item(2).Text
            rowapp.VType = olvListaField.Items(12).SubItems.Item(2).Text

            rowapp.AudioChannel = olvListaField.Items(13).SubItems.Item(2).Text
            rowapp.AC3Delay = olvListaField.Items(14).SubItems.Item(2).Text
            rowapp.PCMDelay = olvListaField.Items(15).SubItems.Item(2).Text
            rowapp.SubtitlePID = olvListaField.Items(16).SubItems.Item(2).Text
            rowapp.TeletextPID = olvListaField.Items(17).SubItems.Item(2).Text

            ' Counts audio streams as the number of ;-separated pieces minus one. "101;102;"
            ' splits into three pieces and gives 2, while "101;102" gives 1.
            rowapp.Audio_num = Split(olvListaField.Items(18).SubItems.Item(2).Text, ";").Length - 1
            rowapp.Audio_pid = olvListaField.Items(18).SubItems.Item(2).Text
            rowapp.Audio_type = olvListaField.Items(19).SubItems.Item(2).Text
            rowapp.Audio_Lang = olvListaField.Items(20).SubItems.Item(2).Text

            rowapp.HD = olvListaField.Items(21).SubItems.Item(2).Text
            rowapp.criptato = olvListaField.Items(22).SubItems.Item(2).Text
            rowapp.blocked = olvListaField.Items(23).SubItems.Item(2).Text
            rowapp.lock = olvListaField.Items(24).SubItems.Item(2).Text
            rowapp.skip = olvListaField.Items(25).SubItems.Item(2).Text
            rowapp.tunerA = olvListaField.Items(26).SubItems.Item(2).Text
            rowapp.tunerB = olvListaField.Items(27).SubItems.Item(2).Text
            rowapp.TV = olvListaField.Items(28).SubItems.Item(2).Text
            rowapp.radio = olvListaField.Items(29).SubItems.Item(2).Text
            rowapp.dati = olvListaField.Items(30).SubItems.Item(2).Text
            rowapp.newServ = olvListaField.Items(31).SubItems.Item(2).Text

            rowapp.bNoSDT = olvListaField.Items(32).SubItems.Item(2).Text
            rowapp.bNoPMT = olvListaField.Items(33).SubItems.Item(2).Text

            rowapp.SFlags = olvListaField.Items(34).SubItems.Item(2).Text
            rowapp.ServiceNumber = olvListaField.Items(35).SubItems.Item(2).Text
            rowapp.Servicetype = olvListaField.Items(36).SubItems.Item(2).Text

            rowapp.url = olvListaField.Items(37).SubItems.Item(2).Text

            ' The channel type overrides the TV, radio and data values read above. For types 0, 1
            ' and 2, exactly one of the three ends up True.
            If rowapp.typeCanale = 0 Then
                rowapp.TV = True
                rowapp.radio = False
                rowapp.dati = False
            End If


            If rowapp.typeCanale = 1 Then
                rowapp.TV = False
                rowapp.radio = True
                rowapp.dati = False
            End If

            If rowapp.typeCanale = 2 Then
                rowapp.TV = False
                rowapp.radio = False
                rowapp.dati = True
            End If


        Next

        ' Cleared even when no record matched the id.
        flag_modificato = False


    End Sub
End Class
