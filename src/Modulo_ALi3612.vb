Module Modulo_ALi3612

    Public tb_ALi3612_sat As New List(Of ALi3612_SAT_node)
    Public tb_ALi3612_Tp As New List(Of ALi3612_TP_node)
    Public tb_ALi3612_Ch As New List(Of ALi3612_PROG_node)
    Public tb_ALi3612_Grup As New List(Of ALi3612_GRUPPO_node)
    Public tb_ALi3612_Fav As New List(Of ALi3612_PREF_channel)

    ''' <summary>
    ''' Working tables. readALi and Generic_to_ALi3612 fill them; ALi3612_to_Generic and
    ''' WriteFileABS read them. readALi clears them before each read, so after a failed read they
    ''' hold only what was decoded before the failure.
    ''' </summary>
    Public w_tb_ALi3612_Sat As New List(Of ALi3612_SAT_node)
    Public w_tb_ALi3612_Tp As New List(Of ALi3612_TP_node)
    Public w_tb_ALi3612_Ch As New List(Of ALi3612_PROG_node)
    Public w_tb_ALi3612_Grup As New List(Of ALi3612_GRUPPO_node)
    Public w_tb_ALi3612_Fav As New List(Of ALi3612_PREF_channel)

    ''' <summary>
    ''' Record counters set by readALi, one increment per satellite, transponder and channel index
    ''' entry that decoded.
    ''' </summary>
    Public tot_sat As Integer = 0
    Public tot_tp As Integer = 0
    Public tot_ch As Integer = 0
    Public tot_fav As Integer = 0
    ''' <summary>
    ''' Address shift that WriteFileABS adds to every fixed image address: 0 for SettingType.ALi3612
    ''' and &amp;H800000 for SettingType.ALi3516, so the index block starts at &amp;H740000 or
    ''' &amp;HF40000.
    ''' </summary>
    Private deltaALI As Integer = 0

    ''' <summary>
    ''' Base for every 3-byte record offset stored in the index; leggiPosBloccoUSERDB sets it to 128
    ''' bytes past the header whose name contains userdb.
    ''' </summary>
    Public Blocco_START_userdb As Integer = &H740000
    Public Blocco_START_defaultdb As Integer = &H740000
    ''' <summary>
    ''' Position of the header that leggiPosBloccoUSERDB is currently walking. wOFFSET_pref and
    ''' wOFFSET_UD01 hold the group block and favourites block positions it finds, with -1 meaning
    ''' not found.
    ''' </summary>
    Public wOFFSET As Integer = 0
    Public wOFFSET_pref As Integer = -1
    Public wOFFSET_UD01 As Integer = -1
    Public wOFFSET_defaultdb As Integer = -1
    ''' <summary>
    ''' On the read side, the file position of the index's 16-bit entry count, left at 0 when not
    ''' found. WriteFileABS reuses it as the number of leading bytes copied from the backup image.
    ''' </summary>
    Public wOFFSET_userdb As UInt32 = 0
    ''' <summary>
    ''' Length of the backup image; WriteFileABS pads its output with &amp;HFF up to this length.
    ''' </summary>
    Public END_File As UInt32 = 0
    ''' <summary>
    ''' Number of the current 64 KiB block header: 1 for the index block, 2 for the first record
    ''' block, then raised by ControllaPassoHeader for each further block.
    ''' </summary>
    Public indice_h1 As Integer = 0
    Public maxBloccoSAT As Integer = 66
    Public maxBloccoTP As Integer = 26
    Public maxBloccoPROG As Integer = 200
    ''' <summary>
    ''' Length bytes of the last satellite, transponder and channel records read. pos_curr is the
    ''' reader position right after the last record or favourites block parsed.
    ''' </summary>
    Public nextpoint_tp As Integer = 0
    Public nextpoint_sat As Integer = 0
    Public nextpoint_ch As Integer = 0
    Public pos_curr As Integer = 0

    ''' <summary>
    ''' Marker whose last occurrence after the user database start is followed by the index entry
    ''' count. It holds the same four bytes as h2, which WriteFileABS writes just before the count.
    ''' </summary>
    Public wbuffsearchpos() As Byte = New Byte() {&HF, &HF0, &HF, &HF0}
    ''' <summary>
    ''' Marker whose last occurrence gives wOFFSET_pref, at a fixed distance before it that depends
    ''' on the receiver type.
    ''' </summary>
    Public wbuffsearchpref() As Byte = New Byte() {&H21, &H43, &H65, &H87, &HFF, &HFF, &HFF, &HFF}

    ''' <summary>
    ''' 16-byte header written at the start of each 64 KiB block. The writers set byte 0 to &amp;HFC
    ''' for the index block or &amp;HF0 for record blocks, and byte 3 to indice_h1. The array is
    ''' changed in place, so its contents depend on the last write.
    ''' </summary>
    Public h1() As Byte = New Byte() {&HFC, &HC0, &HFF, &H1, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &HA5, &HFF, &HFF, &HFF, &HFF}
    Public h2() As Byte = New Byte() {&HF, &HF0, &HF, &HF0}

    ''' <summary>
    ''' Terminator that WriteFileABS writes after the last index entry.
    ''' </summary>
    Public TappoHeader() As Byte = {&H78, &H56, &H34, &H12}  '120  86  52  18
    Public TappoPrefer() As Byte = {&H1, &H44, &H43, &H53, &HAE, &H29, &H1, &H97, &H21, &H43, &H65, &H87}
    Public UD01byte_A() As Byte = {&H5D, &H0, &H0, &H1, &H0, &H80, &H96, &H0, &H0, &H0, &H0, &H0}
    Public UD01byte_B() As Byte = {&H5D, &H0, &H0, &H0, &H1, &H80, &H96, &H0, &H0, &H0, &H0, &H0}

    ''' <summary>
    ''' Tag that opens the compressed favourites block; leggiPosBloccoUSERDB uses its last
    ''' occurrence and WriteFileABS writes it at deltaALI + &amp;H7D0000.
    ''' </summary>
    Public UD01_header() As Byte = New Byte() {&H55, &H44, &H30, &H31}

    Public binaryreaderORIG As System.IO.BinaryReader

    ''' <summary>
    ''' Record area filled by ScriviSAT, ScriviTP, ScriviPROG and ControllaPassoHeader. Positions in
    ''' it are the offsets the index stores. WriteFileABS replaces it on each call and copies it
    ''' after the first record block header.
    ''' </summary>
    Public v_header_A As New System.IO.MemoryStream

    Public nomefile As String

    ''' <summary>
    ''' Decodes the image at wFileName into the w_tb_ALi3612_* tables. It shows a message and
    ''' returns False if the user database cannot be located, the version does not match tipoAli, or
    ''' any record fails to decode. Every return path closes the reader.
    ''' </summary>
    Public Function readALi(ByVal wFileName As String, ByVal tipoAli As Integer) As Boolean

        Dim bufferMemory As System.IO.BinaryReader
        Dim passo, READ_SAT, READ_TP As Integer
        Dim inizio As Long

        inizio = 0
        Dim indice_nodo As Integer = 0
        READ_SAT = 0
        READ_TP = 0
        passo = 0

        w_tb_ALi3612_Sat.Clear()
        w_tb_ALi3612_Tp.Clear()
        w_tb_ALi3612_Ch.Clear()

        w_tb_ALi3612_Fav.Clear()
        w_tb_ALi3612_Grup.Clear()

        '** APERTURA DEL FILE DEL RICEVITORE **
        bufferMemory = New System.IO.BinaryReader(System.IO.File.Open(wFileName, System.IO.FileMode.Open))

        tot_ch = 0
        tot_sat = 0
        tot_tp = 0
        tot_fav = 0

        ' leggiPosBloccoUSERDB also checks the image's version string against tipoAli, so an image
        ' of the other receiver type fails here with msg028.
        If leggiPosBloccoUSERDB(bufferMemory, tipoAli) = False Then
            Dim messaggio As New frmMessageBox("Display", 5, Replace(msg028, "XXX", wtb_TipoSistema(tipoAli).Descrizione))
            messaggio.ShowDialog()
            messaggio = Nothing
            bufferMemory.BaseStream.Flush()
            bufferMemory.Close()
            bufferMemory.Dispose()
            Return False
        End If

        inizio = wOFFSET_userdb

        ' A count position below 1 means the index marker was not found, because
        ' leggiPosBloccoUSERDB resets wOFFSET_userdb to 0.
        If inizio < 1 Then
            Dim messaggio As New frmMessageBox("Display", 4, msg046)
            messaggio.ShowDialog()
            messaggio.Dispose()
            bufferMemory.Close()
            Return False
        End If

        Try
            '***** INIZIO LETTURA SATELLITI
            bufferMemory.BaseStream.Position = inizio

            Dim buffpointer As Long

            ' The index opens with a little-endian 16-bit entry count. Each entry is a 4-byte node
            ' key plus a 3-byte record offset, 7 bytes in all. A count of zero or less reads no
            ' entries.
            buffpointer = bufferMemory.ReadInt16

            For i_loop As Integer = 1 To buffpointer

                Dim valNode As UInt32
                valNode = bufferMemory.ReadUInt32
                ' The key holds the programme index in bits 0-9, the transponder id in bits 10-19
                ' and the satellite id in bits 20-31. For example, &H500807 gives satellite 5,
                ' transponder 2 and programme 7.
                indice_nodo = valNode And 1023
                READ_TP = (valNode And 1047552) >> 10
                READ_SAT = (valNode And &HFFF00000) >> 20
                Dim buff3() As Byte = bufferMemory.ReadBytes(3)
                ' The offset is little-endian: bytes 10 00 01 give &H010010 = 65552, counted from
                ' Blocco_START_userdb.
                passo = buff3(2) : passo = passo * 256 + buff3(1) : passo = passo * 256 + buff3(0)

                ' An all-zero key marks an empty entry and is skipped without reading a record.
                If indice_nodo = 0 And READ_TP = 0 And READ_SAT = 0 Then
                    Continue For
                End If

                ' The three tests are exclusive. A zero programme and zero transponder mark a
                ' satellite record, a zero programme alone marks a transponder record, and any
                ' non-zero programme marks a channel record.
                If indice_nodo = 0 And READ_TP = 0 Then
                    ' buffer_SAT seeks to the record and afterwards puts the stream back, so the
                    ' loop reads the next index entry in sequence.
                    If buffer_SAT(bufferMemory, passo, Blocco_START_userdb) = False Then
                        Dim messaggio As New frmMessageBox("Display", 5, Replace(msg030, "XXX", wtb_TipoSistema(tipoAli).Descrizione))
                        messaggio.ShowDialog()
                        messaggio = Nothing
                        bufferMemory.BaseStream.Flush()
                        bufferMemory.Close()
                        bufferMemory.Dispose()
                        Return False
                    End If
                    tot_sat += 1
                End If

                If indice_nodo = 0 And READ_TP <> 0 Then
                    If buffer_TP(bufferMemory, passo, Blocco_START_userdb) = False Then
                        Dim messaggio As New frmMessageBox("Display", 5, Replace(msg030, "XXX", wtb_TipoSistema(tipoAli).Descrizione))
                        messaggio.ShowDialog()
                        messaggio = Nothing
                        bufferMemory.BaseStream.Flush()
                        bufferMemory.Close()
                        bufferMemory.Dispose()
                        Return False
                    End If
                    tot_tp += 1
                End If


                If indice_nodo <> 0 Then
                    If buffer_Ch(bufferMemory, passo, Blocco_START_userdb) = False Then
                        Dim messaggio As New frmMessageBox("Display", 5, Replace(msg030, "XXX", wtb_TipoSistema(tipoAli).Descrizione))
                        messaggio.ShowDialog()
                        messaggio = Nothing
                        bufferMemory.BaseStream.Flush()
                        bufferMemory.Close()
                        bufferMemory.Dispose()
                        Return False
                    End If
                    tot_ch += 1
                End If

            Next


            '** INIZIO LETTURA FAVORITES
            If wOFFSET_UD01 > 0 Then
                ' Skips the 4-byte UD01 tag and the bytes 4 and 0 that WriteFileABS writes after
                ' it. This lands on a big-endian chunk length that counts its own two bytes: 03 E8
                ' means 1000, of which 998 bytes are data.
                bufferMemory.BaseStream.Position = wOFFSET_UD01 + 6
                Dim chunk As Integer = bufferMemory.ReadByte() * 256 + bufferMemory.ReadByte()
                Dim lettoreUD01 As System.IO.BinaryReader
                ' Chunks are read until a length of 0 or 65535, the latter being the &HFF &HFF
                ' that WriteFileABS writes after the data. The reader built in the last pass is
                ' the one decoded.
                Do
                    lettoreUD01 = New System.IO.BinaryReader(New System.IO.MemoryStream(bufferMemory.ReadBytes(chunk - 2)))
                    chunk = bufferMemory.ReadByte() * 256 + bufferMemory.ReadByte()
                Loop Until chunk = 65535 Or chunk = 0
                ' A favourites block that cannot be read ends in the Catch below, as a bad record does.
                If buffer_UD01(lettoreUD01, 0) = False Then Throw New System.IO.InvalidDataException()
            End If

            '** INIZIO LETTURA Gruppi
            If wOFFSET_pref > 0 Then
                ' The group block is a receiver-specific lead-in, 32 names of 33 bytes each (1056
                ' bytes), then a tail. The lead-in and tail sizes differ between
                ' SettingType.ALi3612 and SettingType.ALi3516.
                bufferMemory.BaseStream.Position = wOFFSET_pref
                ' The body runs once, since both bounds are the same value.
                For z As Integer = wOFFSET_pref To wOFFSET_pref
                    If tipoAli = SettingType.ALi3612 Then
                        bufferMemory.ReadBytes(&H192)
                    End If
                    If tipoAli = SettingType.ALi3516 Then
                        bufferMemory.ReadBytes(&H2E6)
                    End If


                    For i_loop As Integer = 1 To 32
                        Dim nodePref As New ALi3612_GRUPPO_node
                        nodePref.gruppo_id = i_loop
                        ' Names are decoded as UTF-8 with NUL padding removed; group ids run from
                        ' 1 to 32 in block order.
                        nodePref.Descr_gruppo = Replace(System.Text.Encoding.UTF8.GetString(bufferMemory.ReadBytes(33)), vbNullChar, "")
                        w_tb_ALi3612_Grup.Add(nodePref)
                    Next
                    If tipoAli = SettingType.ALi3612 Then
                        bufferMemory.ReadBytes(&H68E)
                    End If
                    If tipoAli = SettingType.ALi3516 Then
                        bufferMemory.ReadBytes(&H68A)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Every exception in the decoding ends here with msg030 and a closed reader, including
            ' the one raised for an unreadable favourites block.
            Dim messaggio As New frmMessageBox("Display", 5, Replace(msg030, "XXX", wtb_TipoSistema(tipoAli).Descrizione))
            messaggio.ShowDialog()
            messaggio = Nothing
            bufferMemory.BaseStream.Flush()
            bufferMemory.Close()
            bufferMemory.Dispose()
            Return False
        End Try


        '** FINE LETTURA DATABASES

        bufferMemory.BaseStream.Flush()
        bufferMemory.Close()
        bufferMemory.Dispose()
        Return True

    End Function

    ''' <summary>
    ''' Builds a complete image in memory from the w_tb_ALi3612_* tables and the backup at
    ''' pathFileBackup, then writes it to a new time-stamped file. With deltaALI added to each
    ''' address, the layout is: backup bytes up to &amp;H740000, the index block to &amp;H74FFFF,
    ''' record blocks to &amp;H7D0000, the favourites block to &amp;H7F0000, then the group block
    ''' from a template file. The result is padded with &amp;HFF to the backup's length.
    ''' </summary>
    Public Function WriteFileABS(ByVal wPath As String, ByVal pathFileBackup As String, ByVal tipoAli As Integer) As Boolean

        Dim wmemory As New System.IO.MemoryStream
        ' A fresh v_header_A means no records from an earlier call carry over; every Scrivi* call
        ' below appends to it.
        v_header_A = New System.IO.MemoryStream
        Dim bufferMemory As System.IO.BinaryReader
        Dim filetext As System.IO.FileStream
        Dim e2_pref As Byte()

        ' One index entry per satellite, transponder and channel node. The count is a UInt16, so
        ' the total must stay within 65535.
        Dim valuePointer As System.UInt16 = (w_tb_ALi3612_Sat.Count) + (w_tb_ALi3612_Tp.Count) + (w_tb_ALi3612_Ch.Count)
        '*************** LETTURA PARAMETRI SETTING ******************
        If tipoAli = SettingType.ALi3516 Then
            deltaALI = &H800000
        End If
        If tipoAli = SettingType.ALi3612 Then
            deltaALI = &H0
        End If
        '*************** FINE LETTURA PARAMETRI SETTING ******************

        bufferMemory = New System.IO.BinaryReader(System.IO.File.Open(pathFileBackup, System.IO.FileMode.Open))

        END_File = bufferMemory.BaseStream.Length
        wOFFSET_userdb = &H740000 + deltaALI

        ' The backup is copied unchanged up to the index block. ReadBytes returns fewer bytes if
        ' the backup is shorter.
        Dim dato = bufferMemory.ReadBytes(wOFFSET_userdb)
        wmemory.Write(dato, 0, dato.Length)

        ' The index block header has byte 0 set to &HFC and block number 1.
        indice_h1 = 1 : h1(0) = &HFC : h1(3) = indice_h1
        wmemory.Write(h1, 0, h1.Length)
        wmemory.Write(h2, 0, 4)
        ' h1 (16 bytes), h2 (4 bytes) and the 2-byte count put the first index entry 22 bytes into
        ' the block.
        wmemory.Write(System.BitConverter.GetBytes(valuePointer), 0, 2)

        ' Position in v_header_A where the next record starts; the index entry stores this value
        ' plus &H10010.
        Dim count_primo_passo As Integer = 0
        indice_h1 = 2
        For Each R In w_tb_ALi3612_Sat
            Dim num_node As UInt32 = 0
            ' The satellite key leaves the transponder and programme fields at zero, which is how
            ' readALi recognises a satellite entry.
            num_node = num_node + 0
            num_node = num_node + (R.sat_id << 20)

            wmemory.Write(System.BitConverter.GetBytes(num_node), 0, 4)
            ' The offset is counted from the index block start. The &H10000-byte index block plus
            ' the 16-byte h1 that opens the record block put position 0 of v_header_A at &H10010.
            ' A record at position 300 is therefore stored as 65852, in 3 little-endian bytes.
            wmemory.Write(System.BitConverter.GetBytes(count_primo_passo + &H10010), 0, 3)

            ' ScriviSAT appends the record and returns the new end of v_header_A, which becomes
            ' the next entry's offset.
            count_primo_passo = ScriviSAT(count_primo_passo, R)

        Next

        For Each R In w_tb_ALi3612_Tp

            Dim num_node As UInt32 = 0
            ' A transponder key carries the transponder and satellite ids with a zero programme
            ' field.
            num_node = num_node + (R.tp_id << 10)
            num_node = num_node + (R.sat_id << 20)

            wmemory.Write(System.BitConverter.GetBytes(num_node), 0, 4)
            wmemory.Write(System.BitConverter.GetBytes(count_primo_passo + &H10010), 0, 3)

            count_primo_passo = ScriviTP(count_primo_passo, R)


        Next

        For Each R In w_tb_ALi3612_Ch

            Dim num_node As UInt32 = 0
            num_node = R.prog_id
            num_node = num_node + (R.tp_id << 10)
            num_node = num_node + (R.sat_id << 20)
            wmemory.Write(System.BitConverter.GetBytes(num_node), 0, 4)

            ' Only channel records are checked against the block boundary. When one could cross
            ' it, ControllaPassoHeader fills the block, opens a new one and returns the moved
            ' position, which is the position stored in this entry.
            count_primo_passo = ControllaPassoHeader(count_primo_passo)

            wmemory.Write(System.BitConverter.GetBytes(count_primo_passo + &H10010), 0, 3)
            count_primo_passo = ScriviPROG(count_primo_passo, R)

        Next

        ' The terminator is followed by &HFF up to the end of the index block. The bound is
        ' inclusive, so the last byte written is at deltaALI + &H74FFFF.
        wmemory.Write(TappoHeader, 0, TappoHeader.Length)

        Dim i As Long
        For i = wmemory.Position To deltaALI + &H74FFFF
            wmemory.WriteByte(&HFF)
        Next


        ' The first record block opens with h1 set to &HF0 and block number 2. The records in
        ' v_header_A follow, including any block headers ControllaPassoHeader inserted between
        ' them.
        indice_h1 = 2 : h1(3) = indice_h1
        h1(0) = &HF0
        wmemory.Write(h1, 0, h1.Length)
        v_header_A.WriteTo(wmemory)

        Dim k As Long
        ' Filler up to the fixed start of the favourites block.
        For k = wmemory.Position To deltaALI + &H7D0000 - 1
            wmemory.WriteByte(&HFF)
        Next

        ' Favourites block: the UD01 tag, bytes 4 and 0, a big-endian length, the compressed data
        ' from ScriviPREF, then &HFF &HFF as the end mark that readALi stops on.
        wmemory.Write(UD01_header, 0, UD01_header.Length)
        wmemory.WriteByte(&H4)
        wmemory.WriteByte(&H0)
        e2_pref = ScriviPREF()
        ' The length counts its own two bytes. For 998 bytes of compressed data, lung is 1000,
        ' written as high byte 3 and low byte 232.
        Dim lung As Int16 = e2_pref.Length + 2
        Dim highByte As UInt16 = Int(lung / 256)
        Dim lowByte As UInt16 = lung - Int(lung / 256) * 256

        wmemory.WriteByte(highByte)
        wmemory.WriteByte(lowByte)
        wmemory.Write(e2_pref, 0, e2_pref.Length)
        Dim m As Long
        wmemory.WriteByte(&HFF)
        wmemory.WriteByte(&HFF)

        ' Filler up to the fixed start of the group block.
        For m = wmemory.Position To deltaALI + &H7F0000 - 1
            wmemory.WriteByte(&HFF)
        Next

        '*************** Scrittura tabelle di DEFAULT ******************
        '*****************************************************************


        If tipoAli = SettingType.ALi3612 Then

            ' The group block is rebuilt from pref_7f0000.abs in the application folder. Its first
            ' 3124 bytes are a &H186 lead-in, &H420 (32 × 33) name bytes and a &H68E tail, and
            ' only the names are replaced.
            Dim buffer_to_defaultRef As System.IO.BinaryReader = New System.IO.BinaryReader(System.IO.File.Open(Application.StartupPath & "/pref_7f0000.abs", System.IO.FileMode.Open))
            Dim buffer_to_copy As System.IO.BinaryReader = New System.IO.BinaryReader(New System.IO.MemoryStream(buffer_to_defaultRef.ReadBytes(3124)))
            buffer_to_defaultRef.BaseStream.Flush()
            buffer_to_defaultRef.Close()
            wmemory.Write(buffer_to_copy.ReadBytes(&H186), 0, &H186)

            For Each NODE_GROUP In w_tb_ALi3612_Grup
                ' Appending 33 NULs ensures at least 33 bytes for the Write. Each name is cut to
                ' its first 33 UTF-8 bytes or NUL-filled to that size. Generic_to_ALi3612 fills
                ' the list up to 32 groups, which exactly fills the name area.
                wmemory.Write(System.Text.Encoding.UTF8.GetBytes(NODE_GROUP.Descr_gruppo & StrDup(33, Chr(0))), 0, 33)
            Next

            ' The template's own names are read only to step past them to the tail.
            dato = buffer_to_copy.ReadBytes(&H420)
            dato = buffer_to_copy.ReadBytes(&H68E)
            wmemory.Write(dato, 0, dato.Length)

        End If

        If tipoAli = SettingType.ALi3516 Then

            ' The SettingType.ALi3516 template, pref_FF0000.abs, splits as &H2E6 + &H420 + &H68A =
            ' 3472 bytes.
            Dim buffer_to_defaultRef As System.IO.BinaryReader = New System.IO.BinaryReader(System.IO.File.Open(Application.StartupPath & "/pref_FF0000.abs", System.IO.FileMode.Open))
            Dim buffer_to_copy As System.IO.BinaryReader = New System.IO.BinaryReader(New System.IO.MemoryStream(buffer_to_defaultRef.ReadBytes(3472)))
            buffer_to_defaultRef.BaseStream.Flush()
            buffer_to_defaultRef.Close()
            wmemory.Write(buffer_to_copy.ReadBytes(&H2E6), 0, &H2E6)

            For Each NODE_GROUP In w_tb_ALi3612_Grup
                wmemory.Write(System.Text.Encoding.UTF8.GetBytes(NODE_GROUP.Descr_gruppo & StrDup(33, Chr(0))), 0, 33)
            Next

            dato = buffer_to_copy.ReadBytes(&H420)
            dato = buffer_to_copy.ReadBytes(&H68A)
            wmemory.Write(dato, 0, dato.Length)

        End If

        Dim p As Long
        ' Padding keeps the output the same size as the backup.
        For p = wmemory.Position To END_File - 1
            wmemory.WriteByte(&HFF)
        Next


        ' wPath is used as a prefix as given, followed by eSettings+_, the system description and
        ' the current time as yyyyMMddHHmmss.
        filetext = System.IO.File.OpenWrite(wPath & "eSettings+_" & wtb_TipoSistema(tipoAli).Descrizione & "_" & Format(Now(), "yyyyMMddHHmmss") & ".abs")
        ' GetBuffer returns the stream's internal array, which can be longer than the data, so
        ' only Position bytes are written.
        filetext.Write(wmemory.GetBuffer, 0, wmemory.Position)
        filetext.Flush()
        filetext.Close()
        bufferMemory.BaseStream.Flush()
        bufferMemory.Close()
        bufferMemory.Dispose()

        Return True


    End Function


    ''' <summary>
    ''' Converts the w_tb_ALi3612_* tables into w_tb_ListaSatelliti, w_tb_ListaCanaliGenerali and
    ''' w_tb_ListaPreferiti. Table lookups use First, which throws when no entry has the key, so
    ''' every stored LNB type, FEC, polarisation and bandwidth code must appear in its table.
    ''' </summary>
    Public Function ALi3612_to_Generic() As Boolean

        w_tb_ListaSatelliti.Clear()
        Dim indice As Integer
        ' A left join of satellites to their transponders gives one row per transponder, or one
        ' row with zero tuning values for a satellite that has none.
        Dim q1 = From tb1 In w_tb_ALi3612_Sat _
                 Group Join tb2 In w_tb_ALi3612_Tp On tb1.sat_id Equals tb2.sat_id Into tbList = Group _
                 Distinct _
                 From tb3 In tbList.DefaultIfEmpty() _
                 Select sat_name = tb1.sat_name, pos = tb1.sat_orbit, frq = If(tb3 Is Nothing, 0, tb3.frq), _
                 sr = If(tb3 Is Nothing, 0, tb3.sym), fec = If(tb3 Is Nothing, 0, tb3.FEC_inner), pol = If(tb3 Is Nothing, 0, tb3.pol), _
                 v12 = If(tb1 Is Nothing, 0, tb1.v12), k22 = If(tb1 Is Nothing, 0, tb1.k22), lnb_power = If(tb1 Is Nothing, 0, tb1.lnb_power), _
                 lnb_type = If(tb1 Is Nothing, 0, tb1.lnb_type), toneburst = If(tb1 Is Nothing, 0, tb1.toneburst), _
                 lnb_low = If(tb1 Is Nothing, 0, tb1.lnb_low), lnb_high = If(tb1 Is Nothing, 0, tb1.lnb_high), _
                 NID = If(tb3 Is Nothing, 0, tb3.network_id), TID = If(tb3 Is Nothing, 0, tb3.t_s_id), bandWidth = If(tb3 Is Nothing, 0, tb3.bandwidth)

        indice = 0
        ' Satellite rows are numbered from 0 in query order.
        For Each tb In q1
            Dim nodo As New ListaSatelliti
            With nodo
                .id = indice
                .SatName = tb.sat_name
                ' A bandwidth code above 4 sets flags to 2; any other code sets 0.
                .flags = If(tb.bandWidth > 4, 2, 0)

                ' Orbits above 1800 count westward: 3550 becomes -50. At orbit 0, the names DVB-C
                ' and DVB-T give the pseudo positions 7777 and 8888, which Generic_to_ALi3612
                ' treats as cable and terrestrial.
                .position = If(tb.pos > 1800, tb.pos - 3600, tb.pos)
                If .position = 0 Then
                    If tb.sat_name = "DVB-C" Then .position = 7777
                    If tb.sat_name = "DVB-T" Then .position = 8888
                End If

                .lnb_power = tb.lnb_power

                .lnb_type = (From f In wtb_ALi3612_LNB Where f.key = tb.lnb_type).First.Descrizione

                .v12 = If(tb.v12 = 0, False, True)
                .k22 = If(tb.k22 = 0, False, True)
                .toneburst = If(tb.toneburst = 0, False, True)
                .lnb_low = tb.lnb_low
                .lnb_high = tb.lnb_high
                .NID = tb.NID
                .TID = tb.TID

                ' Terrestrial frequencies are kept as stored, and the DVB-T parameters the record
                ' does not hold are filled from fixed table keys.
                If .position = 8888 Then

                    .frequency = tb.frq
                    .BandWidth = (From f In wtb_ALi3612_BandWidth Where f.key = tb.bandWidth).First.Descrizione
                    .CodeRateHP = (From f In wtb_CodeRateHP Where f.key = 5).First.Descrizione    ' CodeRateHP
                    .CodeRateLP = (From f In wtb_CodeRateLP Where f.key = 5).First.Descrizione    ' CodeRateLP
                    .TrasmissionMode = (From f In wtb_TrasmissionMode Where f.key = 2).First.Descrizione    ' TrasmissionMode
                    .GuardInterval = (From f In wtb_GuardInterval Where f.key = 4).First.Descrizione    ' GuardInterval
                    .HierarchyInformation = (From f In wtb_HierarchyInfo Where f.key = 4).First.Descrizione     ' HierarchyInformation
                    .MODD = 2
                    .TpFTAflag = (From f In wtb_TpFTAFlag Where f.key = 0).First.Descrizione     ' TpFTAflag
                    .symbol_rate = 0

                Else
                    ' Satellite frequency and symbol rate are stored in thousands and scaled back
                    ' here: 11766 becomes 11766000. A FEC code above 4 picks keys 2, 1, 1 and 3
                    ' for modulation, system, pilot and roll-off; any other code picks 0, 0, 0 and
                    ' -1.
                    .frequency = tb.frq * 1000
                    .symbol_rate = tb.sr * 1000
                    .polarization = (From f In wtb_ALi3612_pol Where f.key = tb.pol).First.Descrizione
                    .fec_inner = (From f In wtb_ALi3612_FEC Where f.key = tb.fec).First.Descrizione
                    .inversion = (From f In wtb_Inversion Where f.key = 2).First.Descrizione   ' inversion
                    .modulation = (From f In wtb_Modulazione Where f.key = If(tb.fec > 4, 2, 0)).First.Descrizione
                    .system = (From f In wtb_StandardTrasm Where f.key = If(tb.fec > 4, 1, 0)).First.Descrizione
                    .pilot = (From f In wtb_Pilot Where f.key = If(tb.fec > 4, 1, 0)).First.Descrizione
                    .rolloff = (From f In wtb_E2_RollOff Where f.key = If(tb.fec > 4, 3, -1)).First.Descrizione
                End If


            End With
            w_tb_ListaSatelliti.Add(nodo)
            indice += 1
        Next

        ' Maps each node key (satellite, transponder, programme) to the generic channel id, held
        ' in id_gruppo, so favourites can be tied to generic channels. It is cleared at the end.
        Dim wAppTb_Fav As New List(Of ALi3612_PREF_channel)
        w_tb_ListaCanaliGenerali.Clear()
        wAppTb_Fav.Clear()

        ' A left join of each channel to its satellite, and to the transponder with the same
        ' satellite and transponder ids.
        Dim q3 = From tb1 In w_tb_ALi3612_Ch _
                 Group Join tb2 In w_tb_ALi3612_Sat On tb1.sat_id Equals tb2.sat_id Into tbList1 = Group _
                 Distinct _
                 From tb3 In tbList1.DefaultIfEmpty() _
                 Group Join tb4 In w_tb_ALi3612_Tp On tb1.sat_id Equals tb4.sat_id And tb1.tp_id Equals tb4.tp_id Into tbList2 = Group _
                 Distinct _
                 From tb5 In tbList2.DefaultIfEmpty() _
                 Select ch_tb = tb1, sat_tb = tb3, tp_tb = tb5


        ' Generic channel ids start at 1 and follow query order.
        indice = 1

        For Each tb In q3.Distinct()

            Dim nodoC As New ListaCanali
            nodoC.id = indice
            ' Service type 2 gives 1; any other type gives 0.
            nodoC.typeCanale = (If(tb.ch_tb.service_type = 1, 0, If(tb.ch_tb.service_type = 2, 1, 0)))
            nodoC.NameSpaces = ""
            nodoC.NomeCanale = tb.ch_tb.service_name
            nodoC.Provider = tb.ch_tb.service_provider_name
            nodoC.NomeSatellite = tb.sat_tb.sat_name

            nodoC.TID = tb.tp_tb.t_s_id
            nodoC.NID = tb.tp_tb.network_id
            nodoC.SID = tb.ch_tb.prog_number


            ' The same orbit and pseudo-position rules as for the satellite list.
            nodoC.satPos = If(tb.sat_tb.sat_orbit > 1800, tb.sat_tb.sat_orbit - 3600, tb.sat_tb.sat_orbit)
            If tb.sat_tb.sat_orbit = 0 Then
                If tb.sat_tb.sat_name = "DVB-C" Then nodoC.satPos = 7777
                If tb.sat_tb.sat_name = "DVB-T" Then nodoC.satPos = 8888
            End If

            ' Terrestrial channels get TrasponderFlag -1 and symbol rate 0; satellite channels get
            ' 0 and scaled-up tuning values.
            If nodoC.satPos = 8888 Then
                nodoC.frequency = tb.tp_tb.frq

                nodoC.SymRate = tb.tp_tb.sym

                nodoC.BandWidth = (From f In wtb_ALi3612_BandWidth Where f.key = tb.tp_tb.bandwidth).First.Descrizione
                nodoC.CodeRateHP = (From f In wtb_CodeRateHP Where f.key = 5).First.Descrizione    ' CodeRateHP
                nodoC.CodeRateLP = (From f In wtb_CodeRateLP Where f.key = 5).First.Descrizione    ' CodeRateLP
                nodoC.TrasmissionMode = (From f In wtb_TrasmissionMode Where f.key = 2).First.Descrizione    ' TrasmissionMode
                nodoC.GuardInterval = (From f In wtb_GuardInterval Where f.key = 4).First.Descrizione    ' GuardInterval
                nodoC.HierarchyInformation = (From f In wtb_HierarchyInfo Where f.key = 4).First.Descrizione     ' HierarchyInformation
                nodoC.MODD = 2
                nodoC.TpFTAflag = (From f In wtb_TpFTAFlag Where f.key = 0).First.Descrizione     ' TpFTAflag
                nodoC.SymRate = 0
                nodoC.TrasponderFlag = -1

            Else
                nodoC.frequency = tb.tp_tb.frq * 1000

                nodoC.SymRate = tb.tp_tb.sym * 1000
                nodoC.Polarization = (From f In wtb_ALi3612_pol Where f.key = tb.tp_tb.pol).First.Descrizione
                nodoC.FEC = (From f In wtb_ALi3612_FEC Where f.key = tb.tp_tb.FEC_inner).First.Descrizione
                nodoC.Inversion = (From f In wtb_Inversion Where f.key = 2).First.Descrizione   ' inversion

                nodoC.Modulation = (From f In wtb_Modulazione Where f.key = If(tb.tp_tb.FEC_inner > 4, 2, 0)).First.Descrizione
                nodoC.StandardTrasm = (From f In wtb_StandardTrasm Where f.key = If(tb.tp_tb.FEC_inner > 4, 1, 0)).First.Descrizione
                nodoC.pilot = (From f In wtb_Pilot Where f.key = If(tb.tp_tb.FEC_inner > 4, 1, 0)).First.Descrizione
                nodoC.RollOff = (From f In wtb_E2_RollOff Where f.key = If(tb.tp_tb.FEC_inner > 4, 3, -1)).First.Descrizione

                nodoC.TpFTAflag = ""
                nodoC.TrasponderFlag = 0

            End If

            nodoC.VPID = tb.ch_tb.video_pid
            nodoC.TeletextPID = tb.ch_tb.tp_id
            nodoC.PCRPID = tb.ch_tb.pcr_pid
            nodoC.PMTPID = tb.ch_tb.pmt_pid
            nodoC.AC3PID = -1
            nodoC.VType = ""
            nodoC.AudioChannel = tb.ch_tb.audio_channel
            nodoC.AC3Delay = -1
            nodoC.PCMDelay = -1
            nodoC.SubtitlePID = tb.ch_tb.subtitle_pid
            nodoC.TeletextPID = tb.ch_tb.teletext_pid
            nodoC.SFlags = -1

            ' The stored LCN becomes the generic service number.
            nodoC.ServiceNumber = tb.ch_tb.LCN
            nodoC.Servicetype = tb.ch_tb.service_type
            nodoC.Genere = -1
            nodoC.Audio_num = tb.ch_tb.audio_count
            nodoC.Audio_pid = tb.ch_tb.audio_pid
            ' Audio types and languages are ' ; '-separated code lists built by Carica_buff_PROG;
            ' CercaDescrizione turns each code into its table description.
            nodoC.Audio_type = CercaDescrizione(tb.ch_tb.audio_type, 0, wtb_ALi3612_TypeAudio)
            nodoC.Audio_Lang = CercaDescrizione(tb.ch_tb.audio_lang, 0, wtb_ALi3612_AudioLanguage)

            nodoC.HD = If(tb.ch_tb.hd_flag = 0, False, True)
            ' Only ca_mode 1 counts as encrypted.
            nodoC.criptato = If(tb.ch_tb.ca_mode = 1, True, False)
            nodoC.dati = False
            nodoC.blocked = False
            nodoC.lock = If(tb.ch_tb.lock_flag = 0, False, True)
            nodoC.newServ = False
            nodoC.radio = If(tb.ch_tb.service_type = 2, True, False)
            nodoC.skip = If(tb.ch_tb.skip_flag = 0, False, True)
            nodoC.tunerA = If(tb.ch_tb.tuner1_valid = 1, True, False)
            nodoC.tunerB = If(tb.ch_tb.tuner2_valid = 1, True, False)
            nodoC.TV = If(tb.ch_tb.service_type = 2, False, True)
            nodoC.bNoSDT = False
            nodoC.bNoPMT = False

            Dim nodoApp As New ALi3612_PREF_channel
            nodoApp.sat_id = tb.sat_tb.sat_id
            nodoApp.tp_id = tb.tp_tb.tp_id
            nodoApp.prog_id = tb.ch_tb.prog_id
            nodoApp.id_gruppo = indice

            wAppTb_Fav.Add(nodoApp)
            w_tb_ListaCanaliGenerali.Add(nodoC)
            indice += 1

        Next
        '************** GESTIONI PREFERITI **************
        w_tb_ListaPreferiti.Clear()
        Dim bouquetcheck As Integer = -1
        Dim indice_fav As Integer = 0
        ' For each favourite, tbList is the first wAppTb_Fav entry with the same node key, and
        ' tb_ch is the generic channel whose id that entry holds.
        Dim q9 = From tb1 In w_tb_ALi3612_Fav _
                 Group Join tb2 In wAppTb_Fav On tb1.sat_id Equals tb2.sat_id And tb1.tp_id Equals tb2.tp_id And tb1.prog_id Equals tb2.prog_id Into tbList = First() _
                 Group Join tb3 In w_tb_ListaCanaliGenerali On tbList.id_gruppo Equals tb3.id Into tbList2 = Group _
                 Distinct _
                 From tb4 In tbList2.DefaultIfEmpty() _
                 Select tb_pr = tb1, tb_app = tbList, tb_ch = tb4

        For Each tb In q9

            ' buffer_UD01 adds favourites group by group, so a change of group id starts a new
            ' bouquet. A header row with FavoriteType -1 and an empty CanaleName is emitted first.
            If tb.tb_pr.id_gruppo <> bouquetcheck Then
                Dim fav2 As New ListaPreferiti
                fav2.BouquetName = w_tb_ALi3612_Grup.Find(Function(f As ALi3612_GRUPPO_node) f.gruppo_id = tb.tb_pr.id_gruppo).Descr_gruppo
                fav2.FavoriteType = -1
                ' IDBouquet is zero-based while group ids start at 1, so group 3 becomes bouquet
                ' 2.
                fav2.IDBouquet = tb.tb_pr.id_gruppo - 1
                fav2.satPos = -1
                fav2.NomeSatellite = -1
                fav2.SID = -1
                fav2.idChannel = -1
                fav2.CanaleName = ""
                ' IDPreferiti numbers header and channel rows together in output order.
                fav2.IDPreferiti = indice_fav
                fav2.TypeBouquet = 0
                bouquetcheck = tb.tb_pr.id_gruppo
                w_tb_ListaPreferiti.Add(fav2)

                indice_fav += 1

            End If

            Dim fav1 As New ListaPreferiti

            fav1.BouquetName = w_tb_ALi3612_Grup.Find(Function(f As ALi3612_GRUPPO_node) f.gruppo_id = tb.tb_pr.id_gruppo).Descr_gruppo
            fav1.FavoriteType = 1
            fav1.IDBouquet = tb.tb_pr.id_gruppo - 1
            fav1.satPos = tb.tb_ch.satPos
            fav1.NomeSatellite = tb.tb_ch.NomeSatellite
            fav1.SID = tb.tb_ch.SID
            ' idChannel is the generic channel id, which Generic_to_ALi3612 uses to find the
            ' channel again.
            fav1.idChannel = tb.tb_app.id_gruppo
            fav1.CanaleName = tb.tb_pr.Descr_channel
            fav1.IDPreferiti = indice_fav
            fav1.TypeBouquet = 0
            w_tb_ListaPreferiti.Add(fav1)

            indice_fav += 1
        Next


        wAppTb_Fav.Clear()


        Return True

    End Function

    ''' <summary>
    ''' Rebuilds w_tb_ALi3612_Sat, _Tp, _Ch, _Grup and _Fav from the w_tb_ generic lists. Satellite
    ''' ids run 1, 2, … and skip 53 and 54, which belong to the DVB-T and DVB-C pseudo satellites.
    ''' Transponder ids restart at 1 per satellite, and programme indexes restart at 1 per
    ''' transponder.
    ''' </summary>
    Public Sub Generic_to_ALi3612()
        Dim tp_pre, indice_prog As Integer
        Dim campo As Object
        Dim indice_pre As Integer = -1
        Dim lnb_pre As String = ""
        Dim passo As Integer = 0
        Dim indice_sat As Integer = 0

        w_tb_ALi3612_Sat.Clear()
        w_tb_ALi3612_Tp.Clear()

        Dim nodePreSat As ALi3612_SAT_node
        ' DVB-T pseudo satellite: id &H35 (53), orbit 0, valid for the first tuner.
        ' ALi3612_to_Generic maps the name DVB-T at orbit 0 back to position 8888.
        nodePreSat = New ALi3612_SAT_node : nodePreSat.sat_orbit = 0 : nodePreSat.tuner1_valid = 1
        passo = 1 : nodePreSat.sat_id = &H35 : nodePreSat.selected_flag = 0
        nodePreSat.reserve_1 = 0 : nodePreSat.lnb_power = 0 : nodePreSat.lnb_type = 0
        nodePreSat.pol = 0 : nodePreSat.k22 = 0 : nodePreSat.v12 = 0
        nodePreSat.toneburst = 0 : nodePreSat.reserve_2 = 0 : nodePreSat.lnb_low = 5150
        nodePreSat.lnb_high = 5150 : nodePreSat.DiSEqC_type = 0 : nodePreSat.DiSEqC_port = 0
        nodePreSat.DiSEqC11_type = 0 : nodePreSat.DiSEqC11_port = 0 : nodePreSat.positioner_type = 0
        nodePreSat.position = 0 : nodePreSat.reserve_3 = 0 : nodePreSat.lnb_power_2 = 0
        nodePreSat.lnb_type_2 = 0 : nodePreSat.pol_2 = 0 : nodePreSat.k22_2 = 0
        nodePreSat.v12_2 = 0 : nodePreSat.toneburst_2 = 0 : nodePreSat.reserve_1_2 = 0
        nodePreSat.lnb_low_2 = 0 : nodePreSat.lnb_high_2 = 0 : nodePreSat.DiSEqC_type_2 = 0
        nodePreSat.DiSEqC_port_2 = 0 : nodePreSat.DiSEqC11_type_2 = 0 : nodePreSat.DiSEqC11_port_2 = 0
        nodePreSat.positioner_type_2 = 0 : nodePreSat.position_2 = 0 : nodePreSat.reserve_2_2 = 0
        Dim textSat As String = Left("DVB-T", 32)
        ' The length is in bytes of big-endian UTF-16, two per character, so DVB-T gives 10.
        nodePreSat.name_len = textSat.Length * 2
        nodePreSat.sat_name = textSat
        w_tb_ALi3612_Sat.Add(nodePreSat)
        '**-----------------------------------------
        Dim sel_posSat = From f In w_tb_ListaSatelliti Where f.position = 8888 Order By f.position Ascending, f.lnb_type

        For Each ser In sel_posSat
            With ser
                Dim nodePreTp As New ALi3612_TP_node
                nodePreTp.sat_id = 53
                nodePreTp.tp_id = passo
                ' Terrestrial frequency and symbol rate are stored without division, matching
                ' ALi3612_to_Generic's 8888 branch.
                nodePreTp.frq = .frequency
                nodePreTp.sym = .symbol_rate
                campo = (From f In wtb_ALi3612_pol Where f.Descrizione = .polarization).FirstOrDefault
                nodePreTp.pol = If(campo Is Nothing, 0, campo.key)
                ' With system DVB-S or an empty system, the first FEC table entry with that
                ' description is used; otherwise the last one is used. No match gives code 0.
                Dim indice_fec As Integer = If(.system = "DVB-S" Or .system = "", Array.FindIndex(wtb_ALi3612_FEC, Function(f) f.Descrizione = .fec_inner), Array.FindLastIndex(wtb_ALi3612_FEC, Function(f) f.Descrizione = .fec_inner))
                nodePreTp.FEC_inner = If(indice_fec = -1, 0, wtb_ALi3612_FEC(indice_fec).key)
                nodePreTp.universal_22k_option = 0 : nodePreTp.Big5_indicator = 0
                nodePreTp.inverse = 0 : nodePreTp.band_type = 0 : nodePreTp.ft_type = 0
                nodePreTp.tp_t2_s2 = 0 : nodePreTp.selected_flag = 0 : nodePreTp.reserved1 = 0
                nodePreTp.guard_interval = 0
                nodePreTp.FFT = 0
                nodePreTp.modulation = 0
                campo = (From f In wtb_ALi3612_BandWidth Where f.Descrizione.ToUpper = .BandWidth.ToUpper).FirstOrDefault
                nodePreTp.bandwidth = If(campo Is Nothing, 0, campo.key)
                nodePreTp.sdt_ver = 0 : nodePreTp.pat_ver = 0 : nodePreTp.nit_ver = 0
                nodePreTp.reserved3 = 0 : nodePreTp.preset_flag = 0 : nodePreTp.usage_status = 0
                nodePreTp.nit_pid = 0
                ' A missing TID or NID (-1) is stored as 0.
                nodePreTp.t_s_id = If(.TID = -1, 0, .TID)
                nodePreTp.network_id = If(.NID = -1, 0, .NID)
                w_tb_ALi3612_Tp.Add(nodePreTp)
                passo += 1
            End With
        Next


        '*** Ricompone Transponders ***
        indice_pre = -1
        ' Only real satellite positions are taken, sorted by position and then LNB type, so all
        ' transponders of one satellite arrive together.
        Dim sel_posAppLis = From f In w_tb_ListaSatelliti Where f.position <> 8888 And f.position <> 7777 Order By f.position Ascending, f.lnb_type

        For Each ser In sel_posAppLis
            With ser
                ' A new satellite node starts whenever the position or the LNB type differs from
                ' the previous row, so one position with two LNB types gives two satellites.
                If .position <> indice_pre Or .lnb_type <> lnb_pre Then
                    Dim node_Sat As New ALi3612_SAT_node
                    ' Western positions return to 3600 + position: -50 becomes 3550, the inverse
                    ' of ALi3612_to_Generic.
                    node_Sat.sat_orbit = If(.position < 0, 3600 + .position, .position)
                    node_Sat.tuner2_valid = 0
                    passo = 1

                    ' Ids 53 and 54 are jumped over, since they belong to the pseudo satellites.
                    If indice_sat = 52 Then
                        indice_sat = 55
                    Else
                        indice_sat += 1
                    End If
                    node_Sat.sat_id = indice_sat
                    node_Sat.selected_flag = 0 : node_Sat.reserve_1 = 0
                    node_Sat.lnb_power = .lnb_power
                    campo = (From f In wtb_ALi3612_LNB Where f.Descrizione = .lnb_type).FirstOrDefault
                    node_Sat.lnb_type = If(campo Is Nothing, 0, campo.key)
                    node_Sat.pol = 0
                    node_Sat.k22 = If(.k22, 1, 0)
                    node_Sat.v12 = If(.v12, 1, 0)
                    node_Sat.toneburst = If(.toneburst, 1, 0)
                    node_Sat.reserve_2 = 0
                    node_Sat.lnb_low = .lnb_low
                    node_Sat.lnb_high = .lnb_high
                    node_Sat.DiSEqC_type = 0 : node_Sat.DiSEqC_port = 0
                    node_Sat.DiSEqC11_type = 0 : node_Sat.DiSEqC11_port = 0
                    node_Sat.positioner_type = 0 : node_Sat.position = 0
                    node_Sat.reserve_3 = 0 : node_Sat.lnb_power_2 = 0
                    node_Sat.lnb_type_2 = 0 : node_Sat.pol_2 = 0 : node_Sat.k22_2 = 0
                    node_Sat.v12_2 = 0 : node_Sat.toneburst_2 = 0 : node_Sat.reserve_1_2 = 0
                    node_Sat.lnb_low_2 = 0 : node_Sat.lnb_high_2 = 0 : node_Sat.DiSEqC_type_2 = 0
                    node_Sat.DiSEqC_port_2 = 0 : node_Sat.DiSEqC11_type_2 = 0 : node_Sat.DiSEqC11_port_2 = 0
                    node_Sat.positioner_type_2 = 0 : node_Sat.position_2 = 0 : node_Sat.reserve_2_2 = 0

                    ' Names are cut to 32 characters, so name_len is at most 64 bytes.
                    Dim text As String = Left(.SatName, 32)
                    node_Sat.name_len = text.Length * 2
                    node_Sat.sat_name = text
                    w_tb_ALi3612_Sat.Add(node_Sat)

                End If

                Dim node_TP As New ALi3612_TP_node
                node_TP.sat_id = indice_sat
                node_TP.tp_id = passo
                ' Frequency and symbol rate are stored in thousands, truncated: 11766000 becomes
                ' 11766 and 27500000 becomes 27500.
                wCampoSingle = .frequency
                node_TP.frq = CDbl(Fix(wCampoSingle / 1000))
                wCampoSingle = .symbol_rate
                node_TP.sym = CDbl(Fix(wCampoSingle / 1000))
                campo = (From f In wtb_ALi3612_pol Where f.Descrizione = .polarization).FirstOrDefault
                node_TP.pol = If(campo Is Nothing, 0, campo.key)

                Dim indice_fec As Integer = If(.system = "DVB-S" Or .system = "", Array.FindIndex(wtb_ALi3612_FEC, Function(f) f.Descrizione = .fec_inner), Array.FindLastIndex(wtb_ALi3612_FEC, Function(f) f.Descrizione = .fec_inner))
                node_TP.FEC_inner = If(indice_fec = -1, 0, wtb_ALi3612_FEC(indice_fec).key)
                node_TP.universal_22k_option = 0 : node_TP.Big5_indicator = 0
                node_TP.inverse = 0 : node_TP.band_type = 0 : node_TP.ft_type = 0
                node_TP.tp_t2_s2 = 0 : node_TP.selected_flag = 0 : node_TP.reserved1 = 0
                node_TP.guard_interval = 0
                node_TP.FFT = 0
                node_TP.modulation = 0
                ' The bandwidth description must match exactly here, while the terrestrial branch
                ' compares in upper case.
                campo = (From f In wtb_ALi3612_BandWidth Where f.Descrizione = .BandWidth).FirstOrDefault
                node_TP.bandwidth = If(campo Is Nothing, 0, campo.key)
                node_TP.sdt_ver = 0 : node_TP.pat_ver = 0 : node_TP.nit_ver = 0
                node_TP.reserved3 = 0 : node_TP.preset_flag = 0 : node_TP.usage_status = 0
                node_TP.nit_pid = 0 : node_TP.t_s_id = If(.TID = -1, 0, .TID) : node_TP.network_id = If(.NID = -1, 0, .NID)
                w_tb_ALi3612_Tp.Add(node_TP)

                indice_pre = .position
                lnb_pre = .lnb_type
                passo += 1
            End With
        Next


        '***************** INIZIO scrittura channels DVB_C ***********************
        Dim nodePreSat2 As New ALi3612_SAT_node
        ' DVB-C pseudo satellite: id &H36 (54), orbit 0, with no transponders written for it.
        nodePreSat2.sat_orbit = 0 : nodePreSat2.tuner1_valid = 0
        passo = 1 : nodePreSat2.sat_id = &H36 : nodePreSat2.selected_flag = 0
        nodePreSat2.reserve_1 = 0 : nodePreSat2.lnb_power = 0 : nodePreSat2.lnb_type = 0
        nodePreSat2.pol = 0 : nodePreSat2.k22 = 0 : nodePreSat2.v12 = 0
        nodePreSat2.toneburst = 0 : nodePreSat2.reserve_2 = 0 : nodePreSat2.lnb_low = 5150
        nodePreSat2.lnb_high = 5150 : nodePreSat2.DiSEqC_type = 0 : nodePreSat2.DiSEqC_port = 0
        nodePreSat2.DiSEqC11_type = 0 : nodePreSat2.DiSEqC11_port = 0 : nodePreSat2.positioner_type = 0
        nodePreSat2.position = 0 : nodePreSat2.reserve_3 = 0 : nodePreSat2.lnb_power_2 = 0
        nodePreSat2.lnb_type_2 = 0 : nodePreSat2.pol_2 = 0 : nodePreSat2.k22_2 = 0
        nodePreSat2.v12_2 = 0 : nodePreSat2.toneburst_2 = 0 : nodePreSat2.reserve_1_2 = 0
        nodePreSat2.lnb_low_2 = 0 : nodePreSat2.lnb_high_2 = 0 : nodePreSat2.DiSEqC_type_2 = 0
        nodePreSat2.DiSEqC_port_2 = 0 : nodePreSat2.DiSEqC11_type_2 = 0 : nodePreSat2.DiSEqC11_port_2 = 0
        nodePreSat2.positioner_type_2 = 0 : nodePreSat2.position_2 = 0 : nodePreSat2.reserve_2_2 = 0
        Dim textSat2 As String = Left("DVB-C", 32)
        nodePreSat2.name_len = textSat2.Length * 2
        nodePreSat2.sat_name = textSat2

        w_tb_ALi3612_Sat.Add(nodePreSat2)
        ' wAppTb_Fav maps each generic channel id, held in id_gruppo, to the node key given to
        ' that channel.
        w_tb_ALi3612_Ch.Clear()
        Dim wAppTb_Fav As New List(Of ALi3612_PREF_channel)

        ' Each generic channel is joined to the transponder with the same frequency, network id,
        ' transport stream id, polarisation key and symbol rate. Satellite frequency and symbol
        ' rate pass through TroncaSingle before the comparison; terrestrial ones are compared as
        ' they are. A channel that matches several transponders gives one row per match.
        Dim pl1 = From tb1 In w_tb_ListaCanaliGenerali _
                  Order By tb1.satPos, tb1.frequency, tb1.SymRate, tb1.Polarization, tb1.FEC _
                  Group Join tb2 In w_tb_ALi3612_Tp On If(tb1.satPos = 8888, tb1.frequency, TroncaSingle(tb1.frequency)) Equals tb2.frq _
                  And tb1.NID Equals tb2.network_id _
                  And tb1.TID Equals tb2.t_s_id _
                  And CDbl(If((From f In wtb_pol Where f.Descrizione = tb1.Polarization Select f.key).FirstOrDefault, "0")) Equals tb2.pol _
                  And If(tb1.satPos = 8888, tb1.SymRate, TroncaSingle(tb1.SymRate)) Equals tb2.sym Into tbList1 = Group _
                  Distinct _
                  From tb3 In tbList1.DefaultIfEmpty() _
                  Select ch_tb = tb1, tp_tb = tb3

        tp_pre = -1
        indice_prog = 0
        For Each tb In pl1.Distinct()
            ' A channel with no written transponder (a cable channel, or one whose transponder
            ' Adeguamento_ALi3612 trimmed) has no node key, so it is left out.
            If tb.tp_tb Is Nothing Then Continue For
            Dim node_ch As New ALi3612_PROG_node

            ' indice_prog restarts at 1 whenever the transponder id differs from the previous
            ' channel's.
            If tb.tp_tb.tp_id <> tp_pre Then
                indice_prog = 1
            End If

            node_ch.sat_id = tb.tp_tb.sat_id
            node_ch.tp_id = tb.tp_tb.tp_id
            node_ch.prog_id = indice_prog
            node_ch.level = 0
            node_ch.preset_flag = 0
            node_ch.av_flag = If(tb.ch_tb.Servicetype = 2, 0, 1)
            node_ch.ca_mode = If(tb.ch_tb.criptato = True, 1, 0)

            node_ch.video_pid = If(tb.ch_tb.VPID = -1, 0, tb.ch_tb.VPID)
            node_ch.pcr_pid = If(tb.ch_tb.PCRPID = -1, 0, tb.ch_tb.PCRPID)
            node_ch.prog_number = tb.ch_tb.SID
            node_ch.pmt_pid = If(tb.ch_tb.PMTPID = -1, 0, tb.ch_tb.PMTPID)
            node_ch.tuner1_valid = If(tb.ch_tb.tunerA = True, 1, 0)
            node_ch.tuner2_valid = If(tb.ch_tb.tunerB = True, 1, 0)
            node_ch.h264_flag = 0

            'Estrapolazione n preferito
            Dim maschera As UInt32 = 0, bit As UInt32 = 1
            Dim chnumpos = From e1 In w_tb_ListaPreferiti _
                           Where e1.idChannel = tb.ch_tb.id Select e1.IDBouquet + 1
            For Each n In chnumpos
                maschera += bit << n - 1
            Next

            node_ch.fav_grp = maschera
            node_ch.pmt_version = 0
            node_ch.service_type = tb.ch_tb.Servicetype
            node_ch.audio_channel = 2
            node_ch.audio_select = 0
            node_ch.user_modified_flag = 0
            node_ch.lock_flag = If(tb.ch_tb.lock = True, 1, 0)
            node_ch.skip_flag = If(tb.ch_tb.skip = True, 1, 0)
            node_ch.audio_volume = &HD
            node_ch.mpeg4_flag = 0
            node_ch.nvod_srch_flag = 0

            ' Terrestrial channels get signal type 2 and all others get 1.
            node_ch.signal_type = If(tb.ch_tb.satPos = 8888, 2, 1)
            node_ch.hd_flag = If(tb.ch_tb.HD = True, 1, 0)
            node_ch.mheg5_exist = 0
            ' LCN_true is 0 only for service number 0; a service number of -1 is stored as LCN 0.
            node_ch.LCN_true = If(tb.ch_tb.ServiceNumber = 0, 0, 1)
            node_ch.LCN = If(tb.ch_tb.ServiceNumber = -1, 0, tb.ch_tb.ServiceNumber)
            node_ch.fscan_flg = 0
            node_ch.reserved = 0
            node_ch.country = 0
            node_ch.provider_lock = 0
            node_ch.subtitle_pid = If(tb.ch_tb.SubtitlePID = -1, 0, tb.ch_tb.SubtitlePID)
            node_ch.teletext_pid = If(tb.ch_tb.TeletextPID = -1, 0, tb.ch_tb.TeletextPID)
            node_ch.cur_audio = 0
            node_ch.cas_count = 0
            node_ch.cas_sysid = ""
            node_ch.sconosciuto_count = 0
            node_ch.sconosciuto = ""
            node_ch.audio_count = tb.ch_tb.Audio_num
            node_ch.audio_pid = tb.ch_tb.Audio_pid

            ' CercaDescrizione with verso 1 turns descriptions back into codes, giving 0 for any
            ' it cannot find.
            node_ch.audio_lang = CercaDescrizione(tb.ch_tb.Audio_Lang, 1, wtb_ALi3612_AudioLanguage)
            node_ch.audio_type = CercaDescrizione(tb.ch_tb.Audio_type, 1, wtb_ALi3612_TypeAudio)

            ' The name is cut to 32 characters. ScriviPROG writes at most 32 bytes, that is 16
            ' characters.
            Dim textCH As String = Left(tb.ch_tb.NomeCanale, 32)
            node_ch.name_len = textCH.Length * 2
            node_ch.service_name = textCH

            Dim textPR As String = Left(tb.ch_tb.Provider, 32)
            node_ch.provider_name_len = textPR.Length * 2
            node_ch.service_provider_name = textPR

            w_tb_ALi3612_Ch.Add(node_ch)

            Dim nodoApp As New ALi3612_PREF_channel
            nodoApp.sat_id = tb.tp_tb.sat_id
            nodoApp.tp_id = tb.tp_tb.tp_id
            nodoApp.prog_id = indice_prog
            ' The generic channel id is kept so favourites can look up this channel's node key
            ' below.
            nodoApp.id_gruppo = tb.ch_tb.id

            wAppTb_Fav.Add(nodoApp)


            tp_pre = tb.tp_tb.tp_id
            indice_prog += 1

        Next

        w_tb_ALi3612_Grup.Clear()
        w_tb_ALi3612_Fav.Clear()


        ' Favourites and groups are created in w_tb_ListaPreferiti order.
        For Each fav1 In w_tb_ListaPreferiti


            ' Header rows become groups with id IDBouquet + 1, the inverse of ALi3612_to_Generic.
            If fav1.FavoriteType = -1 And fav1.CanaleName = "" Then

                Dim group As New ALi3612_GRUPPO_node
                group.gruppo_id = fav1.IDBouquet + 1
                group.Descr_gruppo = fav1.BouquetName
                w_tb_ALi3612_Grup.Add(group)

            Else
                Dim idCanale As Integer = fav1.idChannel
                ' Find returns Nothing if the favourite's channel was not written, and the
                ' favourite is then left out. Adeguamento_ALi3612 keeps favourite channels first.
                Dim tb3 = wAppTb_Fav.Find(Function(f As ALi3612_PREF_channel) f.id_gruppo = idCanale)
                If tb3 Is Nothing Then Continue For
                Dim preChannel As New ALi3612_PREF_channel
                preChannel.prog_id = tb3.prog_id
                preChannel.sat_id = tb3.sat_id
                preChannel.tp_id = tb3.tp_id
                preChannel.Descr_channel = fav1.CanaleName
                preChannel.id_gruppo = fav1.IDBouquet + 1
                w_tb_ALi3612_Fav.Add(preChannel)

            End If

        Next

        ' WriteFileABS writes one 33-byte name per group into a 1056-byte area, and ScriviPREF and
        ' readALi both work with 32 groups. The list is therefore filled to 32 with default names.
        For i = w_tb_ALi3612_Grup.Count + 1 To 32

            Dim group As New ALi3612_GRUPPO_node
            group.gruppo_id = i
            group.Descr_gruppo = "Fav Group " & i.ToString
            w_tb_ALi3612_Grup.Add(group)
        Next

    End Sub


    ''' <summary>
    ''' After the user confirms, copies tb_ListaPreferiti, tb_ListaCanaliGenerali and
    ''' tb_ListaSatelliti into their w_tb_ counterparts, trimmed to 32 bouquets of up to 300
    ''' channels, 6000 channels, 255 positions and 1500 transponders per position. Returns False
    ''' when the user declines.
    ''' </summary>
    Public Function Adeguamento_ALi3612() As Boolean

        ' The message text receives the description of the system with key 1 and the limits 32,
        ' 300 and 6000; each { becomes a line feed.
        Dim messaggio As New frmMessageBox("Input", 2, Replace(Replace(Replace(Replace(Replace(msg031, "XXX", wtb_TipoSistema.First(Function(f) f.key = 1).Descrizione), "YYY", (32).ToString()), "ZZZ", (300).ToString()), "WWW", (6000).ToString()), "{", vbLf))
        messaggio.ShowDialog()
        If messaggio.Risposta = False Then
            Return False
        End If
        Application.DoEvents()

        '****************************************************
        '******** processamento degli elementi PREFERReD ***************

        Dim cont_pre_1 As Integer = 0
        Dim cont_pre_2 As Integer = 0
        Dim quanti_fav As Integer = -1

        w_tb_ListaPreferiti.Clear()

        ' Rows at satPos 9999 are left out. Names are cleaned and cut to 32 characters.
        For Each tb In (From f In tb_ListaPreferiti Where f.satPos <> 9999)
            Dim Fav_Node As New ListaPreferiti
            Fav_Node.IDBouquet = tb.IDBouquet
            Fav_Node.IDPreferiti = tb.IDPreferiti
            Fav_Node.idChannel = tb.idChannel
            Fav_Node.satPos = tb.satPos
            Fav_Node.NomeSatellite = Left(CleanInput(tb.NomeSatellite), 32)
            Fav_Node.BouquetName = Left(CleanInput(tb.BouquetName), 32)
            Fav_Node.CanaleName = Left(CleanInput(tb.CanaleName), 32)
            Fav_Node.TypeBouquet = tb.TypeBouquet
            Fav_Node.SID = tb.SID
            Fav_Node.FavoriteType = tb.FavoriteType

            ' A header row opens a bouquet. Bouquets are renumbered 0, 1, … in input order, and
            ' the 33rd header ends the whole loop, dropping every later row.
            If tb.FavoriteType = -1 And tb.CanaleName = "" Then
                cont_pre_1 += 1
                cont_pre_2 = 0
                If cont_pre_1 > 32 Then Exit For
                quanti_fav += 1
                Fav_Node.IDBouquet = cont_pre_1 - 1
                Fav_Node.IDPreferiti = quanti_fav
                w_tb_ListaPreferiti.Add(Fav_Node)

            ElseIf tb.FavoriteType = 1 AndAlso cont_pre_2 < 300 Then
                cont_pre_2 += 1
                quanti_fav += 1
                Fav_Node.IDPreferiti = quanti_fav
                Fav_Node.IDBouquet = cont_pre_1 - 1
                w_tb_ListaPreferiti.Add(Fav_Node)

            End If
        Next

        '*****

        Dim filtro = From tbapp In tb_ListaCanaliGenerali Where Not tbapp.IPTV
        ' tbM holds the ids of non-IPTV channels that appear in a kept favourite, and tbM2 the
        ' rest. Intersect and Except also remove duplicate ids.
        Dim tbM = (From cust In filtro Select cust.id).Intersect(From emp In w_tb_ListaPreferiti Select emp.idChannel)
        Dim tbM2 = (From cust In filtro Select cust.id).Except(From emp In w_tb_ListaPreferiti Select emp.idChannel)
        Dim tot_canaliM = tbM.Count
        '*****************

        w_tb_ListaCanaliGenerali.Clear()

        ' Favourite channels are all kept and placed first, so Generic_to_ALi3612 can find each
        ' kept favourite's channel.
        For Each idCanale In tbM

            Dim tb = tb_ListaCanaliGenerali.Find(Function(f) f.id = idCanale)

            ' A missing provider or name becomes empty, so the length checks below do not fail.
            If tb.Provider Is Nothing Then tb.Provider = ""
            If tb.NomeCanale Is Nothing Then tb.NomeCanale = ""

            ' Names are cleaned only when they are longer than 32 characters.
            If tb.NomeCanale.Length > 32 Then
                tb.NomeCanale = Left(CleanInput(tb.NomeCanale), 32)
            End If

            If tb.Provider.Length > 32 Then tb.Provider = Left(CleanInput(tb.Provider), 32)
            If tb.NomeSatellite.Length > 32 Then tb.NomeSatellite = Left(CleanInput(tb.NomeSatellite), 32)

            w_tb_ListaCanaliGenerali.Add(tb)

        Next

        ' conta_canale starts at the favourite count, and the 6001st channel ends the loop. With
        ' 5990 favourites, 10 more channels are kept.
        Dim conta_canale As Integer = tot_canaliM

        For Each idCanale In tbM2

            conta_canale += 1
            Dim tb = tb_ListaCanaliGenerali.Find(Function(f) f.id = idCanale)
            If tb.Provider Is Nothing Then tb.Provider = ""
            If tb.NomeCanale Is Nothing Then tb.NomeCanale = ""

            If conta_canale > 6000 Then Exit For

            If tb.NomeCanale.Length > 32 Then
                tb.NomeCanale = Left(CleanInput(tb.NomeCanale), 32)
            End If

            If tb.Provider.Length > 32 Then tb.Provider = Left(CleanInput(tb.Provider), 32)
            If tb.NomeSatellite.Length > 32 Then tb.NomeSatellite = Left(CleanInput(tb.NomeSatellite), 32)
            w_tb_ListaCanaliGenerali.Add(tb)

        Next

        '******* processamento elementi TP ****************
        Dim cont_pre_3 As Integer = 0
        Dim cont_pre_4 As Integer = 0
        Dim pos_pre As Integer = -1

        w_tb_ListaSatelliti.Clear()
        ' Positions at 9999 are left out. Sorting by position first keeps each position's rows
        ' together for the counters below.
        For Each tb In (From tbapp In tb_ListaSatelliti Where tbapp.position <> 9999 Order By tbapp.position, tbapp.frequency, tbapp.polarization, tbapp.symbol_rate, tbapp.fec_inner)

            ' cont_pre_3 counts distinct positions, and the 256th ends the loop. cont_pre_4 counts
            ' rows at the current position, and rows past 1500 are skipped.
            If tb.position <> pos_pre Then

                cont_pre_3 += 1
                cont_pre_4 = 0
                pos_pre = tb.position
                If cont_pre_3 > 255 Then Exit For

            End If

            cont_pre_4 += 1
            If cont_pre_4 <= 1500 Then
                w_tb_ListaSatelliti.Add(tb)
            End If

        Next


        Return True
    End Function

    ''' <summary>
    ''' Reduces text to the printable range from space to }. The listed accented letters become the
    ''' base letter plus an apostrophe, and a few symbols become a space or an apostrophe. Every
    ''' other character outside the range is removed, and a space followed by whitespace collapses
    ''' to one space. "Tg  più" becomes "Tg piu'". A regex failure gives an empty string.
    ''' </summary>
    Public Function CleanInput(ByVal strIn As String) As String

        strIn = Replace(strIn, "ì", "i'")
        strIn = Replace(strIn, "é", "e'")
        strIn = Replace(strIn, "è", "e'")
        strIn = Replace(strIn, "ò", "o'")
        strIn = Replace(strIn, "à", "a'")
        strIn = Replace(strIn, "ù", "u'")
        strIn = Replace(strIn, "ç", "c")
        strIn = Replace(strIn, "°", "'")
        strIn = Replace(strIn, "§", " ")
        strIn = Replace(strIn, "^", " ")
        strIn = Replace(strIn, "£", " ")

        Dim risultato As String
        Try
            risultato = System.Text.RegularExpressions.Regex.Replace(System.Text.RegularExpressions.Regex.Replace(strIn, "[^ -}]", ""), " \s+", " ")
        Catch ex As Exception
            risultato = String.Empty
        End Try
        Return risultato

    End Function

    ''' <summary>
    ''' Reads the satellite record at posizione + offset into w_tb_ALi3612_Sat, then puts the stream
    ''' back so readALi's index loop is not disturbed. The length byte counts itself: a 5-character
    ''' name (name_len 10) gives 36, and 35 bytes go to Carica_buff_Sat.
    ''' </summary>
    Public Function buffer_SAT(ByRef buff As System.IO.BinaryReader, ByVal offset As Integer, ByVal posizione As Long) As Boolean

        Dim nodo As ALi3612_SAT_node
        Dim valNode As UInt32

        Dim posOrig As Long = buff.BaseStream.Position
        buff.BaseStream.Position = posizione + offset
        nodo = New ALi3612_SAT_node
        valNode = buff.ReadUInt32
        nodo.sat_id = valNode And 1023
        nodo.sat_id = (valNode And 1047552) >> 10
        ' Only the last assignment stays, so sat_id comes from bits 20-31 of the key.
        nodo.sat_id = (valNode And &HFFF00000) >> 20
        nextpoint_sat = buff.ReadByte
        If Carica_buff_Sat(nodo, buff.ReadBytes(nextpoint_sat - 1)) = False Then
            Return False
        End If
        w_tb_ALi3612_Sat.Add(nodo)
        pos_curr = buff.BaseStream.Position
        buff.BaseStream.Position = posOrig
        Return True

    End Function

    ''' <summary>
    ''' Same pattern for a transponder record. The length byte goes to nextpoint_tp, and a fixed 21
    ''' bytes are handed to Carica_buff_tp.
    ''' </summary>
    Public Function buffer_TP(ByRef buff As System.IO.BinaryReader, ByVal offset As Integer, ByVal posizione As Long) As Boolean

        Dim nodo As ALi3612_TP_node
        Dim valNode As UInt32

        Dim posOrig As Long = buff.BaseStream.Position
        buff.BaseStream.Position = posizione + offset
        nodo = New ALi3612_TP_node
        valNode = buff.ReadUInt32
        nodo.sat_id = valNode And 1023
        nodo.tp_id = (valNode And 1047552) >> 10
        nodo.sat_id = (valNode And &HFFF00000) >> 20
        nextpoint_tp = buff.ReadByte
        If Carica_buff_tp(nodo, buff.ReadBytes(21)) = False Then
            Return False
        End If
        w_tb_ALi3612_Tp.Add(nodo)
        pos_curr = buff.BaseStream.Position
        buff.BaseStream.Position = posOrig
        Return True

    End Function

    ''' <summary>
    ''' Same pattern for a channel record. The length byte counts itself, so nextpoint_ch - 1 bytes
    ''' hold the fields, as ScriviPROG computes them.
    ''' </summary>
    Public Function buffer_Ch(ByRef buff As System.IO.BinaryReader, ByVal offset As Integer, ByVal posizione As Long) As Boolean

        Dim nodo As ALi3612_PROG_node
        Dim valNode As UInt32

        Dim posOrig As Long = buff.BaseStream.Position
        buff.BaseStream.Position = posizione + offset
        nodo = New ALi3612_PROG_node
        valNode = buff.ReadUInt32
        nodo.prog_id = valNode And 1023
        nodo.tp_id = (valNode And 1047552) >> 10
        nodo.sat_id = (valNode And &HFFF00000) >> 20
        nextpoint_ch = buff.ReadByte
        If Carica_buff_PROG(nodo, buff.ReadBytes(nextpoint_ch - 1)) = False Then
            Return False
        End If
        w_tb_ALi3612_Ch.Add(nodo)
        pos_curr = buff.BaseStream.Position
        buff.BaseStream.Position = posOrig
        Return True

    End Function

    ''' <summary>
    ''' Decompresses the favourites data with the SevenZip library, using 7z.dll from the
    ''' application base directory. It then reads 32 groups, each a 4-byte count, that many node
    ''' keys and padding, 1204 bytes per group. Each key must match a channel already in
    ''' w_tb_ALi3612_Ch, so channels must be read first. An unmatched key clears all favourites and
    ''' returns False.
    ''' </summary>
    Public Function buffer_UD01(ByVal buff_pref As System.IO.BinaryReader, ByVal offset As Integer) As Boolean

        Dim esito As Boolean
        Dim posOrig As Long

        esito = False
        posOrig = buff_pref.BaseStream.Position

        Try
            SevenZip.SevenZipBase.SetLibraryPath(AppDomain.CurrentDomain.BaseDirectory & "\7z.dll")
            Dim dati() As Byte = SevenZip.SevenZipExtractor.ExtractBytes(buff_pref.ReadBytes(buff_pref.BaseStream.Length))
            Dim lettore As New System.IO.BinaryReader(New System.IO.MemoryStream(dati))

            For gruppo As Integer = 1 To 32
                Dim quanti As UInt32 = lettore.ReadUInt32
                ' A count above 300 cannot fit in a group and stops reading. The groups read so
                ' far are kept, and the result is still True.
                If quanti > 300 Then Exit For

                For i As Integer = 1 To quanti
                    Dim nodoPref As New ALi3612_PREF_channel
                    Dim valNode As UInt32 = lettore.ReadUInt32
                    nodoPref.prog_id = valNode And 1023
                    nodoPref.tp_id = (valNode And 1047552) >> 10
                    nodoPref.sat_id = (valNode And &HFFF00000) >> 20
                    nodoPref.id_gruppo = gruppo

                    ' A favourite matches a channel only when all three key parts are equal.
                    Dim indice As Integer = w_tb_ALi3612_Ch.FindIndex(Function(f As ALi3612_PROG_node) f.tp_id = nodoPref.tp_id And f.prog_id = nodoPref.prog_id And f.sat_id = nodoPref.sat_id)
                    If indice <> -1 Then
                        nodoPref.Descr_channel = w_tb_ALi3612_Ch(indice).service_name
                        w_tb_ALi3612_Fav.Add(nodoPref)
                    Else
                        w_tb_ALi3612_Fav.Clear()
                        esito = False
                        pos_curr = buff_pref.BaseStream.Position
                        buff_pref.BaseStream.Position = posOrig
                        Return esito
                    End If
                Next

                ' Skips the unused part of the group: with 10 keys, 1200 - 40 = 1160 bytes.
                lettore.BaseStream.Position += 1200 - quanti * 4
            Next
            esito = True
        Catch ex As Exception
            esito = False
            Return esito
        End Try

        pos_curr = buff_pref.BaseStream.Position
        buff_pref.BaseStream.Position = posOrig
        Return esito

    End Function

    ''' <summary>
    ''' Walks the chain of block headers from the start of the image to the one named userdb and
    ''' checks the first header's version against tipoALI. It then searches from there to the end of
    ''' the file for the favourites, index and group markers, setting Blocco_START_userdb and the
    ''' wOFFSET_* fields. It returns False when the chain breaks, the version does not match, or a
    ''' read throws.
    ''' </summary>
    Public Function leggiPosBloccoUSERDB(ByVal blocco As System.IO.BinaryReader, ByVal tipoALI As Integer) As Boolean

        Dim esito As Boolean
        Dim versione As String = ""

        wOFFSET = 0
        wOFFSET_userdb = 0
        wOFFSET_pref = -1
        wOFFSET_UD01 = -1

        Try
            Dim posizioni As List(Of Integer)
            Do
                Dim testata As New ALi3612_Header
                blocco.BaseStream.Position = 0 + wOFFSET
                ' Header fields are read big-endian through hex text: bytes 00 01 00 00 become
                ' "00010000" and then 65536.
                testata.ID = CLng("&H" & ArrayByte16String(blocco.ReadBytes(4)))
                testata.LENGTH = CLng("&H" & ArrayByte16String(blocco.ReadBytes(4)))
                testata.OFFSET = CLng("&H" & ArrayByte16String(blocco.ReadBytes(4)))
                testata.CRC = ArrayByte16String(blocco.ReadBytes(4))
                testata.Nome = System.Text.Encoding.UTF8.GetString(blocco.ReadBytes(16))
                ' Name and version are cut at their first NUL. A field with no NUL gives Mid a
                ' length of -1, which throws and ends in False.
                testata.Nome = Mid(testata.Nome, 1, InStr(testata.Nome, vbNullChar) - 1)
                testata.versione = System.Text.Encoding.UTF8.GetString(blocco.ReadBytes(16))
                testata.versione = Mid(testata.versione, 1, InStr(testata.versione, vbNullChar) - 1)

                ' The version string is taken only from the first header.
                If wOFFSET = 0 Then
                    versione = testata.versione
                End If

                If InStr(testata.Nome.ToLower, "userdb") > 0 Then
                    ' The user database starts 128 bytes after its header.
                    Blocco_START_userdb = wOFFSET + 128
                    Exit Do
                End If

                ' OFFSET is the distance from this header to the next one. Zero would revisit the
                ' same header forever, so zero or less ends the search with False.
                If testata.OFFSET <= 0 Then
                    Return False
                End If

                wOFFSET = wOFFSET + testata.OFFSET
            Loop

            If InStr(versione.ToUpper, "M3612") = 0 And tipoALI = SettingType.ALi3612 Then
                Return False
            End If
            If InStr(versione.ToUpper, "M3516") = 0 And tipoALI = SettingType.ALi3516 Then
                Return False
            End If

            blocco.BaseStream.Position = Blocco_START_userdb
            ' Positions found are relative to the bytes read from Blocco_START_userdb, hence the
            ' addition. In each search the last occurrence is used.
            posizioni = SearchBytePattern(UD01_header, blocco.ReadBytes(blocco.BaseStream.Length))
            If posizioni.Count > 0 Then
                wOFFSET_UD01 = posizioni(posizioni.Count - 1) + 0 + Blocco_START_userdb
            End If

            blocco.BaseStream.Position = Blocco_START_userdb
            posizioni = SearchBytePattern(wbuffsearchpos, blocco.ReadBytes(blocco.BaseStream.Length))
            If posizioni.Count > 0 Then
                ' The +4 steps over the marker to the entry count.
                wOFFSET_userdb = posizioni(posizioni.Count - 1) + 4 + Blocco_START_userdb
            End If

            blocco.BaseStream.Position = Blocco_START_userdb
            posizioni = SearchBytePattern(wbuffsearchpref, blocco.ReadBytes(blocco.BaseStream.Length))
            If posizioni.Count > 0 Then
                If tipoALI = SettingType.ALi3612 Then
                    wOFFSET_pref = posizioni(posizioni.Count - 1) - 3132 + Blocco_START_userdb
                End If
                If tipoALI = SettingType.ALi3516 Then
                    wOFFSET_pref = posizioni(posizioni.Count - 1) - 3468 + Blocco_START_userdb
                End If
            End If

            esito = True
        Catch ex As Exception
            esito = False
        End Try

        Return esito

    End Function

    ''' <summary>
    ''' Unpacks a satellite record in the layout ScriviSAT writes: little-endian words, bit fields
    ''' numbered from the lowest bit. Two LNB/DiSEqC sets follow each other, the second one with _2
    ''' names. The record ends with a name length byte and big-endian UTF-16 text. It returns False
    ''' when the bytes run out.
    ''' </summary>
    Public Function Carica_buff_Sat(ByRef buf2 As ALi3612_SAT_node, ByVal buffbyte() As Byte) As Boolean

        Dim esito As Boolean
        Try
            Dim valore16 As UInt16
            Dim valore8 As Byte
            Dim lettore As New System.IO.BinaryReader(New System.IO.MemoryStream(buffbyte))

            buf2.sat_orbit = lettore.ReadUInt16
            valore16 = lettore.ReadUInt16
            ' Bit 0 is selected, bit 1 the first tuner, bit 2 the second tuner, bits 3-15
            ' reserved.
            buf2.selected_flag = valore16 And 1
            buf2.tuner1_valid = (valore16 And 2) >> 1
            buf2.tuner2_valid = (valore16 And 4) >> 2
            buf2.reserve_1 = (valore16 And 65528) >> 3

            valore8 = lettore.ReadByte
            buf2.lnb_power = valore8 And 1
            ' LNB power is bit 0 and the LNB type is bits 1-7.
            buf2.lnb_type = (valore8 And 254) >> 1

            valore8 = lettore.ReadByte
            ' Polarisation is bits 0-1, 22 kHz bit 2, 12 V bit 3, tone burst bits 4-5, reserved
            ' bits 6-7.
            buf2.pol = valore8 And 3
            buf2.k22 = (valore8 And 4) >> 2
            buf2.v12 = (valore8 And 8) >> 3
            buf2.toneburst = (valore8 And 48) >> 4
            buf2.reserve_2 = (valore8 And 192) >> 6

            buf2.lnb_low = lettore.ReadUInt16
            buf2.lnb_high = lettore.ReadUInt16

            valore8 = lettore.ReadByte
            buf2.DiSEqC_type = valore8 And 15
            buf2.DiSEqC_port = (valore8 And 240) >> 4

            valore8 = lettore.ReadByte
            buf2.DiSEqC11_type = valore8 And 15
            buf2.DiSEqC11_port = (valore8 And 240) >> 4

            valore16 = lettore.ReadUInt16
            ' Positioner type is bits 0-2, position bits 3-10, reserved bits 11-15.
            buf2.positioner_type = valore16 And 7
            buf2.position = (valore16 And 2040) >> 3
            buf2.reserve_3 = (valore16 And 63488) >> 11

            valore8 = lettore.ReadByte
            buf2.lnb_power_2 = valore8 And 1
            buf2.lnb_type_2 = (valore8 And 254) >> 1

            valore8 = lettore.ReadByte
            buf2.pol_2 = valore8 And 3
            buf2.k22_2 = (valore8 And 4) >> 2
            buf2.v12_2 = (valore8 And 8) >> 3
            buf2.toneburst_2 = (valore8 And 48) >> 4
            buf2.reserve_1_2 = (valore8 And 192) >> 6

            buf2.lnb_low_2 = lettore.ReadUInt16
            buf2.lnb_high_2 = lettore.ReadUInt16

            valore8 = lettore.ReadByte
            buf2.DiSEqC_type_2 = valore8 And 15
            buf2.DiSEqC_port_2 = (valore8 And 240) >> 4

            valore8 = lettore.ReadByte
            buf2.DiSEqC11_type_2 = valore8 And 15
            buf2.DiSEqC11_port_2 = (valore8 And 240) >> 4

            valore16 = lettore.ReadUInt16
            buf2.positioner_type_2 = valore16 And 7
            buf2.position_2 = (valore16 And 2040) >> 3
            buf2.reserve_2_2 = (valore16 And 63488) >> 11

            buf2.name_len = lettore.ReadByte
            ' ReadUnicode swaps each byte pair so the big-endian text decodes with
            ' Encoding.Unicode; NULs are removed.
            buf2.sat_name = Replace(System.Text.Encoding.Unicode.GetString(ReadUnicode(lettore, buf2.name_len)), vbNullChar, "")

            esito = True
        Catch ex As Exception
            esito = False
        End Try
        Return esito

    End Function

    ''' <summary>
    ''' Unpacks the 20 field bytes of a transponder record: frequency (4), symbol rate (2), flags
    ''' (2), four one-byte DVB-T values (4), table versions (2), preset and NIT PID (2), and the
    ''' transport stream and network ids (4).
    ''' </summary>
    Public Function Carica_buff_tp(ByRef buf2 As ALi3612_TP_node, ByVal buffbyte() As Byte) As Boolean

        Try
            Dim valore16 As UInt16
            Dim valore32 As UInt32
            Dim lettore As New System.IO.BinaryReader(New System.IO.MemoryStream(buffbyte))

            buf2.frq = lettore.ReadUInt32
            buf2.sym = lettore.ReadUInt16

            valore16 = lettore.ReadUInt16
            buf2.pol = valore16 And 3
            ' FEC is bits 2-5, above the 2-bit polarisation.
            buf2.FEC_inner = (valore16 And 60) >> 2
            buf2.universal_22k_option = (valore16 And 64) >> 6
            buf2.Big5_indicator = (valore16 And 128) >> 7
            buf2.inverse = (valore16 And 256) >> 8
            buf2.band_type = (valore16 And 512) >> 9
            buf2.ft_type = (valore16 And 3072) >> 10
            buf2.tp_t2_s2 = (valore16 And 4096) >> 12
            buf2.selected_flag = (valore16 And 8192) >> 13
            buf2.reserved1 = (valore16 And 49152) >> 14

            valore32 = lettore.ReadUInt32
            ' Guard interval, FFT, modulation and bandwidth take one byte each, lowest byte first.
            buf2.guard_interval = valore32 And 255
            buf2.FFT = (valore32 And 65280) >> 8
            buf2.modulation = (valore32 And 16711680) >> 16
            buf2.bandwidth = (valore32 And &HFF000000) >> 24

            valore16 = lettore.ReadUInt16
            buf2.sdt_ver = valore16 And 31
            buf2.pat_ver = (valore16 And 992) >> 5
            ' SDT, PAT and NIT versions take 5 bits each, with one reserved top bit.
            buf2.nit_ver = (valore16 And 31744) >> 10
            buf2.reserved3 = (valore16 And 32768) >> 15

            valore16 = lettore.ReadUInt16
            buf2.preset_flag = valore16 And 3
            buf2.usage_status = (valore16 And 4) >> 2
            buf2.nit_pid = (valore16 And 65528) >> 3

            valore32 = lettore.ReadUInt32
            ' The transport stream id is the low 16 bits and the network id the high 16.
            buf2.t_s_id = valore32 And 65535
            buf2.network_id = (valore32 And &HFFFF0000) >> 16
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Unpacks a channel record in ScriviPROG's layout: four 32-bit words, the LCN, a 16-bit word,
    ''' a PID word, a counted list of 16-bit values, a counted audio list, then name and provider.
    ''' The lists are kept as text, sconosciuto as "v;" items and the audio fields as "v ; " items,
    ''' which ScriviPROG and CercaDescrizione split on ';'.
    ''' </summary>
    Public Function Carica_buff_PROG(ByRef buf2 As ALi3612_PROG_node, ByVal buffbyte() As Byte) As Boolean

        Dim valore16 As UInt16
        Dim valore32 As UInt32
        Dim lettore As System.IO.BinaryReader

        Try
            lettore = New System.IO.BinaryReader(New System.IO.MemoryStream(buffbyte))

            valore32 = lettore.ReadUInt32
            buf2.level = valore32 And 3
            buf2.preset_flag = (valore32 And 12) >> 2
            buf2.av_flag = (valore32 And 16) >> 4
            buf2.ca_mode = (valore32 And 32) >> 5
            ' Video PID is bits 6-18 and PCR PID bits 19-31, 13 bits each.
            buf2.video_pid = (valore32 And 524224) >> 6
            buf2.pcr_pid = (valore32 And &HFFF80000) >> 19

            valore32 = lettore.ReadUInt32
            buf2.prog_number = valore32 And 65535
            ' PMT PID is bits 16-28, followed by one bit each for the two tuners and H.264.
            buf2.pmt_pid = (valore32 And 536805376) >> 16
            buf2.tuner1_valid = (valore32 And 536870912) >> 29
            buf2.tuner2_valid = (valore32 And 1073741824) >> 30
            buf2.h264_flag = (valore32 And &H80000000) >> 31

            valore32 = lettore.ReadUInt32
            buf2.fav_grp = valore32

            valore32 = lettore.ReadUInt32
            buf2.pmt_version = valore32 And 31
            ' Service type is bits 5-12; the later fields are single bits or small groups up to
            ' bit 31.
            buf2.service_type = (valore32 And 8160) >> 5
            buf2.audio_channel = (valore32 And 24576) >> 13
            buf2.audio_select = (valore32 And 32768) >> 15
            buf2.user_modified_flag = (valore32 And 65536) >> 16
            buf2.lock_flag = (valore32 And 131072) >> 17
            buf2.skip_flag = (valore32 And 262144) >> 18
            buf2.audio_volume = (valore32 And 16252928) >> 19
            buf2.mpeg4_flag = (valore32 And 16777216) >> 24
            buf2.nvod_srch_flag = (valore32 And 33554432) >> 25
            buf2.signal_type = (valore32 And 469762048) >> 26
            buf2.hd_flag = (valore32 And 536870912) >> 29
            buf2.mheg5_exist = (valore32 And 1073741824) >> 30
            buf2.LCN_true = (valore32 And &H80000000) >> 31

            buf2.LCN = lettore.ReadUInt16

            valore16 = lettore.ReadUInt16
            buf2.fscan_flg = valore16 And 1
            buf2.reserved = (valore16 And 32766) >> 1
            buf2.country = (valore16 And 32768) >> 15

            valore32 = lettore.ReadUInt32
            buf2.provider_lock = valore32 And 1
            buf2.subtitle_pid = (valore32 And 16382) >> 1
            buf2.teletext_pid = (valore32 And 134201344) >> 14
            buf2.cur_audio = (valore32 And &HF8000000) >> 27

            buf2.sconosciuto_count = lettore.ReadByte
            For i As Integer = 1 To buf2.sconosciuto_count
                buf2.sconosciuto = buf2.sconosciuto & lettore.ReadUInt16.ToString & ";"
            Next

            buf2.audio_count = lettore.ReadByte
            For i As Integer = 1 To buf2.audio_count
                valore16 = lettore.ReadUInt16
                ' Each audio word holds a 13-bit PID and a 3-bit type: &H2100 gives PID 256 and
                ' type 1.
                buf2.audio_pid = buf2.audio_pid & (valore16 And 8191).ToString & " ; "
                buf2.audio_type = buf2.audio_type & ((valore16 And 57344) >> 13).ToString & " ; "
            Next

            ' The language codes follow after all the audio words, one 16-bit code per track.
            For i As Integer = 1 To buf2.audio_count
                buf2.audio_lang = buf2.audio_lang & lettore.ReadUInt16.ToString & " ; "
            Next

            buf2.name_len = lettore.ReadByte
            buf2.service_name = Replace(System.Text.Encoding.Unicode.GetString(ReadUnicode(lettore, buf2.name_len)), vbNullChar, "")

            ' If exactly one byte remains after the name, it is the provider length byte, which
            ' ScriviPROG writes as 0 for an empty provider, and the provider is not read.
            If lettore.BaseStream.Position = lettore.BaseStream.Length - 1 Then
                Return True
            End If

            buf2.provider_name_len = lettore.ReadByte
            buf2.service_provider_name = Replace(System.Text.Encoding.Unicode.GetString(ReadUnicode(lettore, buf2.provider_name_len)), vbNullChar, "")
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Parses exactly as Carica_buff_PROG, field for field, into an ALi3612_PROG_node.
    ''' </summary>
    Public Function Carica_buff_FAV(ByRef buf2 As ALi3612_PROG_node, ByVal buffbyte() As Byte) As Boolean

        Dim valore16 As UInt16
        Dim valore32 As UInt32
        Dim lettore As System.IO.BinaryReader

        Try
            lettore = New System.IO.BinaryReader(New System.IO.MemoryStream(buffbyte))

            valore32 = lettore.ReadUInt32
            buf2.level = valore32 And 3
            buf2.preset_flag = (valore32 And 12) >> 2
            buf2.av_flag = (valore32 And 16) >> 4
            buf2.ca_mode = (valore32 And 32) >> 5
            buf2.video_pid = (valore32 And 524224) >> 6
            buf2.pcr_pid = (valore32 And &HFFF80000) >> 19

            valore32 = lettore.ReadUInt32
            buf2.prog_number = valore32 And 65535
            buf2.pmt_pid = (valore32 And 536805376) >> 16
            buf2.tuner1_valid = (valore32 And 536870912) >> 29
            buf2.tuner2_valid = (valore32 And 1073741824) >> 30
            buf2.h264_flag = (valore32 And &H80000000) >> 31

            valore32 = lettore.ReadUInt32
            buf2.fav_grp = valore32

            valore32 = lettore.ReadUInt32
            buf2.pmt_version = valore32 And 31
            buf2.service_type = (valore32 And 8160) >> 5
            buf2.audio_channel = (valore32 And 24576) >> 13
            buf2.audio_select = (valore32 And 32768) >> 15
            buf2.user_modified_flag = (valore32 And 65536) >> 16
            buf2.lock_flag = (valore32 And 131072) >> 17
            buf2.skip_flag = (valore32 And 262144) >> 18
            buf2.audio_volume = (valore32 And 16252928) >> 19
            buf2.mpeg4_flag = (valore32 And 16777216) >> 24
            buf2.nvod_srch_flag = (valore32 And 33554432) >> 25
            buf2.signal_type = (valore32 And 469762048) >> 26
            buf2.hd_flag = (valore32 And 536870912) >> 29
            buf2.mheg5_exist = (valore32 And 1073741824) >> 30
            buf2.LCN_true = (valore32 And &H80000000) >> 31

            buf2.LCN = lettore.ReadUInt16

            valore16 = lettore.ReadUInt16
            buf2.fscan_flg = valore16 And 1
            buf2.reserved = (valore16 And 32766) >> 1
            buf2.country = (valore16 And 32768) >> 15

            valore32 = lettore.ReadUInt32
            buf2.provider_lock = valore32 And 1
            buf2.subtitle_pid = (valore32 And 16382) >> 1
            buf2.teletext_pid = (valore32 And 134201344) >> 14
            buf2.cur_audio = (valore32 And &HF8000000) >> 27

            buf2.sconosciuto_count = lettore.ReadByte
            For i As Integer = 1 To buf2.sconosciuto_count
                buf2.sconosciuto = buf2.sconosciuto & lettore.ReadUInt16.ToString & ";"
            Next

            buf2.audio_count = lettore.ReadByte
            For i As Integer = 1 To buf2.audio_count
                valore16 = lettore.ReadUInt16
                buf2.audio_pid = buf2.audio_pid & (valore16 And 8191).ToString & " ; "
                buf2.audio_type = buf2.audio_type & ((valore16 And 57344) >> 13).ToString & " ; "
            Next

            For i As Integer = 1 To buf2.audio_count
                buf2.audio_lang = buf2.audio_lang & lettore.ReadUInt16.ToString & " ; "
            Next

            buf2.name_len = lettore.ReadByte
            buf2.service_name = Replace(System.Text.Encoding.Unicode.GetString(ReadUnicode(lettore, buf2.name_len)), vbNullChar, "")

            If lettore.BaseStream.Position = lettore.BaseStream.Length - 1 Then
                Return True
            End If

            buf2.provider_name_len = lettore.ReadByte
            buf2.service_provider_name = Replace(System.Text.Encoding.Unicode.GetString(ReadUnicode(lettore, buf2.provider_name_len)), vbNullChar, "")
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Reads lung bytes of big-endian UTF-16 and returns them little-endian: 00 41 becomes 41 00,
    ''' the letter A. An odd lung reads one byte fewer and leaves the last byte 0, and a lung of 0
    ''' gives an empty array.
    ''' </summary>
    Public Function ReadUnicode(ByVal buff As System.IO.BinaryReader, ByVal lung As Integer) As Byte()

        Dim risultato(lung - 1) As Byte
        For i As Integer = 0 To lung - 2 Step 2
            risultato(i + 1) = buff.ReadByte
            risultato(i) = buff.ReadByte
        Next
        Return risultato

    End Function

    ''' <summary>
    ''' The inverse of ReadUnicode: the big-endian UTF-16 bytes of stringa, two per character.
    ''' </summary>
    Public Function WriteUnicode(ByVal stringa As String) As Byte()

        Dim lung As Integer
        Dim sorgente() As Byte = System.Text.Encoding.Unicode.GetBytes(stringa)
        lung = sorgente.Length
        Dim risultato(lung - 1) As Byte
        For i As Integer = 0 To lung - 2 Step 2
            risultato(i + 1) = sorgente(i)
            risultato(i) = sorgente(i + 1)
        Next
        Return risultato

    End Function

    ''' <summary>
    ''' Returns the start positions of every non-overlapping occurrence of pattern in bytes, in
    ''' increasing order, resuming after each match. Pattern AA AA in AA AA AA gives only 0. The
    ''' pattern must not be empty, since its first byte is read.
    ''' </summary>
    Public Function SearchBytePattern(ByVal pattern() As Byte, ByVal bytes() As Byte) As List(Of Integer)

        Dim primo As Byte
        Dim i, lungPattern As Integer
        Dim posizioni As New List(Of Integer)
        lungPattern = pattern.Length
        Dim lungBytes As Integer = bytes.Length
        primo = pattern(0)

        For i = 0 To lungBytes - 1
            If primo = bytes(i) AndAlso lungBytes - i >= lungPattern Then
                Dim corrente(lungPattern - 1) As Byte
                Array.Copy(bytes, i, corrente, 0, lungPattern)
                If corrente.SequenceEqual(pattern) Then
                    posizioni.Add(i)
                    i += lungPattern - 1
                End If
            End If
        Next

        Return posizioni

    End Function

    ''' <summary>
    ''' Returns the first index at which value occurs in list, or -1. Array.IndexOf jumps between
    ''' candidates that start with value(0).
    ''' </summary>
    Public Function FindSequence(ByVal list() As Byte, ByVal value() As Byte) As Integer

        Dim inizio As Integer = Array.IndexOf(list, value(0))
        While inizio <> -1 AndAlso list.Length - inizio >= value.Length
            Dim trovati As Integer = 0
            For j As Integer = 0 To value.Length - 1
                If value(j) <> list(inizio + j) Then Exit For
                trovati += 1
            Next
            If trovati = value.Length Then
                Return inizio
            End If
            inizio = Array.IndexOf(list, value(0), inizio + 1)
        End While
        Return -1

    End Function

    ''' <summary>
    ''' Gives eight binary digits per byte, so 5 becomes 00000101. Nothing gives an empty string.
    ''' </summary>
    Public Function ArrayByte2String(ByVal buffer() As Byte) As String

        Dim risultato As String = ""
        If buffer IsNot Nothing Then
            For Each valore As Byte In buffer
                risultato &= Right("00000000" & Convert.ToString(valore, 2), 8)
            Next
        End If
        Return risultato

    End Function

    ''' <summary>
    ''' Gives two lowercase hex digits per byte in array order, so 10 and 255 become "0aff".
    ''' leggiPosBloccoUSERDB relies on this order to read header fields big-endian.
    ''' </summary>
    Public Function ArrayByte16String(ByVal buffer() As Byte) As String

        Dim risultato As String = ""
        If buffer IsNot Nothing Then
            For Each valore As Byte In buffer
                risultato &= Right("00000000" & Convert.ToString(valore, 16), 2)
            Next
        End If
        Return risultato

    End Function

    ''' <summary>
    ''' Keeps a channel record from crossing a 64 KiB block. v_header_A starts 16 bytes into a
    ''' block, so (passo + 16) And 65535 is the offset within the current block. If that offset plus
    ''' 220 passes 65535, the block is filled with &amp;HFF, the next h1 (byte 0 &amp;HF0, block
    ''' number raised) is written, and the new position is returned. Example: passo 65400 gives
    ''' offset 65416, 120 filler bytes, a 16-byte header and a result of 65536.
    ''' </summary>
    Public Function ControllaPassoHeader(ByVal passo As Integer) As Integer

        Dim risultato As Integer = passo
        If ((passo + 16) And 65535) + 220 > 65535 Then
            For i As Integer = (passo + 16) And 65535 To 65535
                v_header_A.WriteByte(&HFF)
            Next
            indice_h1 += 1
            h1(3) = indice_h1
            h1(0) = &HF0
            v_header_A.Write(h1, 0, h1.Length)
            risultato = v_header_A.Position
        End If
        Return risultato

    End Function

    ''' <summary>
    ''' Appends a satellite record to v_header_A in Carica_buff_Sat's layout, preceded by its node
    ''' key and length byte, and returns the new end position.
    ''' </summary>
    Public Function ScriviSAT(ByRef posizione As Integer, ByVal riga As ALi3612_SAT_node) As Integer

        Dim valore16 As UInt16
        Dim valore32 As UInt32 = 0
        valore16 = 0
        Dim valore8 As Byte = 0

        valore32 = 0
        valore32 = valore32 + 0
        valore32 = valore32 + (riga.sat_id << 20)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)
        ' The length is 25 field bytes plus the length byte itself, with the name bytes added.
        v_header_A.WriteByte(26 + riga.name_len)
        v_header_A.Write(System.BitConverter.GetBytes(riga.sat_orbit), 0, 2)

        valore16 = riga.selected_flag
        valore16 = valore16 + (riga.tuner1_valid << 1)
        valore16 = valore16 + (riga.tuner2_valid << 2)
        valore16 = valore16 + (riga.reserve_1 << 3)
        v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)

        valore8 = riga.lnb_power
        valore8 = valore8 + (riga.lnb_type << 1)
        v_header_A.WriteByte(valore8)

        valore8 = riga.pol
        valore8 = valore8 + (riga.k22 << 2)
        valore8 = valore8 + (riga.v12 << 3)
        valore8 = valore8 + (riga.toneburst << 4)
        valore8 = valore8 + (riga.reserve_2 << 6)
        v_header_A.WriteByte(valore8)

        v_header_A.Write(System.BitConverter.GetBytes(riga.lnb_low), 0, 2)
        v_header_A.Write(System.BitConverter.GetBytes(riga.lnb_high), 0, 2)

        valore8 = riga.DiSEqC_type
        valore8 = valore8 + (riga.DiSEqC_port << 4)
        v_header_A.WriteByte(valore8)

        valore8 = riga.DiSEqC11_type
        valore8 = valore8 + (riga.DiSEqC11_port << 4)
        v_header_A.WriteByte(valore8)

        valore16 = riga.positioner_type
        valore16 = valore16 + (riga.position << 3)
        valore16 = valore16 + (riga.reserve_3 << 11)
        v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)

        valore8 = riga.lnb_power_2
        valore8 = valore8 + (riga.lnb_type_2 << 1)
        v_header_A.WriteByte(valore8)

        valore8 = riga.pol_2
        valore8 = valore8 + (riga.k22_2 << 2)
        valore8 = valore8 + (riga.v12_2 << 3)
        valore8 = valore8 + (riga.toneburst_2 << 4)
        valore8 = valore8 + (riga.reserve_1_2 << 6)
        v_header_A.WriteByte(valore8)

        v_header_A.Write(System.BitConverter.GetBytes(riga.lnb_low_2), 0, 2)
        v_header_A.Write(System.BitConverter.GetBytes(riga.lnb_high_2), 0, 2)

        valore8 = riga.DiSEqC_type_2
        valore8 = valore8 + (riga.DiSEqC_port_2 << 4)
        v_header_A.WriteByte(valore8)

        valore8 = riga.DiSEqC11_type_2
        valore8 = valore8 + (riga.DiSEqC11_port_2 << 4)
        v_header_A.WriteByte(valore8)

        valore16 = riga.positioner_type_2
        valore16 = valore16 + (riga.position_2 << 3)
        valore16 = valore16 + (riga.reserve_2_2 << 11)
        v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)

        v_header_A.WriteByte(riga.name_len)
        ' Writes name_len bytes of big-endian UTF-16, so name_len must not exceed twice the name's
        ' length.
        v_header_A.Write(WriteUnicode(riga.sat_name), 0, riga.name_len)

        Return v_header_A.Position

    End Function

    ''' <summary>
    ''' Appends a transponder record in Carica_buff_tp's layout and returns the new end position.
    ''' </summary>
    Public Function ScriviTP(ByRef posizione As Integer, ByVal riga As ALi3612_TP_node) As Integer

        Dim valore16 As UInt16
        Dim valore32 As UInt32 = 0
        valore16 = 0

        valore32 = 0
        valore32 = valore32 + (riga.tp_id << 10)
        valore32 = valore32 + (riga.sat_id << 20)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)
        ' 21 is the 20 field bytes plus the length byte.
        v_header_A.WriteByte(21)
        v_header_A.Write(System.BitConverter.GetBytes(riga.frq), 0, 4)
        v_header_A.Write(System.BitConverter.GetBytes(riga.sym), 0, 2)

        valore16 = riga.pol
        valore16 = valore16 + (riga.FEC_inner << 2)
        valore16 = valore16 + (riga.universal_22k_option << 6)
        valore16 = valore16 + (riga.Big5_indicator << 7)
        valore16 = valore16 + (riga.inverse << 8)
        valore16 = valore16 + (riga.band_type << 9)
        valore16 = valore16 + (riga.ft_type << 10)
        valore16 = valore16 + (riga.tp_t2_s2 << 12)
        valore16 = valore16 + (riga.selected_flag << 13)
        valore16 = valore16 + (riga.reserved1 << 14)
        v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)

        valore32 = riga.guard_interval
        valore32 = valore32 + (riga.FFT << 8)
        valore32 = valore32 + (riga.modulation << 16)
        valore32 = valore32 + (riga.bandwidth << 24)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)

        valore16 = riga.sdt_ver
        valore16 = valore16 + (riga.pat_ver << 5)
        valore16 = valore16 + (riga.nit_ver << 10)
        valore16 = valore16 + (riga.reserved3 << 15)
        v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)

        valore16 = riga.preset_flag
        valore16 = valore16 + (riga.usage_status << 2)
        valore16 = valore16 + (riga.nit_pid << 3)
        v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)

        valore32 = riga.t_s_id
        valore32 = valore32 + (riga.network_id << 16)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)

        Return v_header_A.Position

    End Function

    ''' <summary>
    ''' Appends a channel record in Carica_buff_PROG's layout and returns the new end position.
    ''' </summary>
    Public Function ScriviPROG(ByRef posizione As Integer, ByVal riga As ALi3612_PROG_node) As Integer

        Dim valore16 As UInt16
        Dim valore32 As UInt32 = 0
        valore16 = 0
        Dim lunghezza As Integer = 0

        valore32 = riga.prog_id
        valore32 = valore32 + (riga.tp_id << 10)
        valore32 = valore32 + (riga.sat_id << 20)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)

        ' The length byte counts itself and the 28 fixed bytes, plus 2 per extra value, 4 per
        ' audio track, and name and provider bytes capped at 32 each. A 10-byte name, an 8-byte
        ' provider and 2 audio tracks give 29 + 8 + 10 + 8 = 55.
        lunghezza = 29 + 2 * riga.sconosciuto_count + 4 * riga.audio_count + If(riga.name_len <= 32, riga.name_len, 32) + If(riga.provider_name_len <= 32, riga.provider_name_len, 32)
        v_header_A.WriteByte(lunghezza)

        valore32 = riga.level
        valore32 = valore32 + (riga.preset_flag << 2)
        valore32 = valore32 + (riga.av_flag << 4)
        valore32 = valore32 + (riga.ca_mode << 5)
        valore32 = valore32 + (riga.video_pid << 6)
        valore32 = valore32 + (riga.pcr_pid << 19)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)

        valore32 = riga.prog_number
        valore32 = valore32 + (riga.pmt_pid << 16)
        valore32 = valore32 + (riga.tuner1_valid << 29)
        valore32 = valore32 + (riga.tuner2_valid << 30)
        valore32 = valore32 + (riga.h264_flag << 31)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)

        ' fav_grp, the bouquet mask built by Generic_to_ALi3612, is written as one 32-bit word.
        v_header_A.Write(System.BitConverter.GetBytes(riga.fav_grp), 0, 4)

        valore32 = riga.pmt_version
        valore32 = valore32 + (riga.service_type << 5)
        valore32 = valore32 + (riga.audio_channel << 13)
        valore32 = valore32 + (riga.audio_select << 15)
        valore32 = valore32 + (riga.user_modified_flag << 16)
        valore32 = valore32 + (riga.lock_flag << 17)
        valore32 = valore32 + (riga.skip_flag << 18)
        valore32 = valore32 + (riga.audio_volume << 19)
        valore32 = valore32 + (riga.mpeg4_flag << 24)
        valore32 = valore32 + (riga.nvod_srch_flag << 25)
        valore32 = valore32 + (riga.signal_type << 26)
        valore32 = valore32 + (riga.hd_flag << 29)
        valore32 = valore32 + (riga.mheg5_exist << 30)
        valore32 = valore32 + (riga.LCN_true << 31)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)

        v_header_A.Write(System.BitConverter.GetBytes(riga.LCN), 0, 2)

        valore16 = riga.fscan_flg
        valore16 = valore16 + (riga.reserved << 1)
        valore16 = valore16 + (riga.country << 15)
        v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)

        valore32 = riga.provider_lock
        valore32 = valore32 + (riga.subtitle_pid << 1)
        valore32 = valore32 + (riga.teletext_pid << 14)
        valore32 = valore32 + (riga.cur_audio << 27)
        v_header_A.Write(System.BitConverter.GetBytes(valore32), 0, 4)

        v_header_A.WriteByte(riga.sconosciuto_count)

        Dim lingue(), pids(), tipi() As String
        ' The text lists are split on ';' and converted with CUShort. Each item must be numeric,
        ' and there must be at least sconosciuto_count and audio_count items.
        Dim sconosciuti() As String = Split(riga.sconosciuto, ";")
        For i As Integer = 0 To riga.sconosciuto_count - 1
            v_header_A.Write(System.BitConverter.GetBytes(CUShort(sconosciuti(i))), 0, 2)
        Next

        v_header_A.WriteByte(riga.audio_count)
        ' PIDs of -1 are written as 0.
        pids = Split(Replace(riga.audio_pid, "-1", "0"), ";")
        tipi = Split(riga.audio_type, ";")
        For i As Integer = 0 To riga.audio_count - 1
            valore16 = CUShort(pids(i))
            ' The type goes into the top 3 bits above the 13-bit PID.
            valore16 = valore16 + (CLng(tipi(i)) << 13)
            v_header_A.Write(System.BitConverter.GetBytes(valore16), 0, 2)
        Next

        lingue = Split(riga.audio_lang, ";")
        For i As Integer = 0 To riga.audio_count - 1
            v_header_A.Write(System.BitConverter.GetBytes(CUShort(lingue(i))), 0, 2)
        Next

        ' Names over 32 bytes are cut to 32 bytes, 16 characters, matching the cap in the length
        ' byte.
        If riga.name_len > 32 Then
            v_header_A.WriteByte(32)
            v_header_A.Write(WriteUnicode(riga.service_name), 0, 32)
        Else
            v_header_A.WriteByte(riga.name_len)
            v_header_A.Write(WriteUnicode(riga.service_name), 0, riga.name_len)
        End If

        ' An empty provider is written as a single length byte of 0.
        If riga.provider_name_len <> 0 Then
            If riga.provider_name_len > 32 Then
                v_header_A.WriteByte(32)
                v_header_A.Write(WriteUnicode(riga.service_provider_name), 0, 32)
            Else
                v_header_A.WriteByte(riga.provider_name_len)
                v_header_A.Write(WriteUnicode(riga.service_provider_name), 0, riga.provider_name_len)
            End If
        Else
            v_header_A.WriteByte(0)
        End If

        Return v_header_A.Position

    End Function

    ''' <summary>
    ''' Serialises w_tb_ALi3612_Fav as 32 groups, each a 4-byte count followed by node keys and zero
    ''' padding to 1200 bytes, 38528 bytes in all. The result is compressed with
    ''' SevenZipCompressor.CompressBytes for the UD01 block, and buffer_UD01 reads the same layout
    ''' back.
    ''' </summary>
    Public Function ScriviPREF() As Byte()

        Dim valore32 As UInt32 = 0
        Dim compressi(), dati() As Byte
        Dim quanti As Integer = 0
        Dim flusso As New System.IO.MemoryStream

        For gruppo As Integer = 1 To 32
            Dim selezione = From tbapp In w_tb_ALi3612_Fav Where tbapp.id_gruppo = gruppo
            quanti = selezione.Count
            flusso.Write(System.BitConverter.GetBytes(quanti), 0, 4)

            For Each nodo In selezione
                valore32 = nodo.prog_id
                valore32 = valore32 + (nodo.tp_id << 10)
                valore32 = valore32 + (nodo.sat_id << 20)
                flusso.Write(System.BitConverter.GetBytes(valore32), 0, 4)
            Next

            ' Padding fills 1200 - 4 × count bytes. Adeguamento_ALi3612 caps a bouquet at 300
            ' channels, so the keys fit.
            For i As Integer = quanti * 4 + 1 To 1200
                flusso.WriteByte(0)
            Next
        Next

        SevenZip.SevenZipBase.SetLibraryPath(AppDomain.CurrentDomain.BaseDirectory & "\7z.dll")
        ' The dictionary size is set to &H1000000 (16 MiB) on the compressor's shared settings
        ' before compressing.
        SevenZip.SevenZipCompressor.LzmaDictionarySize = &H1000000
        dati = flusso.ToArray
        compressi = SevenZip.SevenZipCompressor.CompressBytes(dati)
        Return compressi

    End Function

    ''' <summary>
    ''' Translates a ';'-terminated list between the codes and descriptions of wtb_blocco. Verso 0
    ''' maps codes to descriptions, leaving an empty item for an unknown code; any other verso maps
    ''' descriptions to codes, giving 0 for an unknown one. Text after the last ';' is ignored. With
    ''' verso 0, "1 ; 2 ; " gives the descriptions of keys 1 and 2, each followed by ';'.
    ''' </summary>
    Public Function CercaDescrizione(ByVal dato As String, ByVal verso As Byte, ByVal wtb_blocco() As tabellaDati) As String

        Dim risultato As String = ""

        If verso = 0 Then
            ' An empty input is treated as the single code 0.
            If dato = "" Then dato = "0;"
            Dim campi() As String = Split(dato, ";")
            Dim chiave As Integer = -1
            For i As Integer = 0 To campi.Length - 2
                chiave = CInt(campi(i))
                Dim trovato As tabellaDati = wtb_blocco.FirstOrDefault(Function(f As tabellaDati) f.key = chiave.ToString)
                If trovato Is Nothing Then
                    risultato &= ";"
                Else
                    risultato = risultato & trovato.Descrizione & ";"
                End If
            Next
        Else
            If dato = "" Then dato = ";"
            Dim campi() As String = Split(dato, ";")
            Dim descrizione As String = ""
            For i As Integer = 0 To campi.Length - 2
                descrizione = campi(i)
                Dim trovato As tabellaDati = wtb_blocco.FirstOrDefault(Function(f As tabellaDati) f.Descrizione = descrizione)
                If trovato Is Nothing Then
                    risultato &= "0;"
                Else
                    risultato = risultato & trovato.key & ";"
                End If
            Next
        End If

        Return risultato

    End Function


End Module
