' Converts a Neutrino receiver's XML channel files (services, satellites, terrestrial, bouquets,
' ubouquets, webtv) to and from the program's generic tables. The Read subs parse each file in a
' folder into the w_tb_NeutrinoHD_* working lists. NeutrinoHD_to_Generic turns those lists into
' w_tb_ListaSatelliti, w_tb_ListaCanaliGenerali and w_tb_ListaPreferiti, and Generic_to_NeutrinoHD
' fills the working lists back from them, after which the Write subs serialize the lists to XML.
' Neutrino data marks terrestrial entries with position 3584 and the generic tables mark them with
' 8888, while 9999 marks web TV; every conversion maps between these. The wtb_NeutrinoHD_* code
' tables translate numeric keys to descriptions in both directions.
Imports System.IO
Imports System.Xml

Module Modulo_NeutrinoHD

#Region "Definizioni Tabelle"
    Public tb_NeutrinoHD_Satellites As New List(Of NeutrinoHD_Satellites)()
    Public tb_NeutrinoHD_Services As New List(Of NeutrinoHD_Services)()
    Public tb_NeutrinoHD_uBouquets As New List(Of NeutrinoHD_uBouquets)()
    Public tb_NeutrinoHD_Bouquets As New List(Of NeutrinoHD_Bouquets)()
    Public tb_NeutrinoHD_webtv As New List(Of NeutrinoHD_webtv)()

    ''' <summary>
    ''' Working tables. The Read subs and Generic_to_NeutrinoHD only append to them and never clear
    ''' them. The Write subs and NeutrinoHD_to_Generic read them in list order. The writers group
    ''' rows by spotting changes between neighbouring rows, so the order of rows is part of the
    ''' data.
    ''' </summary>
    Public w_tb_NeutrinoHD_Satellites As New List(Of NeutrinoHD_Satellites)()
    Public w_tb_NeutrinoHD_Services As New List(Of NeutrinoHD_Services)()
    Public w_tb_NeutrinoHD_uBouquets As New List(Of NeutrinoHD_uBouquets)()
    Public w_tb_NeutrinoHD_Bouquets As New List(Of NeutrinoHD_Bouquets)()
    Public w_tb_NeutrinoHD_webtv As New List(Of NeutrinoHD_webtv)()
#End Region
#Region "Read File XML Services Neutrino"

    ''' <summary>
    ''' Streams services.xml in document order and carries state down the tree. Each sat or
    ''' terrestrial element sets the satellite name, position and switch values. Each TS element
    ''' sets the tuning values. Every S element below them becomes one NeutrinoHD_Services row that
    ''' copies whatever values are current at that point.
    ''' </summary>
    Public Sub ReadServicesNeutrino(wPath As String)
        Dim w_SatName As String = ""
        Dim w_SatPos As Integer = 0
        Dim w_frequency As UInt32
        Dim w_inv As Integer
        Dim w_sr As UInt32
        Dim w_fec As Integer
        Dim w_pol As Integer
        Dim w_band, w_HP, w_LP, w_con, w_tm, w_gi, w_hi, w_mod, w_sys As Integer
        Dim w_uncommited As Integer = 0
        Dim w_diseqc As Integer = 0
        Dim w_TID As UInt16
        Dim w_NID As UInt16

        ' These zeros are what an S element inherits when no TS element has been read before it.
        w_frequency = 0
        w_inv = 0
        w_sr = 0
        w_fec = 0
        w_pol = 0
        w_TID = 0
        w_NID = 0
        w_band = 0
        w_HP = 0
        w_LP = 0
        w_con = 0
        w_tm = 0
        w_gi = 0
        w_hi = 0
        w_mod = 0
        w_sys = 0

        ' The folder path is joined by plain concatenation, so it must end with a directory
        ' separator. The Write subs use Path.Combine instead.
        Dim xmlr As New XmlTextReader(wPath & "services.xml")
        ' Dropping whitespace nodes means every Read lands on a markup node, so the Name tests
        ' below only see elements, declarations and comments.
        xmlr.WhitespaceHandling = WhitespaceHandling.None
        ' With no resolver, the reader fetches no external resources such as DTDs referenced by
        ' the file.
        xmlr.XmlResolver = Nothing
        Try
            While Not xmlr.EOF

                ' A read error, for example malformed XML, ends the parse without an exception.
                ' Rows already added to w_tb_NeutrinoHD_Services are kept.
                Try
                    xmlr.Read()
                Catch
                    xmlr.Close()
                    Exit Sub
                End Try

                ' Closing tags carry the same Name as their opening tag, so without this test
                ' </sat> or </TS> would run the branches again with attributes that no longer
                ' exist.
                If xmlr.NodeType <> XmlNodeType.EndElement Then

                    If xmlr.Name = "sat" Then
                        w_SatName = xmlr.GetAttribute("name")
                        ' CInt parses the decimal attribute text. A non-numeric value raises an
                        ' exception that leaves this sub; the Finally below still closes the
                        ' reader.
                        w_SatPos = CInt(xmlr.GetAttribute("position"))
                        w_uncommited = CInt(xmlr.GetAttribute("uncommited"))
                        w_diseqc = CInt(xmlr.GetAttribute("diseqc"))

                    End If

                    If xmlr.Name = "terrestrial" Then
                        w_SatName = xmlr.GetAttribute("name")
                        w_SatPos = CInt(xmlr.GetAttribute("position"))
                        ' Terrestrial entries get -1 for uncommited and diseqc, the same values
                        ' Generic_to_NeutrinoHD gives every service it builds.
                        w_uncommited = -1
                        w_diseqc = -1
                    End If

                    If xmlr.Name = "TS" Then
                        ' id and on are hexadecimal: "0457" parses to 1111. When the text is
                        ' missing or not hex, TryParse stores 0 in the target.
                        Integer.TryParse(xmlr.GetAttribute("id"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, w_TID)
                        Integer.TryParse(xmlr.GetAttribute("on"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, w_NID)
                        ' frq and the remaining TS attributes are decimal, unlike id and on. A
                        ' terrestrial TS uses bw/hp/lp/con/tm/gi/hi, and a satellite TS uses
                        ' sr/fec/pol/mod.
                        w_frequency = CUInt(xmlr.GetAttribute("frq"))
                        w_inv = CInt(xmlr.GetAttribute("inv"))
                        w_sr = CUInt(xmlr.GetAttribute("sr"))
                        w_fec = CInt(xmlr.GetAttribute("fec"))
                        w_pol = CInt(xmlr.GetAttribute("pol"))
                        w_band = CInt(xmlr.GetAttribute("bw"))
                        w_HP = CInt(xmlr.GetAttribute("hp"))
                        w_LP = CInt(xmlr.GetAttribute("lp"))
                        w_con = CInt(xmlr.GetAttribute("con"))
                        w_tm = CInt(xmlr.GetAttribute("tm"))
                        w_gi = CInt(xmlr.GetAttribute("gi"))
                        w_hi = CInt(xmlr.GetAttribute("hi"))
                        w_mod = CInt(xmlr.GetAttribute("mod"))
                        w_sys = CInt(xmlr.GetAttribute("sys"))
                    End If
                    ' Every numeric service attribute is read as hexadecimal. Examples: i="0001"
                    ' gives SID 1, and t="19" gives service type 25.
                    If xmlr.Name = "S" Then
                        Dim tb As New NeutrinoHD_Services
                        Integer.TryParse(xmlr.GetAttribute("i"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.SID)
                        tb.NomeCanale = xmlr.GetAttribute("n")
                        Integer.TryParse(xmlr.GetAttribute("t"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.TipoServ)
                        Integer.TryParse(xmlr.GetAttribute("s"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.serv_criptato)
                        Integer.TryParse(xmlr.GetAttribute("v"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.VideoPid)
                        Integer.TryParse(xmlr.GetAttribute("a"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.AudioPid)
                        Integer.TryParse(xmlr.GetAttribute("tx"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.TXTPid)
                        Integer.TryParse(xmlr.GetAttribute("p"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.PCRPid)
                        Integer.TryParse(xmlr.GetAttribute("vt"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.serv_HD)
                        Integer.TryParse(xmlr.GetAttribute("pmt"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.PMTPid)
                        Integer.TryParse(xmlr.GetAttribute("num"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.ch_key)
                        Integer.TryParse(xmlr.GetAttribute("f"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.f)
                        'Default Value
                        tb.nomeSatellite = w_SatName
                        ' The tuning values come from the last sat/terrestrial and TS elements
                        ' read, so all services inside one TS share them.
                        tb.position = w_SatPos
                        tb.uncommited = w_uncommited
                        tb.diseqc = w_diseqc
                        tb.TID = w_TID
                        tb.NID = w_NID
                        tb.frequency = w_frequency
                        tb.inv = w_inv
                        tb.symbol_rate = w_sr
                        tb.fec_inner = w_fec
                        tb.polarization = w_pol
                        tb.band = w_band
                        tb.HP = w_HP
                        tb.LP = w_LP
                        tb.constellation = w_con
                        tb.transMode = w_tm
                        tb.guard = w_gi
                        tb.hierarchy = w_hi
                        tb.modTrasm = w_mod
                        tb.system = w_sys

                        w_tb_NeutrinoHD_Services.Add(tb)
                    End If
                End If
            End While
        Finally
            ' The reader is closed even when one of the CInt/CUInt conversions throws.
            xmlr.Close()
        End Try
        xmlr = Nothing
    End Sub
#End Region
#Region "Read File XML Satellites Neutrino"

    ''' <summary>
    ''' Reads satellites.xml. Each sat element sets the name, flags and position inherited by the
    ''' transponder elements after it, and each transponder becomes one NeutrinoHD_Satellites row.
    ''' Unlike ReadServicesNeutrino, a read error is not caught here; the Finally only closes the
    ''' reader before the exception reaches the caller.
    ''' </summary>
    Public Sub ReadSatellitesNeutrino(wpath As String)
        ' A missing file adds nothing and is not treated as an error.
        If Not File.Exists(wpath & "satellites.xml") Then Exit Sub
        Dim xmlr As New XmlTextReader(wpath & "satellites.xml")
        xmlr.WhitespaceHandling = WhitespaceHandling.None
        xmlr.XmlResolver = Nothing
        Dim sat_name As String = ""
        Dim flags As Integer = 0
        Dim position As Integer = 0

        Try
            While Not xmlr.EOF
                xmlr.Read()
                If xmlr.NodeType <> XmlNodeType.EndElement Then
                    If xmlr.Name = "sat" Then
                        sat_name = xmlr.GetAttribute("name")
                        flags = CInt(xmlr.GetAttribute("flags"))
                        position = CInt(xmlr.GetAttribute("position"))
                    End If
                    If xmlr.Name = "transponder" Then
                        Dim tb As New NeutrinoHD_Satellites
                        tb.frequency = CUInt(xmlr.GetAttribute("frequency"))
                        tb.symbol_rate = CInt(xmlr.GetAttribute("symbol_rate"))
                        ' CByte raises an OverflowException for values outside 0–255, so these
                        ' attributes must fit in a byte.
                        tb.polarization = CByte(xmlr.GetAttribute("polarization"))
                        tb.fec_inner = CByte(xmlr.GetAttribute("fec_inner"))
                        tb.modulation = CByte(xmlr.GetAttribute("modulation"))
                        tb.system = CByte(xmlr.GetAttribute("system"))
                        'caratteristiche base
                        tb.Name = sat_name
                        ' flags is parsed as Integer and then narrowed to a byte, so a flags value
                        ' above 255 fails here rather than at the parse.
                        tb.flags = CByte(flags)
                        tb.position = position

                        w_tb_NeutrinoHD_Satellites.Add(tb)
                    End If
                End If
            End While
        Finally
            xmlr.Close()
        End Try
        xmlr = Nothing
    End Sub
#End Region
#Region "Read File XML Terrestrial"

    ''' <summary>
    ''' Same pattern as ReadSatellitesNeutrino, but for terrestrial.xml and its DVB-T transponder
    ''' attributes. These rows share w_tb_NeutrinoHD_Satellites with the satellite rows and are told
    ''' apart only by position 3584.
    ''' </summary>
    Public Sub ReadTerrestrialNeutrino(wpath As String)
        If Not File.Exists(wpath & "terrestrial.xml") Then Exit Sub
        Dim xmlr As New XmlTextReader(wpath & "terrestrial.xml")
        xmlr.WhitespaceHandling = WhitespaceHandling.None
        xmlr.XmlResolver = Nothing
        Dim sat_name As String = ""
        Dim flags As Integer = 0
        Dim position As Integer = 0

        While Not xmlr.EOF
            xmlr.Read()
            If xmlr.NodeType <> XmlNodeType.EndElement Then
                If xmlr.Name = "terrestrial" Then
                    sat_name = xmlr.GetAttribute("name")
                    flags = CInt(xmlr.GetAttribute("flags"))
                    ' Whatever the file holds, every terrestrial row gets 3584.
                    ' WriteSatellitesNeutrino and WriteTerrestrialNeutrino split the shared list
                    ' on this value.
                    position = 3584
                End If
                If xmlr.Name = "transponder" Then
                    Dim tb As New NeutrinoHD_Satellites
                    tb.frequency = CUInt(xmlr.GetAttribute("frequency"))
                    'caratteristiche specifiche DVB
                    tb.bandwidth = CByte(xmlr.GetAttribute("bandwidth"))
                    tb.constellation = CByte(xmlr.GetAttribute("constellation"))
                    tb.transmission_mode = CByte(xmlr.GetAttribute("transmission_mode"))
                    tb.code_rate_HP = CByte(xmlr.GetAttribute("code_rate_HP"))
                    tb.code_rate_LP = CByte(xmlr.GetAttribute("code_rate_LP"))
                    tb.guard_interval = CByte(xmlr.GetAttribute("guard_interval"))
                    tb.hierarchy = CByte(xmlr.GetAttribute("hierarchy"))
                    tb.Name = sat_name
                    tb.flags = CByte(flags)
                    tb.position = position
                    w_tb_NeutrinoHD_Satellites.Add(tb)
                End If
            End If
        End While
        xmlr.Close()
        xmlr = Nothing
    End Sub
#End Region
#Region "Read File XML uBouquets Neutrino "

    ''' <summary>
    ''' Reads ubouquets.xml, the user favourites. Each Bouquet element sets the name, hidden and
    ''' locked values inherited by the S elements after it, and each S becomes one
    ''' NeutrinoHD_uBouquets row.
    ''' </summary>
    Public Sub ReaduBouquetsNeutrino(wpath As String)

        Dim xmlr As New XmlTextReader(wpath & "ubouquets.xml")
        xmlr.WhitespaceHandling = WhitespaceHandling.None
        xmlr.XmlResolver = Nothing
        Dim bouquet_name As String = String.Empty
        Dim bouquet_hidden As Integer = 0
        Dim bouquet_locked As Integer = 0

        While Not xmlr.EOF
            Try
                xmlr.Read()
            Catch
                ' As in ReadServicesNeutrino, a parse error stops reading and keeps the rows
                ' already added.
                xmlr.Close()
                Exit Sub
            End Try
            If xmlr.NodeType <> XmlNodeType.EndElement Then
                If xmlr.Name = "Bouquet" Then
                    bouquet_name = xmlr.GetAttribute("name")
                    bouquet_hidden = CInt(xmlr.GetAttribute("hidden"))
                    bouquet_locked = CInt(xmlr.GetAttribute("locked"))

                End If
                If xmlr.Name = "S" Then
                    Dim tb As New NeutrinoHD_uBouquets
                    ' In this file t is the transport stream id, whereas in services.xml t is the
                    ' service type. i, t and on are hexadecimal.
                    Integer.TryParse(xmlr.GetAttribute("i"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.SID)
                    tb.NomeCanale = xmlr.GetAttribute("n")
                    Integer.TryParse(xmlr.GetAttribute("t"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.TID)
                    Integer.TryParse(xmlr.GetAttribute("on"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.NID)
                    ' s holds the satellite position in decimal, read as a Short. frq and l are
                    ' also decimal.
                    tb.position = CShort(xmlr.GetAttribute("s"))
                    tb.frequency = CUInt(xmlr.GetAttribute("frq"))
                    tb.lock = CByte(xmlr.GetAttribute("l"))
                    tb.name = bouquet_name
                    tb.hidden = CByte(bouquet_hidden)
                    tb.locked = CByte(bouquet_locked)
                    tb.url = xmlr.GetAttribute("u")
                    ' An S element with a u attribute is a web TV favourite. Its position is
                    ' overwritten with 9999 so NeutrinoHD_to_Generic keeps it even though it
                    ' matches no DVB channel.
                    If tb.url <> "" Then
                        tb.position = 9999
                    End If
                    w_tb_NeutrinoHD_uBouquets.Add(tb)
                End If
            End If
        End While
        xmlr.Close()
        xmlr = Nothing
    End Sub
#End Region
#Region "Read File XML Bouquets Neutrino "

    ''' <summary>
    ''' Reads bouquets.xml, the provider bouquets, with the same parsing as ReaduBouquetsNeutrino
    ''' but without web TV entries. NeutrinoHD_to_Generic takes provider names and lock flags from
    ''' these rows.
    ''' </summary>
    Public Sub ReadBouquetsNeutrino(wpath As String)

        Dim xmlr As New XmlTextReader(wpath & "bouquets.xml")
        xmlr.WhitespaceHandling = WhitespaceHandling.None
        xmlr.XmlResolver = Nothing
        Dim bouquet_name As String = String.Empty
        Dim bouquet_hidden As Integer = 0
        Dim bouquet_locked As Integer = 0

        While Not xmlr.EOF
            Try
                xmlr.Read()
            Catch
                xmlr.Close()
                Exit Sub
            End Try
            If xmlr.NodeType <> XmlNodeType.EndElement Then
                If xmlr.Name = "Bouquet" Then
                    bouquet_name = xmlr.GetAttribute("name")
                    bouquet_hidden = CInt(xmlr.GetAttribute("hidden"))
                    bouquet_locked = CInt(xmlr.GetAttribute("locked"))

                End If
                If xmlr.Name = "S" Then
                    Dim tb As New NeutrinoHD_Bouquets
                    Integer.TryParse(xmlr.GetAttribute("i"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.SID)
                    tb.NomeCanale = xmlr.GetAttribute("n")
                    Integer.TryParse(xmlr.GetAttribute("t"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.TID)
                    Integer.TryParse(xmlr.GetAttribute("on"), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, tb.NID)
                    tb.position = CShort(xmlr.GetAttribute("s"))
                    tb.frequency = CUInt(xmlr.GetAttribute("frq"))
                    tb.lock = CByte(xmlr.GetAttribute("l"))
                    tb.name = bouquet_name
                    tb.hidden = CByte(bouquet_hidden)
                    tb.locked = CByte(bouquet_locked)
                    w_tb_NeutrinoHD_Bouquets.Add(tb)
                End If
            End If
        End While
        xmlr.Close()
        xmlr = Nothing
    End Sub
#End Region
#Region "Read File XML webtv Neutrino "

    ''' <summary>
    ''' Reads webtv.xml. Each webtv element becomes one NeutrinoHD_webtv row. There is no nesting,
    ''' so no state is carried between elements.
    ''' </summary>
    Public Sub ReadWebTVNeutrino(wpath As String)
        Dim xmlr As New XmlTextReader(wpath & "webtv.xml")
        xmlr.WhitespaceHandling = WhitespaceHandling.None
        xmlr.XmlResolver = Nothing

        While Not xmlr.EOF
            Try
                xmlr.Read()
            Catch
                xmlr.Close()
                Exit Sub
            End Try
            If xmlr.NodeType <> XmlNodeType.EndElement Then
                If xmlr.Name = "webtv" Then
                    Dim tb As New NeutrinoHD_webtv
                    tb.title = xmlr.GetAttribute("title")
                    ' urlkey must fit in a byte. NeutrinoHD_to_Generic later uses it as the SID of
                    ' the web TV channel.
                    tb.urlkey = CByte(xmlr.GetAttribute("urlkey"))
                    tb.url = xmlr.GetAttribute("url")
                    tb.description = xmlr.GetAttribute("description")
                    w_tb_NeutrinoHD_webtv.Add(tb)
                End If
            End If
        End While
        xmlr.Close()
        xmlr = Nothing
    End Sub
#End Region
#Region "Write  File XML services Neutrino"

    ''' <summary>
    ''' Rebuilds services.xml from w_tb_NeutrinoHD_Services, nesting S inside TS inside sat or
    ''' terrestrial. A new element opens only when a value differs from the previous row, so rows
    ''' must arrive grouped by position and then by transponder. A position or transponder that
    ''' reappears after another one opens a second element.
    ''' </summary>
    Public Sub WriteServicesNeutrino(strFolder As String)
        ' These -1 values cannot equal a real position or transponder key, so the first row always
        ' opens both a sat and a TS element.
        Dim ID_Position As Integer = -1
        Dim ID_Pol As Integer = -1
        Dim ID_NID As Integer = -1
        Dim ID_TID As Integer = -1
        Dim ID_SymRate As Integer = -1
        Dim ID_frequency As Integer = -1
        Dim ID_inv As Integer = -1
        Dim ID_FEC As Integer = -1

        Dim xmlDoc As New XmlDocument()

        Const sFileName As String = "services.xml"
        Dim xmlDeclaration As XmlDeclaration
        Dim elComment As XmlComment

        Dim elRoot As XmlElement

        ' The declaration has no encoding or standalone attribute. Compare the iso-8859-1
        ' declaration used for satellites.xml.
        xmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "", String.Empty)
        xmlDoc.AppendChild(xmlDeclaration)
        elRoot = xmlDoc.CreateElement("zapit")
        xmlDoc.AppendChild(elRoot)
        ' The root element carries a fixed api attribute of 4.
        elRoot.SetAttribute("api", "4")
        Dim elSat As XmlElement = Nothing
        Dim elTS As XmlElement = Nothing
        Dim elCH As XmlElement = Nothing
        For Each wSat As NeutrinoHD_Services In w_tb_NeutrinoHD_Services

            ' A position change opens a new top-level element. Rows at position 3584 get a
            ' terrestrial element with only a name and a position. All other positions get a sat
            ' element that also carries diseqc and uncommited.
            If ID_Position <> wSat.position Then

                If wSat.position = 3584 Then

                    elSat = xmlDoc.CreateElement("terrestrial")
                    elRoot.AppendChild(elSat)
                    elSat.SetAttribute("name", wSat.nomeSatellite)
                    elSat.SetAttribute("position", CStr(wSat.position))

                Else

                    elSat = xmlDoc.CreateElement("sat")
                    elRoot.AppendChild(elSat)
                    elSat.SetAttribute("name", wSat.nomeSatellite)
                    elSat.SetAttribute("position", CStr(wSat.position))
                    elSat.SetAttribute("diseqc", CStr(wSat.diseqc))
                    elSat.SetAttribute("uncommited", CStr(wSat.uncommited))

                End If
                ID_Position = wSat.position
            End If

            ' Any one of the seven transponder values changing opens a new TS. Example: two rows
            ' at position 192 with the same TID, NID and frequency but polarization 0 and 1
            ' produce two TS elements.
            If ID_NID <> wSat.NID Or ID_TID <> wSat.TID Or ID_frequency <> wSat.frequency Or ID_inv <> wSat.inv Or ID_SymRate <> wSat.symbol_rate Or ID_FEC <> wSat.fec_inner Or ID_Pol <> wSat.polarization Then

                elTS = xmlDoc.CreateElement("TS")
                elSat.AppendChild(elTS)

                ' A terrestrial TS carries the DVB-T fields, while a satellite TS carries symbol
                ' rate, FEC, polarization and modulation. Both carry id, on, frq, inv and sys.
                If wSat.position = 3584 Then
                    ' {0:x4} gives four lower-case hex digits, so TID 1111 is written as "0457",
                    ' the form ReadServicesNeutrino parses back.
                    elTS.SetAttribute("id", (String.Format("{0:x4}", wSat.TID)).ToLower)
                    elTS.SetAttribute("on", (String.Format("{0:x4}", wSat.NID)).ToLower)

                    elTS.SetAttribute("frq", CStr(wSat.frequency))
                    elTS.SetAttribute("inv", CStr(wSat.inv))

                    elTS.SetAttribute("bw", CStr(wSat.band))
                    elTS.SetAttribute("hp", CStr(wSat.HP))
                    elTS.SetAttribute("lp", CStr(wSat.LP))
                    elTS.SetAttribute("con", CStr(wSat.constellation))

                    elTS.SetAttribute("tm", CStr(wSat.transMode))
                    elTS.SetAttribute("gi", CStr(wSat.guard))
                    elTS.SetAttribute("hi", CStr(wSat.hierarchy))
                    elTS.SetAttribute("sys", CStr(wSat.system))

                Else

                    elTS.SetAttribute("id", (String.Format("{0:x4}", wSat.TID)).ToLower)
                    elTS.SetAttribute("on", (String.Format("{0:x4}", wSat.NID)).ToLower)

                    elTS.SetAttribute("frq", CStr(wSat.frequency))
                    elTS.SetAttribute("inv", CStr(wSat.inv))

                    elTS.SetAttribute("sr", CStr(wSat.symbol_rate))
                    elTS.SetAttribute("fec", CStr(wSat.fec_inner))
                    elTS.SetAttribute("pol", CStr(wSat.polarization))

                    elTS.SetAttribute("mod", CStr(wSat.modTrasm))
                    elTS.SetAttribute("sys", CStr(wSat.system))

                End If
                ID_NID = wSat.NID
                ID_TID = wSat.TID
                ' The previous-row keys are held as Integer, so frequency and symbol rate are
                ' converted from UInt32 for the comparison above.
                ID_frequency = CInt(wSat.frequency)
                ID_inv = wSat.inv
                ID_SymRate = CInt(wSat.symbol_rate)
                ID_FEC = wSat.fec_inner
                ID_Pol = wSat.polarization
            End If

            elCH = xmlDoc.CreateElement("S")
            elTS.AppendChild(elCH)

            ' SID and the PIDs are padded to four hex digits, but the service type goes through
            ' Hex without padding: type 25 is written as "19" and type 1 as "1".
            elCH.SetAttribute("i", (String.Format("{0:x4}", wSat.SID)).ToLower)
            elCH.SetAttribute("n", wSat.NomeCanale)
            elCH.SetAttribute("t", Hex(wSat.TipoServ).ToLower)

            ' A PID is written only when it is zero or above, so -1 leaves the attribute out
            ' entirely.
            If wSat.VideoPid > -1 Then elCH.SetAttribute("v", (String.Format("{0:x4}", wSat.VideoPid)).ToLower())
            If wSat.AudioPid > -1 Then elCH.SetAttribute("a", (String.Format("{0:x4}", wSat.AudioPid)).ToLower())
            If wSat.PCRPid > -1 Then elCH.SetAttribute("p", (String.Format("{0:x4}", wSat.PCRPid)).ToLower())
            If wSat.PMTPid > -1 Then elCH.SetAttribute("pmt", (String.Format("{0:x4}", wSat.PMTPid)).ToLower())
            If wSat.TXTPid > -1 Then elCH.SetAttribute("tx", (String.Format("{0:x4}", wSat.TXTPid)).ToLower())
            If wSat.serv_HD > -1 Then elCH.SetAttribute("vt", Hex(wSat.serv_HD).ToLower)

            ' s, num and f are written in decimal with CStr.
            elCH.SetAttribute("s", CStr(wSat.serv_criptato))
            elCH.SetAttribute("num", CStr(wSat.ch_key))

            elCH.SetAttribute("f", CStr(wSat.f))

        Next
        elComment = xmlDoc.CreateComment("generated with eSettings+   by IxvoVo")
        ' The comment is placed before the root element, so it sits between the XML declaration
        ' and zapit.
        xmlDoc.InsertBefore(elComment, xmlDoc.DocumentElement)
        xmlDoc.Save(IO.Path.Combine(strFolder, sFileName))
    End Sub
#End Region
#Region "Write  File XML uBouquets Neutrino"

    ''' <summary>
    ''' Writes ubouquets.xml from w_tb_NeutrinoHD_uBouquets. A Bouquet element opens each time the
    ''' name differs from the previous row's, so rows must be grouped by bouquet name. The hidden
    ''' and locked values of the first row in each run apply to the whole bouquet.
    ''' </summary>
    Public Sub WriteUBouquetsNeutrino(strFolder As String)
        Dim wName As String = ""
        Dim xmlDoc As New XmlDocument()

        Const sFileName As String = "ubouquets.xml"
        Dim xmlDeclaration As XmlDeclaration
        Dim elComment As XmlComment

        Dim elRoot As XmlElement

        xmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "", String.Empty)
        xmlDoc.AppendChild(xmlDeclaration)
        Dim elBouq As XmlElement = Nothing
        Dim elCH As XmlElement = Nothing
        elRoot = xmlDoc.CreateElement("zapit")
        xmlDoc.AppendChild(elRoot)
        elRoot.SetAttribute("api", "4")

        For Each wEntry As NeutrinoHD_uBouquets In w_tb_NeutrinoHD_uBouquets
            If wEntry.name <> wName Then
                elBouq = xmlDoc.CreateElement("Bouquet")
                elRoot.AppendChild(elBouq)
                elBouq.SetAttribute("name", wEntry.name)
                elBouq.SetAttribute("hidden", wEntry.hidden.ToString)
                elBouq.SetAttribute("locked", wEntry.locked.ToString)
                wName = wEntry.name

            End If
            elCH = xmlDoc.CreateElement("S")
            elBouq.AppendChild(elCH)
            ' VB compares Nothing as equal to "", so a missing url also selects the DVB form. Web
            ' entries are written with only u and n; DVB entries carry the hex ids, position,
            ' frequency and lock flag.
            If wEntry.url = "" Then
                elCH.SetAttribute("i", (String.Format("{0:x4}", wEntry.SID)).ToLower)
                elCH.SetAttribute("n", wEntry.NomeCanale)
                elCH.SetAttribute("t", (String.Format("{0:x4}", wEntry.TID)).ToLower)
                elCH.SetAttribute("on", (String.Format("{0:x4}", wEntry.NID)).ToLower)
                elCH.SetAttribute("s", CStr(wEntry.position))
                elCH.SetAttribute("frq", CStr(wEntry.frequency))
                elCH.SetAttribute("l", CStr(wEntry.lock))

            Else
                elCH.SetAttribute("u", wEntry.url)
                elCH.SetAttribute("n", wEntry.NomeCanale)

            End If
        Next

        elComment = xmlDoc.CreateComment("generated with eSettings+   by IxvoVo")
        xmlDoc.InsertBefore(elComment, xmlDoc.DocumentElement)
        xmlDoc.Save(IO.Path.Combine(strFolder, sFileName))

    End Sub
#End Region
#Region "Write  File XML Bouquets Neutrino"

    ''' <summary>
    ''' Writes bouquets.xml, grouping consecutive rows with the same name into one Bouquet element,
    ''' like WriteUBouquetsNeutrino but always in the DVB form. Generic_to_NeutrinoHD orders these
    ''' rows by position and provider, so each bouquet name forms one run.
    ''' </summary>
    Public Sub WriteBouquetsNeutrino(strFolder As String)
        Dim wName As String = ""
        Dim xmlDoc As New XmlDocument()

        Const sFileName As String = "bouquets.xml"
        Dim xmlDeclaration As XmlDeclaration
        Dim elComment As XmlComment

        Dim elRoot As XmlElement

        xmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "", String.Empty)
        xmlDoc.AppendChild(xmlDeclaration)
        Dim elBouq As XmlElement = Nothing
        Dim elCH As XmlElement = Nothing
        elRoot = xmlDoc.CreateElement("zapit")
        xmlDoc.AppendChild(elRoot)
        elRoot.SetAttribute("api", "4")

        For Each wEntry As NeutrinoHD_Bouquets In w_tb_NeutrinoHD_Bouquets
            If wEntry.name <> wName Then
                elBouq = xmlDoc.CreateElement("Bouquet")
                elRoot.AppendChild(elBouq)
                elBouq.SetAttribute("name", wEntry.name)
                elBouq.SetAttribute("hidden", wEntry.hidden.ToString)
                elBouq.SetAttribute("locked", wEntry.locked.ToString)
                wName = wEntry.name

            End If
            elCH = xmlDoc.CreateElement("S")
            elBouq.AppendChild(elCH)

            elCH.SetAttribute("i", (String.Format("{0:x4}", wEntry.SID)).ToLower)
            elCH.SetAttribute("n", wEntry.NomeCanale)
            elCH.SetAttribute("t", (String.Format("{0:x4}", wEntry.TID)).ToLower)
            elCH.SetAttribute("on", (String.Format("{0:x4}", wEntry.NID)).ToLower)
            elCH.SetAttribute("s", CStr(wEntry.position))
            elCH.SetAttribute("frq", CStr(wEntry.frequency))
            elCH.SetAttribute("l", CStr(wEntry.lock))
        Next

        elComment = xmlDoc.CreateComment("generated with eSettings+   by IxvoVo")
        xmlDoc.InsertBefore(elComment, xmlDoc.DocumentElement)
        xmlDoc.Save(IO.Path.Combine(strFolder, sFileName))

    End Sub
#End Region
#Region "Write  File XML Satellites Neutrino"

    ''' <summary>
    ''' Writes satellites.xml from the non-terrestrial rows of w_tb_NeutrinoHD_Satellites. Each run
    ''' of equal positions becomes one sat element, named and flagged after the first row in the
    ''' run, with one transponder element per row. Generic_to_NeutrinoHD sorts by position and
    ''' frequency, which keeps each position in one run.
    ''' </summary>
    Public Sub WriteSatellitesNeutrino(strFolder As String)
        Dim xmlDoc As New XmlDocument()
        Const sFileName As String = "satellites.xml"

        Dim xmlDeclaration As XmlDeclaration

        Dim elComment As XmlComment

        ' Because the declaration names iso-8859-1, XmlDocument.Save encodes the file in that
        ' character set. Names outside it are written as character references.
        xmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "iso-8859-1", String.Empty)
        xmlDoc.AppendChild(xmlDeclaration)

        Dim elSats As XmlElement = xmlDoc.CreateElement("satellites")
        xmlDoc.AppendChild(elSats)

        ' -99999 matches no stored position, so the first row always opens a sat element.
        Dim pos As Integer = -99999
        Dim elSat As XmlElement = Nothing

        ' Rows at 3584 are excluded here; WriteTerrestrialNeutrino writes them.
        For Each wPiatto As NeutrinoHD_Satellites In (From tb1 In w_tb_NeutrinoHD_Satellites Where tb1.position <> 3584)
            If wPiatto.position <> pos Then
                elSat = xmlDoc.CreateElement("sat")
                elSats.AppendChild(elSat)
                elSat.SetAttribute("name", wPiatto.Name)
                elSat.SetAttribute("flags", wPiatto.flags.ToString)
                elSat.SetAttribute("position", wPiatto.position.ToString)
                pos = wPiatto.position
            End If
            Dim elTransponder As XmlElement = xmlDoc.CreateElement("transponder")
            elSat.AppendChild(elTransponder)
            elTransponder.SetAttribute("frequency", wPiatto.frequency.ToString)
            elTransponder.SetAttribute("symbol_rate", wPiatto.symbol_rate.ToString)
            elTransponder.SetAttribute("polarization", wPiatto.polarization.ToString)
            elTransponder.SetAttribute("fec_inner", wPiatto.fec_inner.ToString)
            elTransponder.SetAttribute("modulation", wPiatto.modulation.ToString)
            elTransponder.SetAttribute("system", wPiatto.system.ToString)

        Next
        elComment = xmlDoc.CreateComment("generated with eSettings+   by IxvoVo")
        xmlDoc.InsertBefore(elComment, xmlDoc.DocumentElement)
        xmlDoc.Save(IO.Path.Combine(strFolder, sFileName))
    End Sub
#End Region
#Region "Write  File XML Terrestrial Neutrino"

    ''' <summary>
    ''' Writes terrestrial.xml under a locations root from the rows at position 3584.
    ''' </summary>
    Public Sub WriteTerrestrialNeutrino(strFolder As String)
        Dim xmlDoc As New XmlDocument()
        Const sFileName As String = "terrestrial.xml"

        Dim xmlDeclaration As XmlDeclaration

        Dim elComment As XmlComment

        xmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "iso-8859-1", String.Empty)
        xmlDoc.AppendChild(xmlDeclaration)

        Dim elSats As XmlElement = xmlDoc.CreateElement("locations")
        xmlDoc.AppendChild(elSats)

        Dim pos As Integer = -99999
        Dim elSat As XmlElement = Nothing
        ' Every selected row has position 3584, so pos changes only on the first row. All
        ' terrestrial transponders therefore go under a single terrestrial element, named and
        ' flagged after the first row.
        For Each wPiatto As NeutrinoHD_Satellites In (From tb1 In w_tb_NeutrinoHD_Satellites Where tb1.position = 3584)
            If wPiatto.position <> pos Then
                elSat = xmlDoc.CreateElement("terrestrial")
                elSats.AppendChild(elSat)
                elSat.SetAttribute("name", wPiatto.Name)
                elSat.SetAttribute("flags", wPiatto.flags.ToString)
                pos = wPiatto.position
            End If
            Dim elTransponder As XmlElement = xmlDoc.CreateElement("transponder")
            elSat.AppendChild(elTransponder)
            elTransponder.SetAttribute("frequency", wPiatto.frequency.ToString)
            elTransponder.SetAttribute("bandwidth", wPiatto.bandwidth.ToString)
            elTransponder.SetAttribute("constellation", wPiatto.constellation.ToString)
            elTransponder.SetAttribute("transmission_mode", wPiatto.transmission_mode.ToString)
            elTransponder.SetAttribute("code_rate_HP", wPiatto.code_rate_HP.ToString)
            elTransponder.SetAttribute("code_rate_LP", wPiatto.code_rate_LP.ToString)
            elTransponder.SetAttribute("guard_interval", wPiatto.guard_interval.ToString)
            elTransponder.SetAttribute("hierarchy", wPiatto.hierarchy.ToString)
        Next

        elComment = xmlDoc.CreateComment("generated with eSettings+   by IxvoVo")
        xmlDoc.InsertBefore(elComment, xmlDoc.DocumentElement)
        xmlDoc.Save(IO.Path.Combine(strFolder, sFileName))
    End Sub
#End Region
#Region "Write  File XML Services Webtv Neutrino"

    ''' <summary>
    ''' Writes webtv.xml with one webtv element per row of w_tb_NeutrinoHD_webtv, in list order.
    ''' </summary>
    Public Sub WriteWebTVNeutrino(strFolder As String)
        Dim xmlDoc As New XmlDocument()
        Const sFileName As String = "webtv.xml"

        Dim xmlDeclaration As XmlDeclaration

        Dim elComment As XmlComment

        xmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "", String.Empty)
        xmlDoc.AppendChild(xmlDeclaration)

        Dim elWebtvs As XmlElement = xmlDoc.CreateElement("webtvs")
        xmlDoc.AppendChild(elWebtvs)

        For Each wWebtv As NeutrinoHD_webtv In w_tb_NeutrinoHD_webtv
            Dim elWebtv As XmlElement = xmlDoc.CreateElement("webtv")
            elWebtvs.AppendChild(elWebtv)
            elWebtv.SetAttribute("title", wWebtv.title)
            elWebtv.SetAttribute("urlkey", wWebtv.urlkey.ToString)
            elWebtv.SetAttribute("url", wWebtv.url)
            elWebtv.SetAttribute("description", wWebtv.description)
            ' Every entry gets type "0". The row type has no field for this value.
            elWebtv.SetAttribute("type", "0")
        Next

        elComment = xmlDoc.CreateComment("generated with eSettings+   by IxvoVo")
        xmlDoc.InsertBefore(elComment, xmlDoc.DocumentElement)
        xmlDoc.Save(IO.Path.Combine(strFolder, sFileName))

    End Sub
#End Region


#Region "Neutrino to Generici"
    ''' <summary>
    ''' Builds the generic tables from the working lists in three passes: transponders into
    ''' w_tb_ListaSatelliti, services and web TV into w_tb_ListaCanaliGenerali, and user favourites
    ''' into w_tb_ListaPreferiti. The order of the passes matters, because favourites are matched
    ''' against the channel ids and satPos values produced by the second pass. Each generic table is
    ''' cleared just before its pass, so a repeat call rebuilds the tables rather than adding to
    ''' them.
    ''' </summary>
    Public Function NeutrinoHD_to_Generic() As Boolean

        w_tb_ListaSatelliti.Clear()
        Dim nSat As Integer = 0
        Dim SatPos As Integer = -1
        Dim NID As Integer = -1
        Dim TID As Integer = -1
        Dim frequency As Integer = -1

        ' Services are sorted by position, frequency, TID and NID, and one satellite row is
        ' emitted each time that key differs from the previous one. Example: three services on
        ' 192/11766/TID 1/NID 1 and one on 192/11778 give two rows, with ids 0 and 1.
        For Each tb_ch In (From tb1 In w_tb_NeutrinoHD_Services Order By tb1.position, tb1.frequency, tb1.TID, tb1.NID)
            With tb_ch
                If SatPos <> .position Or .frequency <> frequency Or TID <> .TID Or NID <> .NID Then
                    Dim tb_sat As New ListaSatelliti
                    tb_sat.id = nSat
                    tb_sat.SatName = .nomeSatellite
                    ' Every entry gets the same flags and the same universal-LNB settings
                    ' (9750/10600, 12 V on, no 22 kHz, no tone burst). None of these come from the
                    ' Neutrino data.
                    tb_sat.flags = 9
                    ' Terrestrial position 3584 becomes 8888 in the generic tables, and
                    ' Generic_to_NeutrinoHD maps it back.
                    tb_sat.position = If(.position = 3584, 8888, .position)
                    tb_sat.frequency = CInt(.frequency)
                    tb_sat.symbol_rate = .symbol_rate
                    tb_sat.lnb_power = 0
                    tb_sat.lnb_type = "Universal"
                    tb_sat.toneburst = False
                    tb_sat.k22 = False
                    tb_sat.v12 = True
                    tb_sat.lnb_low = 9750
                    tb_sat.lnb_high = 10600
                    tb_sat.TID = .TID
                    tb_sat.NID = .NID

                    If .position <> 3584 Then
                        tb_sat.inversion = "AUTO"
                        tb_sat.pilot = String.Empty
                        tb_sat.rolloff = String.Empty
                        ' First raises an exception when no row has the key, so each polarization
                        ' and FEC value read must appear in its wtb_NeutrinoHD_* table.
                        tb_sat.polarization = (From tb_ch1 In wtb_NeutrinoHD_pol Where tb_ch1.key = tb_ch.polarization).First.Descrizione
                        ' The FEC key also decides system and modulation. Keys 0–9 mean
                        ' DVB-S/QPSK, 10–18 mean DVB-S2/QPSK, and 19 or more mean DVB-S2/8PSK. For
                        ' example, fec_inner 12 gives DVB-S2 with QPSK.
                        If tb_ch.fec_inner < 10 Then
                            tb_sat.fec_inner = (From tb_ch1 In wtb_NeutrinoHD_FEC Where tb_ch1.key = tb_ch.fec_inner).First.Descrizione
                            tb_sat.system = "DVB-S"
                            tb_sat.modulation = "QPSK"
                        ElseIf tb_ch.fec_inner < 19 Then
                            tb_sat.fec_inner = (From tb_ch1 In wtb_NeutrinoHD_FEC Where tb_ch1.key = tb_ch.fec_inner).First.Descrizione
                            tb_sat.system = "DVB-S2"
                            tb_sat.modulation = "QPSK"
                        Else
                            tb_sat.fec_inner = (From tb_ch1 In wtb_NeutrinoHD_FEC Where tb_ch1.key = tb_ch.fec_inner).First.Descrizione
                            tb_sat.system = "DVB-S2"
                            tb_sat.modulation = "8PSK"

                        End If
                    Else

                        ' Terrestrial rows take their descriptions from the DVB-T tables, and each
                        ' key must be present or First throws.
                        tb_sat.BandWidth = (From wdata As tabellaDati In wtb_NeutrinoHD_BandWidth Where wdata.key = tb_ch.band).First.Descrizione
                        tb_sat.CodeRateHP = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateHP Where wdata.key = tb_ch.HP).First.Descrizione
                        tb_sat.CodeRateLP = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateLP Where wdata.key = tb_ch.LP).First.Descrizione
                        tb_sat.TrasmissionMode = (From wdata As tabellaDati In wtb_NeutrinoHD_TrasmissionMode Where wdata.key = tb_ch.transMode).First.Descrizione
                        tb_sat.GuardInterval = (From wdata As tabellaDati In wtb_NeutrinoHD_GuardInterval Where wdata.key = tb_ch.guard).First.Descrizione
                        tb_sat.HierarchyInformation = (From wdata As tabellaDati In wtb_NeutrinoHD_HierarchyInfo Where wdata.key = tb_ch.hierarchy).First.Descrizione

                        tb_sat.MODD = 2
                        tb_sat.TpFTAflag = "0"
                    End If
                    w_tb_ListaSatelliti.Add(tb_sat)
                    nSat += 1
                    SatPos = .position
                    frequency = CInt(.frequency)
                    TID = .TID
                    NID = .NID
                End If
            End With

        Next

        ' When any web TV exists, one extra IPTV satellite row at position 9999 is added, with id
        ' nSat following the last transponder row.
        If w_tb_NeutrinoHD_webtv.Count > 0 Then
            Dim tb_sat As New ListaSatelliti
            tb_sat.id = nSat
            tb_sat.SatName = "IPTV"
            tb_sat.position = 9999
            tb_sat.TID = -1
            tb_sat.NID = -1
            w_tb_ListaSatelliti.Add(tb_sat)
        End If

        ' Channel ids start at 1 and continue through the web TV channels added after the
        ' services. Favourites and Generic_to_NeutrinoHD refer to channels by this id.
        Dim wTotali = 1
        w_tb_ListaCanaliGenerali.Clear()
        ' Services are joined to provider bouquets on SID, TID, NID, and position against the
        ' bouquet's "s" value. Take(1) keeps only the first matching bouquet, so a service listed
        ' in several bouquets still gives one channel, named after the first, less the "[19.2E] "
        ' that Generic_to_NeutrinoHD puts before it. A service in no bouquet gets an empty provider
        ' and lock False.
        For Each no_servizio In (From tb1 In w_tb_NeutrinoHD_Services _
                                 Group Join tb2 In w_tb_NeutrinoHD_Bouquets _
                                 On tb1.SID Equals tb2.SID And tb1.TID Equals tb2.TID And tb1.NID Equals tb2.NID And tb1.position Equals tb2.position _
                                 Into tbList = Group _
                                 Distinct _
                                 From tb3 In tbList.DefaultIfEmpty.Take(1) _
                                 Select tb_ch = tb1, _
                                        providerName = If(tb3 Is Nothing, "", Text.RegularExpressions.Regex.Replace(tb3.name, "^\[(\d+\.\d[EW]|DVB-T)\] ", "")), _
                                        lock = If(tb3 Is Nothing, False, tb3.lock))

            Dim tb_ListaCanali As New ListaCanali
            tb_ListaCanali.id = wTotali
            tb_ListaCanali.typeCanale = 0

            ' The service type decides the channel kind. Types 2, 7 and 10 become radio (1); types
            ' 9, 13–16 and anything above 27 become data (2); everything else stays TV (0).
            ' Example: type 31 gives data.
            If no_servizio.tb_ch.TipoServ = 2 Or no_servizio.tb_ch.TipoServ = 7 Or no_servizio.tb_ch.TipoServ = 10 Then tb_ListaCanali.typeCanale = 1
            If no_servizio.tb_ch.TipoServ = 9 Or no_servizio.tb_ch.TipoServ = 13 Or no_servizio.tb_ch.TipoServ = 14 Or no_servizio.tb_ch.TipoServ = 15 Or no_servizio.tb_ch.TipoServ = 16 _
            Or no_servizio.tb_ch.TipoServ > 27 Then tb_ListaCanali.typeCanale = 2

            tb_ListaCanali.NameSpaces = ""
            tb_ListaCanali.NomeCanale = no_servizio.tb_ch.NomeCanale
            tb_ListaCanali.Provider = no_servizio.providerName
            tb_ListaCanali.NomeSatellite = no_servizio.tb_ch.nomeSatellite
            tb_ListaCanali.TID = no_servizio.tb_ch.TID
            tb_ListaCanali.NID = no_servizio.tb_ch.NID
            tb_ListaCanali.SID = no_servizio.tb_ch.SID
            tb_ListaCanali.frequency = CInt(no_servizio.tb_ch.frequency)
            tb_ListaCanali.SymRate = CInt(no_servizio.tb_ch.symbol_rate)
            ' Polarization and FEC are looked up for terrestrial services as well, so their keys
            ' (usually 0 from an unset TS attribute) must exist in those tables too.
            tb_ListaCanali.Polarization = (From wdata As tabellaDati In wtb_NeutrinoHD_pol Where wdata.key = no_servizio.tb_ch.polarization).First.Descrizione
            tb_ListaCanali.FEC = (From wdata As tabellaDati In wtb_NeutrinoHD_FEC Where wdata.key = no_servizio.tb_ch.fec_inner).First.Descrizione
            tb_ListaCanali.satPos = If(no_servizio.tb_ch.position = 3584, 8888, no_servizio.tb_ch.position)

            ' Terrestrial channels take their modulation from constellation and their standard
            ' from the system table. Satellite channels derive standard and modulation from the
            ' FEC key, with the same ranges as the transponder pass above.
            If tb_ListaCanali.satPos = 8888 Then

                tb_ListaCanali.BandWidth = (From wdata As tabellaDati In wtb_NeutrinoHD_BandWidth Where wdata.key = no_servizio.tb_ch.band).First.Descrizione
                tb_ListaCanali.CodeRateHP = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateHP Where wdata.key = no_servizio.tb_ch.HP).First.Descrizione
                tb_ListaCanali.CodeRateLP = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateLP Where wdata.key = no_servizio.tb_ch.LP).First.Descrizione
                tb_ListaCanali.Modulation = (From wdata As tabellaDati In wtb_NeutrinoHD_Modulazione Where wdata.key = no_servizio.tb_ch.constellation).First.Descrizione
                tb_ListaCanali.TrasmissionMode = (From wdata As tabellaDati In wtb_NeutrinoHD_TrasmissionMode Where wdata.key = no_servizio.tb_ch.transMode).First.Descrizione
                tb_ListaCanali.GuardInterval = (From wdata As tabellaDati In wtb_NeutrinoHD_GuardInterval Where wdata.key = no_servizio.tb_ch.guard).First.Descrizione
                tb_ListaCanali.HierarchyInformation = (From wdata As tabellaDati In wtb_NeutrinoHD_HierarchyInfo Where wdata.key = no_servizio.tb_ch.hierarchy).First.Descrizione
                tb_ListaCanali.StandardTrasm = (From wdata As tabellaDati In wtb_NeutrinoHD_StandardTrasm Where wdata.key = no_servizio.tb_ch.system).First.Descrizione
                tb_ListaCanali.MODD = -1
                tb_ListaCanali.TpFTAflag = ""

            Else
                tb_ListaCanali.Inversion = (From wdata As tabellaDati In wtb_NeutrinoHD_Inversion Where wdata.key = no_servizio.tb_ch.inv).First.Descrizione
                tb_ListaCanali.TrasponderFlag = 0
                tb_ListaCanali.RollOff = ""
                tb_ListaCanali.pilot = ""
                If no_servizio.tb_ch.fec_inner < 10 Then
                    tb_ListaCanali.StandardTrasm = "DVB-S"
                    tb_ListaCanali.Modulation = "QPSK"
                ElseIf no_servizio.tb_ch.fec_inner < 19 Then
                    tb_ListaCanali.StandardTrasm = "DVB-S2"
                    tb_ListaCanali.Modulation = "QPSK"
                Else
                    tb_ListaCanali.StandardTrasm = "DVB-S2"
                    tb_ListaCanali.Modulation = "8PSK"
                End If

            End If

            tb_ListaCanali.VPID = no_servizio.tb_ch.VideoPid
            tb_ListaCanali.PCRPID = no_servizio.tb_ch.PCRPid
            tb_ListaCanali.AC3PID = -1
            tb_ListaCanali.PMTPID = no_servizio.tb_ch.PMTPid
            tb_ListaCanali.VType = ""
            tb_ListaCanali.AudioChannel = -1
            tb_ListaCanali.AC3Delay = -1
            tb_ListaCanali.PCMDelay = -1
            tb_ListaCanali.SubtitlePID = -1
            tb_ListaCanali.TeletextPID = no_servizio.tb_ch.TXTPid
            tb_ListaCanali.SFlags = 0
            tb_ListaCanali.ServiceNumber = 0
            tb_ListaCanali.Servicetype = no_servizio.tb_ch.TipoServ
            tb_ListaCanali.Audio_num = 1
            ' The audio PID is stored as a ;-terminated list with one entry, for example "257;".
            ' Generic_to_NeutrinoHD splits on ";" and takes the first item.
            tb_ListaCanali.Audio_pid = no_servizio.tb_ch.AudioPid.ToString & ";"
            tb_ListaCanali.Audio_type = ";"
            tb_ListaCanali.Audio_Lang = ";"
            ' The Neutrino flags are compared with 1, so any other value, including 0 from a
            ' missing attribute, maps to False.
            tb_ListaCanali.HD = no_servizio.tb_ch.serv_HD = 1
            tb_ListaCanali.criptato = no_servizio.tb_ch.serv_criptato = 1
            tb_ListaCanali.dati = tb_ListaCanali.typeCanale = 2
            tb_ListaCanali.blocked = False
            tb_ListaCanali.lock = CBool(no_servizio.lock)
            tb_ListaCanali.newServ = False
            tb_ListaCanali.radio = tb_ListaCanali.typeCanale = 1
            tb_ListaCanali.skip = False
            ' tunerA is set only for terrestrial channels. tunerB is set for any satPos of 8888 or
            ' above.
            tb_ListaCanali.tunerA = tb_ListaCanali.satPos = 8888
            tb_ListaCanali.tunerB = tb_ListaCanali.satPos >= 8888
            tb_ListaCanali.TV = If(tb_ListaCanali.typeCanale = 0, True, False)
            tb_ListaCanali.bNoSDT = False
            tb_ListaCanali.bNoPMT = False

            w_tb_ListaCanaliGenerali.Add(tb_ListaCanali)
            wTotali += 1

        Next

        ' Web TV entries become channels at satPos 9999 whose SID is the urlkey. Their ids
        ' continue the count from the services.
        For Each xwebtv As NeutrinoHD_webtv In w_tb_NeutrinoHD_webtv
            With xwebtv

                Dim tb_ch As New ListaCanali
                tb_ch.id = wTotali
                tb_ch.url = .url
                tb_ch.IPTV = True
                tb_ch.satPos = 9999
                tb_ch.SID = .urlkey
                tb_ch.NameSpaces = "00000000"
                tb_ch.NomeSatellite = "IPTV"
                tb_ch.typeCanale = 0
                tb_ch.radio = False
                tb_ch.TV = False
                tb_ch.dati = False
                tb_ch.NomeCanale = .title
                tb_ch.Servicetype = 0
                w_tb_ListaCanaliGenerali.Add(tb_ch)
                wTotali += 1
            End With
        Next

        ' Favourites are emitted as a header row per bouquet followed by its channels. ID_bq
        ' counts bouquets and ID_pr numbers every row, headers included.
        Dim wbouquetNomePrecedente As String = ""
        Dim ID_bq As Integer = -1
        Dim ID_pr As Integer = -1

        w_tb_ListaPreferiti.Clear()

        ' User favourites are matched to channels on SID, TID, NID, the channel name, and the
        ' position converted to the generic 8888 form. There is no Take(1), so a favourite that
        ' matches several channels can yield a row for each match.
        For Each no_ubouquet In (From tb1 In w_tb_NeutrinoHD_uBouquets _
                                 Group Join tb2 In w_tb_ListaCanaliGenerali _
                                 On tb1.SID Equals tb2.SID And tb1.TID Equals tb2.TID And tb1.NID Equals tb2.NID And If(tb1.position = 3584, 8888, tb1.position) Equals tb2.satPos And tb1.NomeCanale Equals tb2.NomeCanale _
                                 Into tbList = Group _
                                 Distinct _
                                 From tb3 In tbList.DefaultIfEmpty _
                                 Select tb_pr = tb1, tb_ch = tb3)

            ' A new header row is added whenever the bouquet name differs from the previous
            ' favourite's. Rows of one bouquet must therefore be consecutive in
            ' w_tb_NeutrinoHD_uBouquets. The header's idChannel of -1 is what
            ' Generic_to_NeutrinoHD skips.
            If no_ubouquet.tb_pr.name <> wbouquetNomePrecedente Then
                Dim tb_pr As New ListaPreferiti
                ID_bq += 1
                ID_pr += 1
                tb_pr.IDBouquet = ID_bq
                tb_pr.IDPreferiti = ID_pr
                tb_pr.idChannel = -1
                tb_pr.satPos = -1
                tb_pr.NomeSatellite = -1
                tb_pr.BouquetName = no_ubouquet.tb_pr.name
                tb_pr.CanaleName = ""
                tb_pr.TypeBouquet = 0
                tb_pr.SID = -1
                tb_pr.FavoriteType = -1

                wbouquetNomePrecedente = no_ubouquet.tb_pr.name
                w_tb_ListaPreferiti.Add(tb_pr)
            End If
            ' An unmatched favourite is kept only when ReaduBouquetsNeutrino tagged it as web TV
            ' (position 9999). Unmatched DVB favourites are dropped.
            If no_ubouquet.tb_ch Is Nothing Then
                If no_ubouquet.tb_pr.position = 9999 Then
                    Dim tb_pr As New ListaPreferiti
                    ID_pr += 1
                    tb_pr.IDBouquet = ID_bq
                    tb_pr.IDPreferiti = ID_pr
                    ' Find must locate a web TV channel with the same url, which means the url
                    ' must also appear in the webtv rows turned into channels above.
                    tb_pr.idChannel = (w_tb_ListaCanaliGenerali.Find(Function(f) f.url = no_ubouquet.tb_pr.url)).id
                    tb_pr.satPos = 9999
                    tb_pr.NomeSatellite = "IPTV"
                    tb_pr.BouquetName = no_ubouquet.tb_pr.name
                    tb_pr.CanaleName = no_ubouquet.tb_pr.NomeCanale
                    tb_pr.TypeBouquet = 0
                    tb_pr.SID = no_ubouquet.tb_pr.SID
                    ' Web TV favourites get FavoriteType 4097, while matched DVB favourites get 1.
                    tb_pr.FavoriteType = 4097
                    w_tb_ListaPreferiti.Add(tb_pr)
                End If
            Else
                ' A matched DVB favourite takes its id, position, satellite name, SID and display
                ' name from the generic channel, not from the ubouquets row.
                Dim tb_prC As New ListaPreferiti
                ID_pr += 1

                tb_prC.IDBouquet = ID_bq
                tb_prC.IDPreferiti = ID_pr
                tb_prC.idChannel = no_ubouquet.tb_ch.id
                tb_prC.satPos = no_ubouquet.tb_ch.satPos
                tb_prC.NomeSatellite = no_ubouquet.tb_ch.NomeSatellite

                tb_prC.BouquetName = no_ubouquet.tb_pr.name
                tb_prC.CanaleName = no_ubouquet.tb_ch.NomeCanale
                tb_prC.TypeBouquet = 0
                tb_prC.SID = no_ubouquet.tb_ch.SID
                tb_prC.FavoriteType = 1
                w_tb_ListaPreferiti.Add(tb_prC)

            End If

        Next

    End Function
#End Region
#Region "Generic to Neutrino "

    ''' <summary>
    ''' Fills the Neutrino working lists from the generic tables: transponders, user bouquets from
    ''' favourites, one provider-bouquet row per channel, services, and web TV. It only appends, so
    ''' the working lists must be empty beforehand if the export should hold only this data. The
    ''' generic 8888 becomes 3584 everywhere, and 9999 entries go only to the webtv list.
    ''' </summary>
    Public Function Generic_to_NeutrinoHD() As Boolean
        Dim whdtv As Boolean = False
        ' The IPTV row at 9999 is skipped. Sorting by position and frequency keeps each position
        ' in one run, as WriteSatellitesNeutrino needs.
        For Each tb_sat In (From tb1 In w_tb_ListaSatelliti Where tb1.position <> 9999 Order By tb1.position, tb1.frequency)
            With tb_sat
                Dim sat_neutrino As New NeutrinoHD_Satellites
                Dim wRec As Object
                sat_neutrino.Name = .SatName
                ' Terrestrial transponders get flags 5 and every other position gets 0.
                sat_neutrino.flags = If(.position = 8888, 5, 0)
                sat_neutrino.position = If(.position = 8888, 3584, .position)
                sat_neutrino.frequency = CUInt(.frequency)
                sat_neutrino.symbol_rate = CInt(.symbol_rate)
                If tb_sat.position <> 8888 Then

                    ' The FEC description alone is ambiguous across systems, so the key range is
                    ' chosen first. DVB-S searches keys below 10, DVB-S2 with QPSK searches 10–18,
                    ' and other modulations search 19 and above. Example: "2/3" on DVB-S2/QPSK
                    ' takes the key for "2/3" that lies in 10–18.
                    If tb_sat.system = "DVB-S" Then
                        wRec = (From tb_ch1 In wtb_NeutrinoHD_FEC Where tb_ch1.Descrizione = tb_sat.fec_inner And tb_ch1.key < 10).FirstOrDefault
                        ' When no row matches, FirstOrDefault gives Nothing and the key falls back
                        ' to 0. wRec is an Object, so .key is resolved at run time.
                        sat_neutrino.fec_inner = CByte(If(wRec Is Nothing, 0, wRec.key))
                    ElseIf tb_sat.modulation = "QPSK" Then
                        wRec = (From tb_ch1 In wtb_NeutrinoHD_FEC Where tb_ch1.Descrizione = tb_sat.fec_inner And (tb_ch1.key > 9 And tb_ch1.key < 19)).FirstOrDefault
                        sat_neutrino.fec_inner = CByte(If(wRec Is Nothing, 0, wRec.key))
                    Else
                        wRec = (From tb_ch1 In wtb_NeutrinoHD_FEC Where tb_ch1.Descrizione = tb_sat.fec_inner And tb_ch1.key > 18).FirstOrDefault
                        sat_neutrino.fec_inner = CByte(If(wRec Is Nothing, 0, wRec.key))
                    End If
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_pol Where wdata.Descrizione = tb_sat.polarization).FirstOrDefault
                    sat_neutrino.polarization = CByte(If(wRec Is Nothing, 0, wRec.key))
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_StandardTrasm Where wdata.Descrizione = tb_sat.system).FirstOrDefault
                    sat_neutrino.system = CByte(If(wRec Is Nothing, 0, wRec.key))
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_Modulazione Where wdata.Descrizione = tb_sat.modulation).FirstOrDefault
                    ' An unknown modulation gives 6, and a table key of -1 is written as 1.
                    sat_neutrino.modulation = CByte(If(wRec Is Nothing, 6, If(wRec.key = -1, 1, wRec.key)))
                Else
                    ' Each DVB-T value falls back to a fixed key when its description is not in
                    ' the table: bandwidth 3, both code rates 9, guard 4, hierarchy 0,
                    ' transmission mode 2.
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_BandWidth Where wdata.Descrizione = tb_sat.BandWidth).FirstOrDefault
                    sat_neutrino.bandwidth = CByte(If(wRec Is Nothing, 3, wRec.key))
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateHP Where wdata.Descrizione = tb_sat.CodeRateHP).FirstOrDefault
                    sat_neutrino.code_rate_HP = CByte(If(wRec Is Nothing, 9, wRec.key))
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateLP Where wdata.Descrizione = tb_sat.CodeRateLP).FirstOrDefault
                    sat_neutrino.code_rate_LP = CByte(If(wRec Is Nothing, 9, wRec.key))
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_GuardInterval Where wdata.Descrizione = tb_sat.GuardInterval).FirstOrDefault
                    sat_neutrino.guard_interval = CByte(If(wRec Is Nothing, 4, wRec.key))
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_HierarchyInfo Where wdata.Descrizione = tb_sat.HierarchyInformation).FirstOrDefault
                    sat_neutrino.hierarchy = CByte(If(wRec Is Nothing, 0, wRec.key))
                    wRec = (From wdata As tabellaDati In wtb_NeutrinoHD_TrasmissionMode Where wdata.Descrizione = tb_sat.TrasmissionMode).FirstOrDefault
                    sat_neutrino.transmission_mode = CByte(If(wRec Is Nothing, 2, wRec.key))
                End If

                w_tb_NeutrinoHD_Satellites.Add(sat_neutrino)
            End With

        Next

        ' Each favourite is joined to at most one generic channel by id. Headers have idChannel -1
        ' and therefore no channel.
        For Each PrefM In From tb1 In w_tb_ListaPreferiti _
                          Group Join tb2 In w_tb_ListaCanaliGenerali On tb1.idChannel Equals tb2.id _
                          Into tbList = Group _
                          Distinct _
                          From tb3 In tbList.DefaultIfEmpty.Take(1) _
                          Select tb_pref = tb1, tb_ch = tb3

            ' Header rows are skipped. The bouquet name is already carried on each channel row,
            ' and WriteUBouquetsNeutrino groups on it.
            If PrefM.tb_pref.idChannel <> -1 Then
                Dim tb_neutrino As New NeutrinoHD_uBouquets
                tb_neutrino.name = PrefM.tb_pref.BouquetName
                tb_neutrino.hidden = 0
                tb_neutrino.locked = 0
                tb_neutrino.SID = CUShort(PrefM.tb_pref.SID)
                tb_neutrino.NomeCanale = PrefM.tb_pref.CanaleName
                ' A TID or NID of -1 in the generic data is written as 0.
                tb_neutrino.TID = If(PrefM.tb_ch.TID = -1, 0, PrefM.tb_ch.TID)
                tb_neutrino.NID = If(PrefM.tb_ch.NID = -1, 0, PrefM.tb_ch.NID)
                tb_neutrino.position = If(PrefM.tb_pref.satPos = 8888, 3584, PrefM.tb_pref.satPos)
                wCampoSingle = PrefM.tb_ch.frequency
                ' Generic frequencies are scaled down for bouquet rows: a satellite 11766000
                ' becomes 11766, and a terrestrial 4820000 becomes 48200. Math.Truncate drops any
                ' remainder.
                tb_neutrino.frequency = CUInt(If(PrefM.tb_pref.satPos = 8888, Math.Truncate(wCampoSingle / 100), Math.Truncate(wCampoSingle / 1000)))
                tb_neutrino.lock = CByte(If(PrefM.tb_ch.lock = True, 1, 0))
                ' The channel url decides in WriteUBouquetsNeutrino whether the favourite is
                ' written as web TV or as DVB.
                tb_neutrino.url = PrefM.tb_ch.url
                w_tb_NeutrinoHD_uBouquets.Add(tb_neutrino)
            End If
        Next

        ' Provider bouquets are built from every non-web channel, sorted by position and provider.
        ' Each provider at a position then forms one consecutive run, which WriteBouquetsNeutrino
        ' turns into one Bouquet element.
        Dim wcElenco = From f In w_tb_ListaCanaliGenerali Where f.satPos <> 9999 Order By f.satPos, f.Provider
        For Each wcanale In wcElenco
            With wcanale
                Dim tb_neutrino As New NeutrinoHD_Bouquets
                ' The bouquet name gets a position prefix, which NeutrinoHD_to_Generic strips with
                ' its regex. 192 gives "[19.2E] ", -50 gives "[5.0W] ", and 8888 gives "[DVB-T] ".
                Dim wPrefisso As String = If(.satPos = 8888, "[DVB-T] ", (Math.Abs(.satPos) / 10).ToString("[##0.0" & If(.satPos < 0, "W] ", "E] "), System.Globalization.CultureInfo.InvariantCulture))
                ' A channel with an empty provider falls into a bouquet named with the prefix
                ' followed by msg049.
                tb_neutrino.name = If(.Provider = "", wPrefisso & msg049, wPrefisso & .Provider)
                tb_neutrino.hidden = 0
                tb_neutrino.locked = 0

                tb_neutrino.SID = CUShort(.SID)
                tb_neutrino.NomeCanale = .NomeCanale
                tb_neutrino.TID = If(.TID = -1, 0, .TID)
                tb_neutrino.NID = If(.NID = -1, 0, .NID)
                tb_neutrino.position = If(.satPos = 8888, 3584, .satPos)
                wCampoSingle = .frequency
                tb_neutrino.frequency = CUInt(If(.satPos = 8888, Math.Truncate(wCampoSingle / 100), Math.Truncate(wCampoSingle / 1000)))
                tb_neutrino.lock = CByte(If(.lock = True, 1, 0))

                w_tb_NeutrinoHD_Bouquets.Add(tb_neutrino)
            End With

        Next

        'Channel Neutrino
        Dim wlistChannels = From f In w_tb_ListaCanaliGenerali Where f.satPos <> 9999

        ' Services are produced in the order of w_tb_ListaCanaliGenerali without sorting.
        ' WriteServicesNeutrino groups by changes between rows, so channels of one position and
        ' transponder should already be adjacent in that list.
        For Each wcanale In wlistChannels
            Dim tb_service As New NeutrinoHD_Services
            Dim wRecCh As Object
            With wcanale
                tb_service.nomeSatellite = .NomeSatellite

                tb_service.position = If(.satPos = 8888, 3584, .satPos)
                ' Every exported service gets -1 for diseqc and uncommited, so the sat element
                ' written for it carries -1 for both.
                tb_service.diseqc = -1
                tb_service.uncommited = -1
                tb_service.TID = CUShort(If(.TID = -1, 0, .TID))
                tb_service.NID = CUShort(If(.NID = -1, 0, .NID))
                ' Unlike the bouquet rows, the service frequency is copied unscaled.
                tb_service.frequency = CUInt(.frequency)
                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_Inversion Where wdata.Descrizione = .Inversion).FirstOrDefault
                ' An unknown inversion falls back to key 2.
                tb_service.inv = CByte(If(wRecCh Is Nothing, 2, wRecCh.key))

                tb_service.symbol_rate = CUInt(.SymRate)

                ' The FEC key is chosen by system and modulation with the same three key ranges as
                ' the transponder export above.
                If .StandardTrasm = "DVB-S" Then
                    wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_FEC Where wdata.Descrizione = .FEC And wdata.key < 10).FirstOrDefault
                    tb_service.fec_inner = CByte(If(wRecCh Is Nothing, 0, wRecCh.key))
                ElseIf .Modulation = "QPSK" Then
                    wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_FEC Where wdata.Descrizione = .FEC And (wdata.key > 9 And wdata.key < 19)).FirstOrDefault
                    tb_service.fec_inner = CByte(If(wRecCh Is Nothing, 0, wRecCh.key))
                Else
                    wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_FEC Where wdata.Descrizione = .FEC And wdata.key > 18).FirstOrDefault
                    tb_service.fec_inner = CByte(If(wRecCh Is Nothing, 0, wRecCh.key))
                End If

                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_pol Where wdata.Descrizione = .Polarization).FirstOrDefault
                tb_service.polarization = CByte(If(wRecCh Is Nothing, 0, wRecCh.key))

                If .satPos = 8888 Then
                    ' Terrestrial services always get system 4. Satellite services look theirs up,
                    ' with 0 as the fallback.
                    tb_service.system = 4
                Else
                    wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_StandardTrasm Where wdata.Descrizione = .StandardTrasm).FirstOrDefault
                    tb_service.system = CByte(If(wRecCh Is Nothing, 0, wRecCh.key))
                End If

                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateHP Where wdata.Descrizione = .CodeRateHP).FirstOrDefault
                tb_service.HP = CByte(If(wRecCh Is Nothing, 9, wRecCh.key))

                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_CodeRateLP Where wdata.Descrizione = .CodeRateLP).FirstOrDefault
                tb_service.LP = CByte(If(wRecCh Is Nothing, 9, wRecCh.key))

                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_GuardInterval Where wdata.Descrizione = .GuardInterval).FirstOrDefault
                tb_service.guard = CByte(If(wRecCh Is Nothing, 4, wRecCh.key))

                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_HierarchyInfo Where wdata.Descrizione = .HierarchyInformation).FirstOrDefault
                tb_service.hierarchy = CByte(If(wRecCh Is Nothing, 0, wRecCh.key))
                ' modTrasm and constellation come from the same modulation lookup but fall back to
                ' different keys, 2 and 0.
                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_Modulazione Where wdata.Descrizione = .Modulation).FirstOrDefault
                tb_service.modTrasm = CInt(If(wRecCh Is Nothing, 2, wRecCh.key))
                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_Modulazione Where wdata.Descrizione = .Modulation).FirstOrDefault
                tb_service.constellation = CByte(If(wRecCh Is Nothing, 0, wRecCh.key))
                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_BandWidth Where wdata.Descrizione = .BandWidth).FirstOrDefault
                tb_service.band = CByte(If(wRecCh Is Nothing, 3, wRecCh.key))
                wRecCh = (From wdata As tabellaDati In wtb_NeutrinoHD_TrasmissionMode Where wdata.Descrizione = .TrasmissionMode).FirstOrDefault
                tb_service.transMode = CByte(If(wRecCh Is Nothing, 3, wRecCh.key))

                tb_service.SID = CUShort(.SID)
                tb_service.NomeCanale = .NomeCanale
                ' The Neutrino num attribute receives the generic channel id.
                tb_service.ch_key = .id
                tb_service.VideoPid = CUShort(If(.VPID = -1, 0, .VPID))
                ' Only the first PID of the ;-separated list is kept. "257;" gives 257, and a
                ' first entry of -1 gives 0.
                Dim ListaPID As String() = Split(.Audio_pid, ";")
                tb_service.AudioPid = CUShort(If(ListaPID(0) = -1, 0, ListaPID(0)))
                tb_service.PCRPid = If(.PCRPID = -1, 0, .PCRPID)

                tb_service.PMTPid = If(.PMTPID = -1, 0, .PMTPID)
                tb_service.TXTPid = If(.TeletextPID = -1, 0, .TeletextPID)
                tb_service.serv_HD = CUShort(If(.HD = True, 1, 0))
                tb_service.TipoServ = CByte(.Servicetype)
                tb_service.serv_criptato = CByte(If(.criptato = True, 1, 0))
                ' Every exported service gets f = 4.
                tb_service.f = 4
                w_tb_NeutrinoHD_Services.Add(tb_service)
            End With

        Next

        ' Channels at satPos 9999 become webtv rows. urlkey is reset to 0 and the description is
        ' left empty, so the SID taken from urlkey on import does not survive the round trip.
        Dim wlistChannelsW = From f In w_tb_ListaCanaliGenerali Where f.satPos = 9999
        For Each wcanale In wlistChannelsW
            Dim tb_webtv As New NeutrinoHD_webtv
            With wcanale
                tb_webtv.title = .NomeCanale
                tb_webtv.url = wcanale.url
                tb_webtv.urlkey = 0
                tb_webtv.description = ""
            End With
            w_tb_NeutrinoHD_webtv.Add(tb_webtv)
        Next

        Return whdtv
    End Function
#End Region
End Module
