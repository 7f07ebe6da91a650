' Converts between receiver settings kept in XML files and the program's generic satellite,
' channel and favourite lists. ReadSatXML, ReadProgXML and ReadFavXML append parsed rows to the
' w_tb_spark_* working lists, and Spark_to_Generic rebuilds w_tb_ListaSatelliti,
' w_tb_ListaCanaliGenerali and w_tb_ListaPreferiti from them. The way back goes through
' Adeguamento_Spark, which trims the tb_ lists into the w_tb_ lists, then Generic_to_Spark, which
' refills the working lists, then the Write subs, which save sat.xml, sat_t.xml and four program
' and favourite files. Rows are linked by sat_key, tp_key and service_key, and in favourite lists
' a row with service_key 0 heads the members that follow it.
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Xml

Module Modulo_Spark


    Public tb_spark_sat As New List(Of spark_Sat)
    Public tb_spark_Tp As New List(Of spark_Tp)
    Public tb_spark_Ch As New List(Of Spark_Ch)
    Public tb_spark_Fav As New List(Of Spark_Fav)

    ''' <summary>
    ''' Working lists shared across the module: the Read subs append to them, Generic_to_Spark
    ''' clears and refills them, and the Write subs and Spark_to_Generic read them. The Read subs
    ''' never clear them, so reading a second set of files adds its rows beside the first.
    ''' </summary>
    Public w_tb_spark_sat As New List(Of spark_Sat)
    Public w_tb_spark_Tp As New List(Of spark_Tp)
    Public w_tb_spark_Ch As New List(Of Spark_Ch)
    Public w_tb_spark_Fav As New List(Of Spark_Fav)
    ''' <summary>
    ''' Root attributes for sat.xml. They are module-private, and in this module only
    ''' Generic_to_Spark sets them, either from the first three fields of its impost string or as 2,
    ''' 0 and 0. WriteSatXML therefore writes 0 for all three unless Generic_to_Spark has run first.
    ''' </summary>
    Dim w_tuner_num As Integer
    Dim w_longitude As Integer
    Dim w_latitude As Integer

    ''' <summary>
    ''' Streams the satellite file once, forward only, adding one spark_Sat per sat element and one
    ''' spark_Tp per transponder element to the working lists. A read error on a malformed file ends
    ''' the sub early and keeps the rows already added.
    ''' </summary>
    Public Sub ReadSatXML(wpath As String)

        Dim reader As XmlReader

        Dim wtunernum As Integer = 0
        Dim wsat_key As Integer = 0
        Dim wlongitude As Integer = 0
        Dim wlatitude As Integer = 0


        Dim wstrm As New StreamReader(wpath, System.Text.Encoding.GetEncoding("UTF-8"))
        reader = XmlTextReader.Create(wstrm)
        While Not reader.EOF
            Try
                reader.Read() '// Se il file è corrotto provvede a chiudere il reader
            Catch
                reader.Close()
                wstrm.Close()
                Exit Sub
            End Try
            ' A closing tag has the same name as its opening tag but no attributes, so without
            ' this jump each </sat> and </transponder> would add a second, empty row. Label 10
            ' sits just before End While, so the jump just moves on to the next node.
            If reader.NodeType = XmlNodeType.EndElement Then GoTo 10
            If reader.Name = "satellites" Then
                wtunernum = reader.GetAttribute("tuner_num")
                wlongitude = reader.GetAttribute("longitude")
                wlatitude = reader.GetAttribute("latitude")
            End If

            ' wsat_key keeps the key of the latest sat element, because a transponder element
            ' takes its satellite from the element it is nested in, not from an attribute of its
            ' own.
            If reader.Name = "sat" Then
                Dim tb_SAT As New spark_Sat
                ' Numeric attributes go through TryParse with the invariant culture, so a missing
                ' or non-numeric value leaves the field at 0 instead of throwing; for example
                ' sat_key="abc" gives 0.
                Integer.TryParse(reader.GetAttribute("sat_key"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.sat_key)
                tb_SAT.name = reader.GetAttribute("name")
                wsat_key = tb_SAT.sat_key

                Integer.TryParse(reader.GetAttribute("longitude"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.longitude)
                ' Text attributes are copied as they are, so an absent attribute stores Nothing in
                ' the field.
                tb_SAT.sat_type = reader.GetAttribute("sat_type")
                Integer.TryParse(reader.GetAttribute("tuner_type_idex"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.tuner_type_idex)
                tb_SAT.lnb = reader.GetAttribute("lnb")
                tb_SAT.k22 = reader.GetAttribute("k22")
                tb_SAT.v12 = reader.GetAttribute("v12")
                tb_SAT.diseqc1_0 = reader.GetAttribute("diseqc1.0")
                tb_SAT.diseqc1_1 = reader.GetAttribute("diseqc1.1")
                tb_SAT.power = reader.GetAttribute("power")
                tb_SAT.motor = reader.GetAttribute("motor")
                Integer.TryParse(reader.GetAttribute("UserFreq"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.UserFreq)
                Integer.TryParse(reader.GetAttribute("unicable_channel"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.unicable_channel)
                Integer.TryParse(reader.GetAttribute("unicable_freq"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.unicable_freq)
                Integer.TryParse(reader.GetAttribute("unicable_sat"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.unicable_sat)

                tb_SAT.lnb_2 = reader.GetAttribute("lnb_2")
                tb_SAT.k22_2 = reader.GetAttribute("k22_2")
                tb_SAT.v12_2 = reader.GetAttribute("v12_2")
                tb_SAT.diseqc1_0_2 = reader.GetAttribute("diseqc1.0_2")
                tb_SAT.diseqc1_1_2 = reader.GetAttribute("diseqc1.1_2")
                tb_SAT.power_2 = reader.GetAttribute("power_2")
                tb_SAT.motor_2 = reader.GetAttribute("motor_2")
                Integer.TryParse(reader.GetAttribute("UserFreq_2"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.UserFreq_2)
                Integer.TryParse(reader.GetAttribute("unicable_channel_2"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.unicable_channel_2)
                Integer.TryParse(reader.GetAttribute("unicable_freq_2"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.unicable_freq_2)
                Integer.TryParse(reader.GetAttribute("unicable_sat_2"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, tb_SAT.unicable_sat_2)
                w_tb_spark_sat.Add(tb_SAT)
            End If


            ' Relies on document order: a transponder is tied to the sat_key read by the last sat
            ' element, so a transponder placed before any sat element gets sat_key 0.
            If reader.Name = "transponder" Then
                Dim newtb_spark_Tp As New spark_Tp
                Integer.TryParse(reader.GetAttribute("tp_key"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newtb_spark_Tp.tp_key)
                newtb_spark_Tp.sat_key = wsat_key
                Integer.TryParse(reader.GetAttribute("transport_stream_id"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newtb_spark_Tp.transport_stream_id)
                Integer.TryParse(reader.GetAttribute("original_network_id"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newtb_spark_Tp.original_network_id)
                Integer.TryParse(reader.GetAttribute("frequency"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newtb_spark_Tp.frequency)

                Integer.TryParse(reader.GetAttribute("symbol_rate"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newtb_spark_Tp.symbol_rate)
                newtb_spark_Tp.fec = reader.GetAttribute("fec")
                newtb_spark_Tp.modulation_mode = reader.GetAttribute("modulation_mode")

                newtb_spark_Tp.polarization = reader.GetAttribute("polarization")
                newtb_spark_Tp.band = reader.GetAttribute("band")
                Integer.TryParse(reader.GetAttribute("channel_no"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newtb_spark_Tp.channel_no)
                w_tb_spark_Tp.Add(newtb_spark_Tp)

            End If
10:
        End While
        ' The stream and reader are closed here on the normal path; the error path above closes
        ' them itself before leaving.
        wstrm.Close()
        wstrm.Dispose()
        reader.Close()
        reader = Nothing
    End Sub


    ''' <summary>
    ''' Reads one program file and adds a Spark_Ch per prog element. Nothing in the file is used to
    ''' tell TV from radio, so every row gets the service_type argument, and the program writers
    ''' later split rows on 0 and 1.
    ''' </summary>
    Public Sub ReadProgXML(wpath As String, service_type As Integer)

        Dim reader As XmlReader


        Dim strm As New StreamReader(wpath, System.Text.Encoding.GetEncoding("UTF-8"))
        reader = XmlTextReader.Create(strm)
        While Not reader.EOF
            Try
                reader.Read() '// Se il file è corrotto provvede a chiudere il reader
            Catch
                reader.Close()
                strm.Close()
                Exit Sub
            End Try

            ' Each prog element is matched by name and its attributes are copied onto a new
            ' Spark_Ch; numeric ones become 0 when missing or unparsable.
            If reader.Name = "prog" Then
                Dim newTb_a As New Spark_Ch
                Integer.TryParse(reader.GetAttribute("sat_key"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.sat_key)
                Integer.TryParse(reader.GetAttribute("tp_key"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.tp_key)
                Integer.TryParse(reader.GetAttribute("service_key"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.service_key)
                Integer.TryParse(reader.GetAttribute("tuner_type_idex"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.tuner_type_idex)
                newTb_a.sat_type = reader.GetAttribute("sat_type")
                Integer.TryParse(reader.GetAttribute("service_id"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.service_id)
                Integer.TryParse(reader.GetAttribute("pmt_pid"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.pmt_pid)
                Integer.TryParse(reader.GetAttribute("video_pid"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.video_pid)
                Integer.TryParse(reader.GetAttribute("audio_pid"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.audio_pid)
                Integer.TryParse(reader.GetAttribute("pcr_pid"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.pcr_pid)
                Integer.TryParse(reader.GetAttribute("block"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.block)
                Integer.TryParse(reader.GetAttribute("bskip"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newTb_a.bskip)
                newTb_a.audio_lang = reader.GetAttribute("audio_lang")
                newTb_a.audio_type = reader.GetAttribute("audio_type")
                newTb_a.video_type = reader.GetAttribute("video_type")
                newTb_a.provider = reader.GetAttribute("provider")
                newTb_a.encrypt = reader.GetAttribute("encrypt")
                newTb_a.hd = reader.GetAttribute("hd")
                newTb_a.name = reader.GetAttribute("name")
                ' The row's service_type comes from the argument, not from the file.
                newTb_a.service_type = service_type
                w_tb_spark_Ch.Add(newTb_a)
            End If

        End While
        strm.Close()
        strm.Dispose()
        reader.Close()
        reader = Nothing
    End Sub

    ''' <summary>
    ''' Reads a favourites file into flat Spark_Fav rows. Each fav element yields a header row whose
    ''' service_key stays at its default of 0, and each prog element inside it yields a member row
    ''' carrying that header's name and block. The service_type argument tags every row.
    ''' </summary>
    Public Sub ReadFavXML(wpath As String, service_type As Integer)

        Dim reader As XmlReader
        Dim wprogdbversion As String = String.Empty


        Dim strm As New StreamReader(wpath, System.Text.Encoding.GetEncoding("UTF-8"))
        reader = XmlTextReader.Create(strm)

        ' Values of the current header: they hold the name and block of the last fav element read,
        ' so each prog that follows is stamped with its enclosing favourite.
        Dim fav_block As Byte = 0
        Dim fav_name As String = ""
        While Not reader.EOF
            Try
                reader.Read() '// Se il file è corrotto provvede a chiudere il reader
            Catch
                reader.Close()
                Exit Sub
            End Try
            ' End tags are skipped so that </fav> and </prog> do not add rows without attributes.
            If reader.NodeType = XmlNodeType.EndElement Then GoTo 10
            If reader.Name = "favourites" Then
                wprogdbversion = reader.GetAttribute("progdb_version")
            Else

                ' A fresh Spark_Fav is made for every other node, but only fav and prog nodes add
                ' it to the list; for text and whitespace nodes it is dropped.
                Dim newtb_FAV = New Spark_Fav
                If reader.Name = "fav" Then
                    ' block is parsed into a Byte and stays 0 when the attribute is missing. The
                    ' header row keeps service_key 0, which is how the favourite writers and
                    ' Spark_to_Generic tell it from a member.
                    Integer.TryParse(reader.GetAttribute("block"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, fav_block)
                    fav_name = reader.GetAttribute("name")
                    newtb_FAV.name = fav_name
                    newtb_FAV.block = fav_block
                    newtb_FAV.service_type = service_type
                    w_tb_spark_Fav.Add(newtb_FAV)
                End If
                ' A member row: its service_key comes from the prog element, and its name and
                ' block repeat those of the current header, so every prog under <fav name="News">
                ' gets the name News.
                If reader.Name = "prog" Then
                    Integer.TryParse(reader.GetAttribute("service_key"), Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, newtb_FAV.service_key)
                    newtb_FAV.name = fav_name
                    newtb_FAV.block = fav_block
                    newtb_FAV.service_type = service_type
                    w_tb_spark_Fav.Add(newtb_FAV)
                End If
            End If

10:
        End While
        strm.Close()
        strm.Dispose()
        reader.Close()
        reader = Nothing
    End Sub

    ''' <summary>
    ''' Builds sat.xml from the working satellite and transponder lists, skipping satellites of
    ''' sat_type "T", which WriteSat_t_XML writes instead. tipoSistema only picks the progdb_version
    ''' put on the root.
    ''' </summary>
    Public Sub WriteSatXML(strFolder As String, tipoSistema As Integer)
        'Satellites.xml'

        Dim doc As New Xml.XmlDocument()
        Dim xmld As XmlDeclaration
        Dim xmlnode As XmlElement
        Dim xmlSat As XmlElement = Nothing
        Dim xmltransponder As XmlElement = Nothing
        ' Starts at -1 so that the first row opens a sat element; after that a new element opens
        ' only when sat_key changes from the previous row.
        Dim ws_sat_key As Integer = -1
        xmld = doc.CreateXmlDeclaration("1.0", "", String.Empty)
        doc.AppendChild(xmld)
        xmlnode = doc.CreateElement("satellites")
        doc.AppendChild(xmlnode)
        ' SettingType.Spark writes version 1.0.0; any other setting type writes 2.0.54.
        If tipoSistema = SettingType.Spark Then
            xmlnode.SetAttribute("progdb_version", "1.0.0")
        Else
            xmlnode.SetAttribute("progdb_version", "2.0.54")
        End If
        ' These come from the module fields set by Generic_to_Spark, not from any satellite row.
        xmlnode.SetAttribute("tuner_num", w_tuner_num)
        xmlnode.SetAttribute("longitude", w_longitude)
        xmlnode.SetAttribute("latitude", w_latitude)


        ' Left join of each satellite to its transponders, ordered by sat_key then tp_key. The
        ' ordering is what lets the loop below emit each sat element once, because all rows of one
        ' satellite arrive one after another.
        Dim myData = From tb1 In w_tb_spark_sat
                     Group Join tb2 In w_tb_spark_Tp On tb1.sat_key Equals tb2.sat_key Into tbList = Group
                     Distinct
                     From tb3 In tbList.DefaultIfEmpty()
                     Select tb_SAT = tb1, tb_TP = tb3
                     Order By tb_SAT.sat_key, tb_TP.tp_key


        For Each tb_a In myData
            If tb_a.tb_SAT.sat_type = "T" Then Continue For
            ' A change of sat_key starts a new sat element holding the satellite's attributes;
            ' further rows with the same key only add transponders to it.
            If ws_sat_key <> tb_a.tb_SAT.sat_key Then
                xmlSat = doc.CreateElement("sat")
                xmlnode.AppendChild(xmlSat)
                xmlSat.SetAttribute("sat_key", tb_a.tb_SAT.sat_key)
                xmlSat.SetAttribute("name", tb_a.tb_SAT.name)
                xmlSat.SetAttribute("longitude", tb_a.tb_SAT.longitude)
                xmlSat.SetAttribute("sat_type", tb_a.tb_SAT.sat_type)
                xmlSat.SetAttribute("tuner_type_idex", tb_a.tb_SAT.tuner_type_idex)
                xmlSat.SetAttribute("lnb", tb_a.tb_SAT.lnb)
                xmlSat.SetAttribute("k22", tb_a.tb_SAT.k22)
                xmlSat.SetAttribute("v12", tb_a.tb_SAT.v12)
                xmlSat.SetAttribute("diseqc1.0", tb_a.tb_SAT.diseqc1_0)
                xmlSat.SetAttribute("diseqc1.1", tb_a.tb_SAT.diseqc1_1)
                xmlSat.SetAttribute("power", tb_a.tb_SAT.power)
                xmlSat.SetAttribute("motor", tb_a.tb_SAT.motor)
                xmlSat.SetAttribute("UserFreq", tb_a.tb_SAT.UserFreq)
                xmlSat.SetAttribute("unicable_channel", tb_a.tb_SAT.unicable_channel)
                xmlSat.SetAttribute("unicable_freq", tb_a.tb_SAT.unicable_freq)
                xmlSat.SetAttribute("unicable_sat", tb_a.tb_SAT.unicable_sat)
                xmlSat.SetAttribute("lnb_2", tb_a.tb_SAT.lnb_2)
                xmlSat.SetAttribute("k22_2", tb_a.tb_SAT.k22_2)
                xmlSat.SetAttribute("v12_2", tb_a.tb_SAT.v12_2)
                xmlSat.SetAttribute("diseqc1.0_2", tb_a.tb_SAT.diseqc1_0_2)
                xmlSat.SetAttribute("diseqc1.1_2", tb_a.tb_SAT.diseqc1_1_2)
                xmlSat.SetAttribute("power_2", tb_a.tb_SAT.power_2)
                xmlSat.SetAttribute("motor_2", tb_a.tb_SAT.motor_2)
                xmlSat.SetAttribute("UserFreq_2", tb_a.tb_SAT.UserFreq_2)
                xmlSat.SetAttribute("unicable_channel_2", tb_a.tb_SAT.unicable_channel_2)
                xmlSat.SetAttribute("unicable_freq_2", tb_a.tb_SAT.unicable_freq_2)
                xmlSat.SetAttribute("unicable_sat_2", tb_a.tb_SAT.unicable_sat_2)
                ws_sat_key = tb_a.tb_SAT.sat_key
            End If
            ' Every joined row adds one transponder under the current sat element, so a satellite
            ' with three transponders gives one sat element with three children.
            xmltransponder = doc.CreateElement("transponder")
            xmlSat.AppendChild(xmltransponder)
            xmltransponder.SetAttribute("tp_key", tb_a.tb_TP.tp_key)
            xmltransponder.SetAttribute("sat_key", tb_a.tb_TP.sat_key)
            xmltransponder.SetAttribute("transport_stream_id", tb_a.tb_TP.transport_stream_id)
            xmltransponder.SetAttribute("original_network_id", tb_a.tb_TP.original_network_id)
            xmltransponder.SetAttribute("frequency", tb_a.tb_TP.frequency)
            xmltransponder.SetAttribute("symbol_rate", tb_a.tb_TP.symbol_rate)
            xmltransponder.SetAttribute("modulation_mode", tb_a.tb_TP.modulation_mode)
            xmltransponder.SetAttribute("fec", tb_a.tb_TP.fec)
            xmltransponder.SetAttribute("polarization", tb_a.tb_TP.polarization)

        Next
        ' The generator comment is inserted before the root element, so in the saved file it sits
        ' between the XML declaration and the satellites element.
        Dim wchild2 = doc.CreateComment("generated with eSettings+   by IxvoVo")
        Dim wchild = doc.DocumentElement
        doc.InsertBefore(wchild2, wchild)
        ' Saved as sat.xml in strFolder, replacing any file of that name.
        doc.Save(Path.Combine(strFolder, "sat.xml"))
    End Sub


    ''' <summary>
    ''' Writes sat_t.xml with the same join and grouping as WriteSatXML but keeping only satellites
    ''' of sat_type "T", with a shorter attribute set on both sat and transponder elements.
    ''' </summary>
    Public Sub WriteSat_t_XML(strFolder As String, tipoSistema As Integer)
        'Satellites_t.xml'

        Dim doc As New Xml.XmlDocument()
        Dim xmld As XmlDeclaration
        Dim xmlnode As XmlElement
        Dim xmlSat As XmlElement = Nothing
        Dim xmltransponder As XmlElement = Nothing
        Dim ws_sat_key As Integer = -1
        xmld = doc.CreateXmlDeclaration("1.0", "", String.Empty)
        doc.AppendChild(xmld)
        xmlnode = doc.CreateElement("satellites")
        doc.AppendChild(xmlnode)
        If tipoSistema = SettingType.Spark Then
            xmlnode.SetAttribute("progdb_version", "1.0.0")
        Else
            xmlnode.SetAttribute("progdb_version", "2.0.54")
        End If
        ' tuner_num is fixed at 1 here and no longitude or latitude is written, unlike sat.xml,
        ' which takes them from the module fields.
        xmlnode.SetAttribute("tuner_num", "1")

        Dim myData = From tb1 In w_tb_spark_sat
                     Group Join tb2 In w_tb_spark_Tp On tb1.sat_key Equals tb2.sat_key Into tbList = Group
                     Distinct
                     From tb3 In tbList.DefaultIfEmpty()
                     Select tb_SAT = tb1, tb_TP = tb3
                     Order By tb_SAT.sat_key, tb_TP.tp_key


        For Each tb_a In myData
            If tb_a.tb_SAT.sat_type <> "T" Then Continue For
            If ws_sat_key <> tb_a.tb_SAT.sat_key Then
                xmlSat = doc.CreateElement("sat")
                xmlnode.AppendChild(xmlSat)
                xmlSat.SetAttribute("sat_key", tb_a.tb_SAT.sat_key)
                xmlSat.SetAttribute("name", tb_a.tb_SAT.name)
                xmlSat.SetAttribute("sat_type", tb_a.tb_SAT.sat_type)
                xmlSat.SetAttribute("tuner_type_idex", tb_a.tb_SAT.tuner_type_idex)
                ws_sat_key = tb_a.tb_SAT.sat_key
            End If
            xmltransponder = doc.CreateElement("transponder")
            xmlSat.AppendChild(xmltransponder)

            xmltransponder.SetAttribute("tp_key", tb_a.tb_TP.tp_key)
            xmltransponder.SetAttribute("sat_key", tb_a.tb_TP.sat_key)
            ' These transponders carry frequency, band and channel_no; symbol rate, FEC,
            ' modulation and polarization are not written to this file.
            xmltransponder.SetAttribute("frequency", tb_a.tb_TP.frequency)
            xmltransponder.SetAttribute("band", tb_a.tb_TP.band)
            xmltransponder.SetAttribute("channel_no", tb_a.tb_TP.channel_no)


        Next
        Dim wchild2 = doc.CreateComment("generated with eSettings+   by IxvoVo")
        Dim wchild = doc.DocumentElement
        doc.InsertBefore(wchild2, wchild)
        doc.Save(Path.Combine(strFolder, "sat_t.xml"))
    End Sub
    ''' <summary>
    ''' Writes tv_prog.xml with one prog element for each Spark_Ch of service_type 0, in list order.
    ''' </summary>
    Public Sub WriteTVProgXML(strFolder As String, tipoSistema As Integer)
        'tv_prog.xml'
        Dim doc As New Xml.XmlDocument()
        Dim xmld As XmlDeclaration
        Dim xmlnode As XmlElement
        Dim xmlProg As XmlElement = Nothing

        xmld = doc.CreateXmlDeclaration("1.0", "", String.Empty)
        doc.AppendChild(xmld)
        xmlnode = doc.CreateElement("programs")
        doc.AppendChild(xmlnode)
        If tipoSistema = SettingType.Spark Then
            xmlnode.SetAttribute("progdb_version", "1.0.0")
        Else
            xmlnode.SetAttribute("progdb_version", "2.0.54")
        End If

        For Each prog As Spark_Ch In w_tb_spark_Ch
            If prog.service_type = 0 Then
                xmlProg = doc.CreateElement("prog")
                xmlnode.AppendChild(xmlProg)
                xmlProg.SetAttribute("sat_key", prog.sat_key)
                xmlProg.SetAttribute("tp_key", prog.tp_key)
                xmlProg.SetAttribute("service_key", prog.service_key)
                xmlProg.SetAttribute("tuner_type_idex", prog.tuner_type_idex)
                xmlProg.SetAttribute("sat_type", prog.sat_type)
                xmlProg.SetAttribute("service_id", prog.service_id)
                ' A PID of 0 is written as 8191. Generic_to_Spark turns a generic -1 into 0, so a
                ' channel with VPID -1 ends up with video_pid="8191".
                xmlProg.SetAttribute("pmt_pid", If(prog.pmt_pid = 0, 8191, prog.pmt_pid))
                xmlProg.SetAttribute("video_pid", If(prog.video_pid = 0, 8191, prog.video_pid))
                xmlProg.SetAttribute("audio_pid", If(prog.audio_pid = 0, 8191, prog.audio_pid))
                xmlProg.SetAttribute("pcr_pid", If(prog.pcr_pid = 0, 8191, prog.pcr_pid))
                xmlProg.SetAttribute("block", prog.block)
                xmlProg.SetAttribute("bskip", prog.bskip)
                xmlProg.SetAttribute("audio_lang", prog.audio_lang)
                xmlProg.SetAttribute("audio_type", prog.audio_type)
                xmlProg.SetAttribute("video_type", prog.video_type)
                xmlProg.SetAttribute("provider", prog.provider)
                ' An empty encrypt value, or Nothing, which VB compares equal to an empty string,
                ' is written as the text NULL; Spark_to_Generic reads NULL back as not encrypted.
                xmlProg.SetAttribute("encrypt", IIf(prog.encrypt = "", "NULL", prog.encrypt))
                xmlProg.SetAttribute("hd", prog.hd)
                xmlProg.SetAttribute("name", prog.name)
            End If
        Next
        Dim wchild2 = doc.CreateComment("generated with eSettings+   by IxvoVo")
        Dim wchild = doc.DocumentElement
        doc.InsertBefore(wchild2, wchild)

        doc.Save(Path.Combine(strFolder, "tv_prog.xml"))
    End Sub


    ''' <summary>
    ''' Same as WriteTVProgXML, except that it keeps rows of service_type 1 and saves
    ''' radio_prog.xml.
    ''' </summary>
    Public Sub WriteRadioProgXML(strFolder As String, tipoSistema As Integer)
        'radio_prog.xml'
        Dim doc As New Xml.XmlDocument()
        Dim xmld As XmlDeclaration
        Dim xmlnode As XmlElement
        Dim xmlProg As XmlElement = Nothing

        xmld = doc.CreateXmlDeclaration("1.0", "", String.Empty)
        doc.AppendChild(xmld)
        xmlnode = doc.CreateElement("programs")
        doc.AppendChild(xmlnode)
        If tipoSistema = SettingType.Spark Then
            xmlnode.SetAttribute("progdb_version", "1.0.0")
        Else
            xmlnode.SetAttribute("progdb_version", "2.0.54")
        End If

        For Each prog As Spark_Ch In w_tb_spark_Ch
            If prog.service_type = 1 Then
                xmlProg = doc.CreateElement("prog")
                xmlnode.AppendChild(xmlProg)
                xmlProg.SetAttribute("sat_key", prog.sat_key)
                xmlProg.SetAttribute("tp_key", prog.tp_key)
                xmlProg.SetAttribute("service_key", prog.service_key)
                xmlProg.SetAttribute("tuner_type_idex", prog.tuner_type_idex)
                xmlProg.SetAttribute("sat_type", prog.sat_type)
                xmlProg.SetAttribute("service_id", prog.service_id)
                xmlProg.SetAttribute("pmt_pid", If(prog.pmt_pid = 0, 8191, prog.pmt_pid))
                xmlProg.SetAttribute("video_pid", If(prog.video_pid = 0, 8191, prog.video_pid))
                xmlProg.SetAttribute("audio_pid", If(prog.audio_pid = 0, 8191, prog.audio_pid))
                xmlProg.SetAttribute("pcr_pid", If(prog.pcr_pid = 0, 8191, prog.pcr_pid))
                xmlProg.SetAttribute("block", prog.block)
                xmlProg.SetAttribute("bskip", prog.bskip)
                xmlProg.SetAttribute("audio_lang", prog.audio_lang)
                xmlProg.SetAttribute("audio_type", prog.audio_type)
                xmlProg.SetAttribute("video_type", prog.video_type)
                xmlProg.SetAttribute("provider", prog.provider)
                xmlProg.SetAttribute("encrypt", IIf(prog.encrypt = "", "NULL", prog.encrypt))
                xmlProg.SetAttribute("hd", prog.hd)
                xmlProg.SetAttribute("name", prog.name)
            End If
        Next
        Dim wchild2 = doc.CreateComment("generated with eSettings+   by IxvoVo")
        Dim wchild = doc.DocumentElement
        doc.InsertBefore(wchild2, wchild)

        doc.Save(Path.Combine(strFolder, "radio_prog.xml"))
    End Sub

    ''' <summary>
    ''' Rebuilds the nested fav and prog structure of tv_fav.xml from the flat Spark_Fav rows of
    ''' service_type 0. Row order matters: each member goes under the fav element opened by the last
    ''' header row before it, which is the layout ReadFavXML and Generic_to_Spark produce.
    ''' </summary>
    Public Sub WriteTVFavXML(strFolder As String, tipoSistema As Integer)
        'tv_fav.xml'
        Dim doc As New Xml.XmlDocument()
        Dim xmld As XmlDeclaration
        Dim xmlnode As XmlElement
        Dim xmlFavo As XmlElement = Nothing
        Dim xmlProg As XmlElement = Nothing

        xmld = doc.CreateXmlDeclaration("1.0", "", String.Empty)
        doc.AppendChild(xmld)
        xmlnode = doc.CreateElement("favourites")
        doc.AppendChild(xmlnode)
        If tipoSistema = SettingType.Spark Then
            xmlnode.SetAttribute("progdb_version", "1.0.0")
        Else
            xmlnode.SetAttribute("progdb_version", "2.0.54")
        End If

        For Each fav As Spark_Fav In w_tb_spark_Fav
            If fav.service_type = 0 Then
                If fav.service_key = 0 Then
                    xmlFavo = doc.CreateElement("fav")
                    xmlFavo.SetAttribute("name", fav.name)
                    ' The block attribute is written as 0 whatever the row holds.
                    xmlFavo.SetAttribute("block", 0)
                    xmlnode.AppendChild(xmlFavo)
                ElseIf fav.service_key <> 0 Then
                    xmlProg = doc.CreateElement("prog")
                    xmlFavo.AppendChild(xmlProg)
                    xmlProg.SetAttribute("service_key", fav.service_key)
                End If
            End If
        Next
        Dim wchild2 = doc.CreateComment("generated with eSettings+   by IxvoVo")
        Dim wchild = doc.DocumentElement
        doc.InsertBefore(wchild2, wchild)

        doc.Save(Path.Combine(strFolder, "tv_fav.xml"))
    End Sub

    ''' <summary>
    ''' Radio counterpart of WriteTVFavXML: the same nesting rules applied to rows of service_type
    ''' 1, saved as radio_fav.xml.
    ''' </summary>
    Public Sub WriteRadioFavXML(strFolder As String, tipoSistema As Integer)
        'radio_fav.xml'
        Dim doc As New Xml.XmlDocument()
        Dim xmld As XmlDeclaration
        Dim xmlnode As XmlElement
        Dim xmlFavo As XmlElement = Nothing
        Dim xmlProg As XmlElement = Nothing

        xmld = doc.CreateXmlDeclaration("1.0", "", String.Empty)
        doc.AppendChild(xmld)
        xmlnode = doc.CreateElement("favourites")
        doc.AppendChild(xmlnode)
        If tipoSistema = SettingType.Spark Then
            xmlnode.SetAttribute("progdb_version", "1.0.0")
        Else
            xmlnode.SetAttribute("progdb_version", "2.0.54")
        End If

        For Each fav As Spark_Fav In w_tb_spark_Fav
            If fav.service_type = 1 Then
                If fav.service_key = 0 Then
                    xmlFavo = doc.CreateElement("fav")
                    xmlFavo.SetAttribute("name", fav.name)
                    xmlFavo.SetAttribute("block", 0)
                    xmlnode.AppendChild(xmlFavo)
                ElseIf fav.service_key <> 0 Then
                    xmlProg = doc.CreateElement("prog")
                    xmlFavo.AppendChild(xmlProg)
                    xmlProg.SetAttribute("service_key", fav.service_key)
                End If
            End If
        Next
        Dim wchild2 = doc.CreateComment("generated with eSettings+   by IxvoVo")
        Dim wchild = doc.DocumentElement
        doc.InsertBefore(wchild2, wchild)

        doc.Save(Path.Combine(strFolder, "radio_fav.xml"))
    End Sub


    ''' <summary>
    ''' Fills the three generic lists from the working lists: one satellite entry per transponder,
    ''' one channel entry per program row and one favourite entry per favourite row. Any exception,
    ''' including a First lookup that finds no matching key, makes it return False.
    ''' </summary>
    Public Function Spark_to_Generic() As Boolean
        'se ok true'

        Try
            ' Each generic list is cleared just before its own loop refills it, so a failure part
            ' way through leaves earlier lists rebuilt and later ones untouched.
            w_tb_ListaSatelliti.Clear()
            ' Starts from transponders, so each transponder gives one ListaSatelliti row with its
            ' satellite's settings repeated; ordering by sat_key then tp_key sets the order of the
            ' ids below.
            Dim myData = From tb1 In w_tb_spark_Tp
                         Group Join tb2 In w_tb_spark_sat On tb1.sat_key Equals tb2.sat_key Into tbList = Group
                         Distinct
                         From tb3 In tbList.DefaultIfEmpty()
                         Select tb_SAT = tb3, tb_TP = tb1
                         Order By tb_SAT.sat_key, tb_TP.tp_key


            ' Ids are given in that order from 0: two transponders on satellite 1 and one on
            ' satellite 2 give ids 0, 1 and 2.
            Dim w_IDSattCorrente As Integer = 0
            For Each tb_a In myData
                Dim tb_ListaSatelliti As New ListaSatelliti
                With tb_ListaSatelliti
                    .id = w_IDSattCorrente
                    .SatName = tb_a.tb_SAT.name
                    .flags = 0
                    .position = tb_a.tb_SAT.longitude
                    ' At longitude 0 a satellite of sat_type "T" is moved to position 8888 with
                    ' fixed 5150 LNB values, and any other satellite stays at 0 with its LNB
                    ' fields not set here. A nonzero position takes its LNB from the lnb text.
                    If .position = 0 Then
                        If tb_a.tb_SAT.sat_type = "T" Then
                            .position = 8888
                            .lnb_high = 5150
                            .lnb_low = 5150
                            .lnb_type = "Standard"
                        End If
                    Else
                        lnb_spark_to_generic(tb_a.tb_SAT.lnb, .lnb_type, .lnb_low, .lnb_high)
                    End If
                    .lnb_power = 0
                    ' Only the exact text ON gives 1; OFF, an empty value or a missing one gives
                    ' 0.
                    .v12 = If(tb_a.tb_SAT.v12 = "ON", 1, 0)
                    .k22 = If(tb_a.tb_SAT.k22 = "ON", 1, 0)
                    .toneburst = 0
                    .NID = tb_a.tb_TP.original_network_id
                    .TID = tb_a.tb_TP.transport_stream_id

                    ' Position 8888 entries take the raw frequency and band, symbol rate 0, and
                    ' the other fields from the lookup tables at fixed keys.
                    If .position = 8888 Then
                        .frequency = tb_a.tb_TP.frequency
                        .BandWidth = tb_a.tb_TP.band

                        .CodeRateHP = wtb_CodeRateHP.First(Function(f) f.key = 5).Descrizione
                        .CodeRateLP = wtb_CodeRateLP.First(Function(f) f.key = 5).Descrizione
                        .TrasmissionMode = wtb_TrasmissionMode.First(Function(f) f.key = 2).Descrizione
                        .GuardInterval = wtb_GuardInterval.First(Function(f) f.key = 4).Descrizione
                        .HierarchyInformation = wtb_HierarchyInfo.First(Function(f) f.key = 4).Descrizione
                        .MODD = 2
                        .TpFTAflag = wtb_TpFTAFlag.First(Function(f) f.key = 0).Descrizione
                        .symbol_rate = 0


                    Else
                        ' Scaled by 1000 here and divided by 1000 again in Generic_to_Spark:
                        ' frequency 11766 becomes 11766000 and symbol_rate 27500 becomes 27500000.
                        .frequency = tb_a.tb_TP.frequency * 1000
                        .symbol_rate = tb_a.tb_TP.symbol_rate * 1000
                        .polarization = tb_a.tb_TP.polarization
                        .fec_inner = tb_a.tb_TP.fec
                        .inversion = wtb_Inversion.First(Function(f) f.key = 2).Descrizione
                        ' The modulation key is looked up in wtb_Spark_Modulazione; when no entry
                        ' matches, ?. yields Nothing and the raw modulation_mode text is kept
                        ' instead.
                        .modulation = If(wtb_Spark_Modulazione.FirstOrDefault(Function(f) f.key = tb_a.tb_TP.modulation_mode)?.Descrizione, tb_a.tb_TP.modulation_mode)
                        ' fec is compared as a string, so the test is on sort order, not on the
                        ' rate's value: "8/9" sorts after "7/8" and picks key 1 (rolloff key 3),
                        ' while "3/4" sorts before and picks key 0 (rolloff key -1).
                        .system = wtb_StandardTrasm.First(Function(f) f.key = If(tb_a.tb_TP.fec > "7/8", 1, 0)).Descrizione
                        .pilot = wtb_Pilot.First(Function(f) f.key = If(tb_a.tb_TP.fec > "7/8", 1, 0)).Descrizione
                        .rolloff = wtb_E2_RollOff.First(Function(f) f.key = If(tb_a.tb_TP.fec > "7/8", 3, -1)).Descrizione

                    End If
                End With
                w_tb_ListaSatelliti.Add(tb_ListaSatelliti)
                w_IDSattCorrente += 1
            Next

            w_tb_ListaCanaliGenerali.Clear()


            ' Left-joins each program row to its transponder by tp_key, then that transponder to
            ' its satellite by sat_key, using -1 as the key when no transponder matched. Distinct
            ' drops repeated triples.
            Dim myDataCh = From tb1 In w_tb_spark_Ch
                           Group Join tb2 In w_tb_spark_Tp On tb1.tp_key Equals If(IsNothing(tb2), -1, tb2.tp_key) Into tbList = Group
                           Distinct
                           From tb3 In tbList.DefaultIfEmpty()
                           Group Join tb4 In w_tb_spark_sat On If(IsNothing(tb3), -1, tb3.sat_key) Equals tb4.sat_key Into tbList1 = Group
                           Distinct
                           From tb5 In tbList1.DefaultIfEmpty()
                           Select tb_CH = tb1, tb_TP = tb3, tb_SAT = tb5

            'Ciclo tutti i canali e li aggiungo alla w_tb_ListaCanaliGenerali'
            For Each riga In myDataCh.Distinct
                Dim ListaCanale As New ListaCanali
                With ListaCanale
                    ' The channel id is the program's service_key, which is also what favourite
                    ' entries point at through idChannel further down.
                    .id = riga.tb_CH.service_key
                    .typeCanale = riga.tb_CH.service_type
                    .NameSpaces = ""
                    .NomeCanale = riga.tb_CH.name
                    .Provider = riga.tb_CH.provider
                    .NomeSatellite = riga.tb_SAT.name
                    .TID = riga.tb_TP.transport_stream_id
                    .NID = riga.tb_TP.original_network_id
                    .SID = riga.tb_CH.service_id
                    .satPos = riga.tb_SAT.longitude

                    ' Channels whose satellite has longitude 0 get position 8888 and the fixed
                    ' lookup values, like the satellite branch above; the test here is on
                    ' longitude only, not on sat_type.
                    If riga.tb_SAT.longitude = 0 Then
                        .satPos = 8888
                    End If
                    If riga.tb_SAT.longitude = 0 Then
                        .frequency = riga.tb_TP.frequency
                        .SymRate = riga.tb_TP.symbol_rate
                        .BandWidth = riga.tb_TP.band
                        .CodeRateHP = wtb_CodeRateHP.First(Function(f) f.key = 5).Descrizione
                        .CodeRateLP = wtb_CodeRateLP.First(Function(f) f.key = 5).Descrizione
                        .TrasmissionMode = wtb_TrasmissionMode.First(Function(f) f.key = 2).Descrizione
                        .GuardInterval = wtb_GuardInterval.First(Function(f) f.key = 4).Descrizione
                        .HierarchyInformation = wtb_HierarchyInfo.First(Function(f) f.key = 4).Descrizione
                        .MODD = 2
                        .TpFTAflag = wtb_TpFTAFlag.First(Function(f) f.key = 0).Descrizione
                        ' SymRate is first copied from the transponder and then set to 0, so
                        ' channels in this branch end with symbol rate 0 and TrasponderFlag -1.
                        .SymRate = 0
                        .TrasponderFlag = -1

                    Else
                        ' Other channels get the same scaling by 1000 as the satellite entries,
                        ' with TpFTAflag empty and TrasponderFlag 0.
                        .frequency = riga.tb_TP.frequency * 1000
                        .SymRate = riga.tb_TP.symbol_rate * 1000
                        .Polarization = riga.tb_TP.polarization
                        .FEC = riga.tb_TP.fec
                        .Inversion = wtb_Inversion.First(Function(f) f.key = 2).Descrizione
                        ' Unlike the satellite entries, Modulation here is chosen by the fec sort
                        ' test, key 2 or 0 in wtb_Modulazione, and not from the stored
                        ' modulation_mode.
                        .Modulation = wtb_Modulazione.First(Function(f) f.key = If(riga.tb_TP.fec > "7/8", 2, 0)).Descrizione
                        .StandardTrasm = wtb_StandardTrasm.First(Function(f) f.key = If(riga.tb_TP.fec > "7/8", 1, 0)).Descrizione
                        .pilot = wtb_Pilot.First(Function(f) f.key = If(riga.tb_TP.fec > "7/8", 1, 0)).Descrizione
                        .RollOff = wtb_E2_RollOff.First(Function(f) f.key = If(riga.tb_TP.fec > "7/8", 3, -1)).Descrizione
                        .TpFTAflag = ""
                        .TrasponderFlag = 0
                    End If
                    .VPID = riga.tb_CH.video_pid
                    .TeletextPID = -1
                    .PCRPID = riga.tb_CH.pcr_pid
                    .PMTPID = riga.tb_CH.pmt_pid
                    .AC3PID = -1
                    ' First throws when video_type has no entry in wtb_Spark_TypeVideo, which
                    ' sends the whole conversion to the Catch.
                    .VType = wtb_Spark_TypeVideo.First(Function(f) f.key = riga.tb_CH.video_type).Descrizione
                    .AudioChannel = -1
                    .AC3Delay = -1
                    .PCMDelay = -1
                    .SubtitlePID = -1
                    .SFlags = -1
                    .ServiceNumber = 0
                    ' Spark's 0 TV / 1 radio becomes the DVB service type the other readers store.
                    .Servicetype = If(riga.tb_CH.service_type = 1, 2, If(riga.tb_CH.hd = 1, 25, 1))
                    .Genere = -1
                    .Audio_num = 1
                    ' Audio fields are ;-terminated lists in the generic model, so one track
                    ' gives, for example, "512;". Generic_to_Spark reads back only the first item.
                    .Audio_pid = riga.tb_CH.audio_pid.ToString & ";"

                    Dim wtmp As tabellaDati = wtb_Spark_TypeAudio.FirstOrDefault(Function(f) f.key = riga.tb_CH.audio_type)
                    .Audio_type = If(wtmp Is Nothing, "", wtmp.Descrizione) & ";"
                    ' The text NULL, used in the files for no language, becomes an empty item.
                    .Audio_Lang = If(riga.tb_CH.audio_lang = "NULL", "", riga.tb_CH.audio_lang) & ";"
                    .HD = If(riga.tb_CH.hd = 1, True, False)
                    ' Any encrypt text other than NULL, in any letter case, marks the channel as
                    ' encrypted; Generic_to_Spark writes 0x0000 for encrypted channels.
                    .criptato = If(riga.tb_CH.encrypt.ToUpper = "NULL", False, True)
                    .dati = False
                    .blocked = False
                    .lock = If(riga.tb_CH.block = 0, False, True)
                    .newServ = False
                    .radio = If(riga.tb_CH.service_type = 1, True, False)
                    .skip = If(riga.tb_CH.bskip = 0, False, True)
                    ' tunerA and tunerB are opposites: tunerA is set for channels at longitude 0
                    ' and tunerB for all others.
                    .tunerA = If(riga.tb_SAT.longitude <> 0, False, True)
                    .tunerB = If(riga.tb_SAT.longitude = 0, False, True)
                    .TV = If(riga.tb_CH.service_type = 1, False, True)

                    .bNoSDT = 0
                    .bNoPMT = 0
                End With
                w_tb_ListaCanaliGenerali.Add(ListaCanale)
            Next

            w_tb_ListaPreferiti.Clear()

            'Sposta preferiti' sposto i preferiti

            Dim w_IDFav As Integer = 0
            ' Starts at -1 so the first header gets bouquet 0; each header adds one, and the
            ' members after it share that number.
            Dim w_IDBouquet As Integer = -1

            ' Header rows have service_key 0, which is mapped to -1 so they find no channel and
            ' end up with tb_CH Nothing. Member rows join their channel by service_key and then
            ' the channel's satellite, using 0 as the satellite key when there is no channel.
            Dim myDataFav = From tb1 In w_tb_spark_Fav
                            Group Join tb2 In w_tb_spark_Ch On If(tb1.service_key = 0, -1, tb1.service_key) Equals tb2.service_key Into tbList = Group
                            Distinct
                            From tb3 In tbList.DefaultIfEmpty()
                            Group Join tb4 In w_tb_spark_sat On If(IsNothing(tb3), 0, tb3.sat_key) Equals tb4.sat_key Into tbList1 = Group
                            Distinct
                            From tb5 In tbList1.DefaultIfEmpty()
                            Select tb_FAV = tb1, tb_CH = tb3, tb_SAT = tb5


            For Each riga In myDataFav
                With riga
                    ' A row with no channel becomes a bouquet entry with FavoriteType -1 and -1 in
                    ' its channel fields. IDPreferiti counts every entry, headers and members
                    ' alike, from 0.
                    If .tb_CH Is Nothing Then
                        Dim tbFav As New ListaPreferiti
                        w_IDBouquet += 1
                        tbFav.BouquetName = .tb_FAV.name
                        tbFav.FavoriteType = -1
                        tbFav.IDBouquet = w_IDBouquet
                        tbFav.satPos = -1
                        tbFav.NomeSatellite = -1
                        tbFav.SID = -1
                        tbFav.idChannel = -1
                        tbFav.CanaleName = ""
                        tbFav.IDPreferiti = w_IDFav
                        tbFav.TypeBouquet = .tb_FAV.service_type
                        w_tb_ListaPreferiti.Add(tbFav)
                        w_IDFav += 1
                    Else
                        Dim tbFav As New ListaPreferiti
                        tbFav.BouquetName = .tb_FAV.name
                        tbFav.FavoriteType = 1
                        tbFav.IDBouquet = w_IDBouquet
                        ' Member entries copy the channel's SID and name and the satellite's name
                        ' and position, with longitude 0 turned into 8888 as for channels.
                        tbFav.satPos = If(.tb_SAT.longitude = 0, 8888, .tb_SAT.longitude)
                        tbFav.NomeSatellite = .tb_SAT.name
                        tbFav.SID = .tb_CH.service_id
                        tbFav.idChannel = .tb_FAV.service_key
                        tbFav.CanaleName = .tb_CH.name
                        tbFav.IDPreferiti = w_IDFav
                        tbFav.TypeBouquet = .tb_FAV.service_type
                        w_tb_ListaPreferiti.Add(tbFav)
                        w_IDFav += 1
                    End If
                End With
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Rebuilds the working lists from the generic lists: one spark_Sat per distinct position, one
    ''' spark_Tp per generic satellite entry, one Spark_Ch per channel whose transponder is found,
    ''' and one Spark_Fav per kept favourite row.
    ''' </summary>
    Public Function Generic_to_Spark(impost As String) As Boolean
        'se ok true'
        w_tb_spark_sat.Clear()
        w_tb_spark_Tp.Clear()
        Dim wData() As String
        Dim last_sat As Integer = -1
        Dim w_sat_key As Integer = 0
        Dim w_tp_key As Integer = 0
        Dim tmpCampo As Object
        Dim w_ImpostCompleta As Boolean = False
        ' impost must split into exactly 26 ;-separated fields. Fields 0 to 2 are tuner_num,
        ' longitude and latitude, 3 to 14 fill the first tuner set and 15 to 25 the second; an
        ' empty string or any other field count gives the defaults below.
        wData = Split(impost, ";")
        If impost = "" Or wData.Length <> 26 Then
            w_ImpostCompleta = False
            ' Without a full impost string the sat.xml root gets tuner_num 2 with longitude and
            ' latitude 0, and each satellite gets the built-in tuner values.
            w_tuner_num = 2
            w_longitude = 0
            w_latitude = 0
        Else
            ' w_ImpostCompleta is True when all 26 fields are present. In that case every satellite
            ' gets the same settings from impost.
            w_ImpostCompleta = True
            w_tuner_num = wData(0)
            w_longitude = wData(1)
            w_latitude = wData(2)
        End If

        ' Ordering by position groups each position's entries, so a new spark_Sat is made only
        ' when position differs from the previous row; last_sat starts at -1 so the first row
        ' opens one.
        For Each tbSat As ListaSatelliti In From tb1 In w_tb_ListaSatelliti Order By tb1.position, tb1.frequency
            If tbSat.position <> last_sat Then

                If tbSat.position = 8888 Then

                    ' Position 8888 sets the key counter to 64, so after the increment it gets
                    ' sat_key 65. With positions 130, 192 and 8888 the keys are 1, 2 and 65, and a
                    ' position sorting after 8888 would go on at 66.
                    w_sat_key = 64
                End If
                Dim newTB_Sat As New spark_Sat
                w_sat_key += 1
                newTB_Sat.sat_key = w_sat_key
                newTB_Sat.name = tbSat.SatName
                newTB_Sat.longitude = tbSat.position
                ' Position 8888 is written as sat_type T and every other as S2; WriteSatXML and
                ' WriteSat_t_XML split the satellites on this.
                newTB_Sat.sat_type = If(tbSat.position <> 8888, "S2", "T")
                If Not w_ImpostCompleta Then
                    newTB_Sat.tuner_type_idex = 1
                    ' UserFreq is passed ByRef and receives the oscillator value picked by
                    ' lnb_generic_to_spark, for example 9750 for a universal 9750/10600 LNB.
                    newTB_Sat.lnb = lnb_generic_to_spark(newTB_Sat.UserFreq, tbSat.lnb_type, tbSat.lnb_low, tbSat.lnb_high)
                    ' Here -1 means on; any other value gives OFF.
                    newTB_Sat.k22 = If(tbSat.k22 = -1, "ON", "OFF")
                    newTB_Sat.v12 = If(tbSat.v12 = -1, "ON", "OFF")
                    newTB_Sat.diseqc1_0 = "OFF"
                    newTB_Sat.diseqc1_1 = "OFF"
                    newTB_Sat.power = "13/18"
                    newTB_Sat.motor = "OFF"
                    newTB_Sat.unicable_channel = 4
                    newTB_Sat.unicable_freq = 4
                    newTB_Sat.unicable_sat = 0
                    ' The second tuner set is a copy of the first.
                    newTB_Sat.lnb_2 = newTB_Sat.lnb
                    newTB_Sat.k22_2 = newTB_Sat.k22
                    newTB_Sat.v12_2 = newTB_Sat.v12
                    newTB_Sat.diseqc1_0_2 = newTB_Sat.diseqc1_0
                    newTB_Sat.diseqc1_1_2 = newTB_Sat.diseqc1_1
                    newTB_Sat.power_2 = newTB_Sat.power
                    newTB_Sat.motor_2 = newTB_Sat.motor
                    newTB_Sat.UserFreq_2 = newTB_Sat.UserFreq
                    newTB_Sat.unicable_channel_2 = newTB_Sat.unicable_channel
                    newTB_Sat.unicable_freq_2 = newTB_Sat.unicable_freq
                    newTB_Sat.unicable_sat_2 = newTB_Sat.unicable_sat
                Else
                    ' Fields 3 to 25 fill both tuner sets in order; numeric fields are converted
                    ' implicitly from the split text, so a non-numeric value there throws.
                    newTB_Sat.tuner_type_idex = wData(3)
                    newTB_Sat.lnb = wData(4)
                    newTB_Sat.k22 = wData(5)
                    newTB_Sat.v12 = wData(6)
                    newTB_Sat.diseqc1_0 = wData(7)
                    newTB_Sat.diseqc1_1 = wData(8)
                    newTB_Sat.power = wData(9)
                    newTB_Sat.motor = wData(10)
                    newTB_Sat.UserFreq = wData(11)
                    newTB_Sat.unicable_channel = wData(12)
                    newTB_Sat.unicable_freq = wData(13)
                    newTB_Sat.unicable_sat = wData(14)

                    newTB_Sat.lnb_2 = wData(15)
                    newTB_Sat.k22_2 = wData(16)
                    newTB_Sat.v12_2 = wData(17)
                    newTB_Sat.diseqc1_0_2 = wData(18)
                    newTB_Sat.diseqc1_1_2 = wData(19)
                    newTB_Sat.power_2 = wData(20)
                    newTB_Sat.motor_2 = wData(21)
                    newTB_Sat.UserFreq_2 = wData(22)
                    newTB_Sat.unicable_channel_2 = wData(23)
                    newTB_Sat.unicable_freq_2 = wData(24)
                    newTB_Sat.unicable_sat_2 = wData(25)

                End If
                w_tb_spark_sat.Add(newTB_Sat)
                last_sat = tbSat.position
            End If
            ' Each generic entry becomes one transponder under the current sat_key, with tp_key
            ' counting from 1 across all satellites.
            Dim newTB = New spark_Tp
            w_tp_key += 1
            newTB.tp_key = w_tp_key
            newTB.sat_key = w_sat_key
            newTB.transport_stream_id = tbSat.TID
            newTB.original_network_id = tbSat.NID
            ' Transponders at 8888 keep frequency and symbol rate unscaled, look up their band,
            ' and take channel_no from Canale_DTT; all others are divided back by 1000.
            If tbSat.position = 8888 Then
                'se trt
                newTB.frequency = tbSat.frequency
                newTB.symbol_rate = tbSat.symbol_rate
                Dim wBandWidth As String = tbSat.BandWidth

                ' Band is matched on its description ignoring case; an unmatched bandwidth stores
                ' an empty band.
                tmpCampo = wtb_Spark_BandWidth.FirstOrDefault(Function(f) f.Descrizione.ToUpper = wBandWidth.ToUpper)
                newTB.band = If(tmpCampo Is Nothing, "", tmpCampo.key)
                newTB.channel_no = Canale_DTT(tbSat.frequency)
            Else
                ' Divided by 1000 and truncated: 11766000 gives 11766, and 11766500 also gives
                ' 11766.
                wCampoSingle = tbSat.frequency
                newTB.frequency = Math.Truncate(wCampoSingle / 1000)
                wCampoSingle = tbSat.symbol_rate
                newTB.symbol_rate = Math.Truncate(wCampoSingle / 1000)
                Dim wFec As String = tbSat.fec_inner
                ' FEC and modulation are matched on their exact description; an unknown FEC stores
                ' AUTO and an unknown modulation stores 0.
                tmpCampo = wtb_Spark_FEC.FirstOrDefault(Function(f) f.Descrizione = wFec)
                newTB.fec = If(tmpCampo Is Nothing, "AUTO", tmpCampo.key)
                Dim wModulazione As String = tbSat.modulation
                tmpCampo = wtb_Spark_Modulazione.FirstOrDefault(Function(f) f.Descrizione = wModulazione)
                newTB.modulation_mode = If(tmpCampo Is Nothing, 0, tmpCampo.key)
                newTB.polarization = tbSat.polarization
            End If


            w_tb_spark_Tp.Add(newTB)
        Next

        ' Programs are rebuilt by matching each generic channel to a transponder just made, on
        ' frequency, NID, TID, polarization and symbol rate. For 8888 channels frequency and
        ' symbol rate are compared as they are, since those transponders were stored unscaled; for
        ' others they pass through TroncaSingle first, to be compared with the values divided by
        ' 1000 above.
        w_tb_spark_Ch.Clear()
        'per ogni canale genera lo spark2
        Dim myDataCh = From tb1 In w_tb_ListaCanaliGenerali
                       Group Join tb2 In w_tb_spark_Tp On If(tb1.satPos = 8888, tb1.frequency, TroncaSingle(tb1.frequency)) Equals tb2.frequency _
                       And tb1.NID Equals tb2.original_network_id _
                       And tb1.TID Equals tb2.transport_stream_id _
                       And tb1.Polarization Equals tb2.polarization _
                       And If(tb1.satPos = 8888, tb1.SymRate, TroncaSingle(tb1.SymRate)) Equals tb2.symbol_rate Into tbList1 = Group
                       Distinct
                       From tb3 In tbList1.DefaultIfEmpty()
                       Select ch_tb = tb1, tp_tb = tb3
                       Order By ch_tb.satPos, ch_tb.frequency

        Dim tb_Sparkcanale As Spark_Ch
        For Each tb_a In myDataCh
            Dim wVType As String
            With tb_a
                If IsNothing(.tp_tb) Then
                    ' A channel with no matching transponder is reported in a message box and left
                    ' out of the program list; the loop carries on with the next channel.
                    MsgBox("Error - " & .ch_tb.NomeCanale & " " & .ch_tb.id.ToString & " " & .ch_tb.frequency.ToString,, Nothing)
                Else
                    tb_Sparkcanale = New Spark_Ch
                    tb_Sparkcanale.sat_key = .tp_tb.sat_key
                    tb_Sparkcanale.tp_key = .tp_tb.tp_key
                    ' The generic id becomes service_key, so favourite rows built from idChannel
                    ' below point at the same program.
                    tb_Sparkcanale.service_key = .ch_tb.id
                    tb_Sparkcanale.service_type = If(.ch_tb.radio = True, 1, 0)
                    tb_Sparkcanale.tuner_type_idex = 1
                    tb_Sparkcanale.sat_type = If(.ch_tb.satPos = 8888, "T", "S2")

                    tb_Sparkcanale.service_id = .ch_tb.SID
                    ' Generic -1 PIDs become 0 here, and the program writers then write 0 as 8191.
                    tb_Sparkcanale.pmt_pid = If(.ch_tb.PMTPID = -1, 0, .ch_tb.PMTPID)
                    tb_Sparkcanale.video_pid = If(.ch_tb.VPID = -1, 0, .ch_tb.VPID)
                    ' With Audio_num 0 the program gets audio pid 0 and NULL for language and
                    ' type.
                    If .ch_tb.Audio_num = 0 Then
                        tb_Sparkcanale.audio_pid = 0
                        tb_Sparkcanale.audio_lang = "NULL"
                        tb_Sparkcanale.audio_type = "NULL"
                    Else
                        ' Only the first item of each ;-list is kept: "512;513;" gives audio_pid
                        ' 512, "ita;eng;" gives language ITA, and an empty first language becomes
                        ' NULL.
                        Dim tarray_audio_pid() As String = Split(.ch_tb.Audio_pid, ";")
                        tb_Sparkcanale.audio_pid = If(tarray_audio_pid(0) = -1, 0, tarray_audio_pid(0))
                        Dim tarray_audio_lang() As String = Split(.ch_tb.Audio_Lang, ";")
                        tb_Sparkcanale.audio_lang = If(tarray_audio_lang(0).ToUpper = "", "NULL", tarray_audio_lang(0).ToUpper)

                        Dim tarray_audio_type() As String = Split(.ch_tb.Audio_type, ";")
                        ' Audio type is matched on its description ignoring case; no match stores
                        ' NULL.
                        Dim wtmpAudio As tabellaDati = wtb_Spark_TypeAudio.FirstOrDefault(Function(f) f.Descrizione.ToUpper = tarray_audio_type(0).ToUpper)
                        tb_Sparkcanale.audio_type = If(wtmpAudio Is Nothing, "NULL", wtmpAudio.key)

                    End If

                    tb_Sparkcanale.pcr_pid = If(.ch_tb.PCRPID = -1, 0, .ch_tb.PCRPID)
                    tb_Sparkcanale.block = If(.ch_tb.lock = True, 1, 0)
                    tb_Sparkcanale.bskip = If(.ch_tb.skip = True, 1, 0)
                    ' An empty video type is filled from the HD flag, H.264 for HD and MPEG2
                    ' otherwise, before the lookup; a description with no table entry stores
                    ' MPEG2_VIDEO.
                    If .ch_tb.VType = "" And .ch_tb.HD = True Then .ch_tb.VType = "H.264"
                    If .ch_tb.VType = "" And .ch_tb.HD = False Then .ch_tb.VType = "MPEG2"

                    wVType = .ch_tb.VType
                    Dim wtmp As tabellaDati = wtb_Spark_TypeVideo.FirstOrDefault(Function(f) f.Descrizione = wVType)
                    tb_Sparkcanale.video_type = If(wtmp Is Nothing, "MPEG2_VIDEO", wtmp.key)
                    tb_Sparkcanale.provider = .ch_tb.Provider
                    ' Encrypted channels get 0x0000 and clear ones NULL, which Spark_to_Generic
                    ' reads back as encrypted and clear.
                    tb_Sparkcanale.encrypt = If(.ch_tb.criptato = False, "NULL", "0x0000")
                    tb_Sparkcanale.hd = If(.ch_tb.HD = False, 0, 1)
                    tb_Sparkcanale.name = .ch_tb.NomeCanale
                    w_tb_spark_Ch.Add(tb_Sparkcanale)

                End If
            End With
        Next
        ' Favourites are copied in list order, so each header row stays ahead of its members as
        ' the favourite writers need.
        w_tb_spark_Fav.Clear()

        Dim tb_Sparkpreferiti As Spark_Fav
        For Each tb In w_tb_ListaPreferiti
            ' Rows with FavoriteType -1 and a channel name are skipped; every other row becomes a
            ' Spark_Fav.
            If tb.FavoriteType = -1 And tb.CanaleName <> "" Then  'cateoria impostata manualmente 

            Else
                tb_Sparkpreferiti = New Spark_Fav
                ' An idChannel of -1, as on bouquet header rows, becomes service_key 0, which the
                ' writers take as a header. block is always 0.
                tb_Sparkpreferiti.service_key = If(tb.idChannel = -1, 0, tb.idChannel)
                tb_Sparkpreferiti.name = tb.BouquetName
                tb_Sparkpreferiti.service_type = tb.TypeBouquet
                tb_Sparkpreferiti.block = 0
                w_tb_spark_Fav.Add(tb_Sparkpreferiti)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Asks for confirmation, then trims the tb_ lists into the w_tb_ lists: favourites to 32 TV
    ''' and 32 radio bouquets of up to 300 channels each, channels to fixed TV and radio caps, and
    ''' satellites to 255 positions of up to 1024 entries. Returns False if the user declines, True
    ''' otherwise.
    ''' </summary>
    Public Function Adeguamento_Spark() As Boolean
        ' msg031 is filled by replacing XXX, YYY, ZZZ and WWW with the target name and the 32, 300
        ' and 10000 limits, and each { with a line feed.
        Dim wMsg As New frmMessageBox("Input", 2, Replace(Replace(Replace(Replace(Replace(msg031, "XXX", "Spark/Spark2"), "YYY", 32.ToString), "ZZZ", 300.ToString), "WWW", 10000.ToString), "{", vbLf))
        wMsg.ShowDialog()
        ' A negative answer returns before any list is cleared, so every w_tb_ list stays as it
        ' was.
        If wMsg.Risposta = False Then Return False
        ' Lets the form repaint after the dialog closes, before the long work below.
        Application.DoEvents()
        ' The counters start at 1 and the test is "> 32", so at most 32 TV and 32 radio bouquets
        ' are kept. Headers past that are dropped, and their members with them, since the channel
        ' count is then set at its 300 limit.
        Dim wNumeroBouquettTV = 1
        Dim wNumeroBouquettRadio = 1
        Dim wCanaliBouquetTV As Integer = 0
        Dim wCanaliBouquetRadio As Integer = 0

        'li adeguo'

        'vado a copiare tutti i preferiti ma 
        'devono essere meno di 32 bouquet gen

        w_tb_ListaPreferiti.Clear()

        ' Favourite rows are taken in their stored order, leaving out those at satPos 9999. A
        ' header is a row with FavoriteType -1 and no channel name.
        For Each tb In From tbapp In tb_ListaPreferiti Where tbapp.satPos <> 9999
            If tb.FavoriteType = -1 And tb.CanaleName = "" Then
                If tb.TypeBouquet = 0 Then
                    If wNumeroBouquettTV > 32 Then wCanaliBouquetTV = 300 : Continue For
                    wNumeroBouquettTV += 1
                    wCanaliBouquetTV = 0
                    w_tb_ListaPreferiti.Add(tb)
                Else
                    If wNumeroBouquettRadio > 32 Then wCanaliBouquetRadio = 300 : Continue For
                    wNumeroBouquettRadio += 1
                    wCanaliBouquetRadio = 0
                    w_tb_ListaPreferiti.Add(tb)
                End If
            End If
            ' A member row counts against the bouquet of its type opened last, and past 300
            ' members the rest of that bouquet is dropped; a TV bouquet of 350 channels keeps its
            ' first 300.
            If tb.FavoriteType = 1 And tb.idChannel <> -1 Then
                If tb.TypeBouquet = 0 Then
                    If wCanaliBouquetTV >= 300 Then Continue For
                    wCanaliBouquetTV += 1
                    w_tb_ListaPreferiti.Add(tb)
                Else
                    If wCanaliBouquetRadio >= 300 Then Continue For
                    wCanaliBouquetRadio += 1
                    w_tb_ListaPreferiti.Add(tb)
                End If
            End If
        Next
        ' Pads with placeholder headers named FAV plus the counter until there are 32 TV bouquets.
        ' With 5 TV bouquets kept the counter is 6, so FAV6 to FAV32, 27 headers, are added; with
        ' none kept, FAV1 to FAV32.
        For iy As Integer = wNumeroBouquettTV To 32
            Dim tbn As New ListaPreferiti
            tbn.idChannel = -1
            ' New ids are one above the largest already in the list, or 1 when the list is empty.
            tbn.IDBouquet = If(w_tb_ListaPreferiti.Count = 0, 1, w_tb_ListaPreferiti.Select(Function(tb) tb.IDBouquet).Max + 1)
            tbn.IDPreferiti = If(w_tb_ListaPreferiti.Count = 0, 1, w_tb_ListaPreferiti.Select(Function(tb) tb.IDPreferiti).Max + 1)
            tbn.NomeSatellite = -1
            tbn.satPos = -1
            tbn.BouquetName = "FAV" & iy.ToString
            tbn.SID = -1
            tbn.FavoriteType = -1
            tbn.TypeBouquet = 0
            w_tb_ListaPreferiti.Add(tbn)
        Next

        ' Same padding for radio bouquets. The list cannot be empty here, because either the TV
        ' loop just added placeholders or 32 TV headers were kept, so Max always has values.
        For iy As Integer = wNumeroBouquettRadio To 32
            Dim tbn As New ListaPreferiti
            tbn.idChannel = -1
            tbn.IDBouquet = w_tb_ListaPreferiti.Select(Function(tb) tb.IDBouquet).Max + 1
            tbn.IDPreferiti = w_tb_ListaPreferiti.Select(Function(tb) tb.IDPreferiti).Max + 1
            tbn.NomeSatellite = -1
            tbn.satPos = -1
            tbn.BouquetName = "FAV" & iy.ToString
            tbn.SID = -1
            tbn.FavoriteType = -1
            tbn.TypeBouquet = 1
            w_tb_ListaPreferiti.Add(tbn)
        Next

        ' Only non-IPTV channels are placed. InPreferitiC holds the ids of TV or radio channels
        ' found in a kept TV bouquet and InPreferitiR those found in a kept radio bouquet;
        ' Intersect returns each id once.
        Dim TuttiCanali = From cust In tb_ListaCanaliGenerali Where cust.IPTV = False
        'divido i preferiti
        'prima TV
        Dim InPreferitiC = (From cust In TuttiCanali Where cust.TV = True Or cust.radio = True Select cust.id).Intersect(
                            From emp In w_tb_ListaPreferiti Where emp.TypeBouquet = 0 Select emp.idChannel)


        ' InNoPreferiti, below, takes each non-IPTV channel id found in no kept favourite row,
        ' once; Except also removes the -1 held by header rows.
        Dim InPreferitiR = (From cust In TuttiCanali Where cust.radio = True Or cust.TV = True Select cust.id).Intersect(
                            From emp In w_tb_ListaPreferiti Where emp.TypeBouquet = 1 Select emp.idChannel)

        'Non nei Preferiti
        Dim InNoPreferiti = (From cust In TuttiCanali Select cust.id).Except(
                             From emp In w_tb_ListaPreferiti Select emp.idChannel)


        'Adesso costruisco la lista canali GENERALI che andranno sul decoder'
        'prima i canali nei preferiti'
        w_tb_ListaCanaliGenerali.Clear()
        ' The channel list is rebuilt in this order: channels in TV bouquets, then channels in
        ' radio bouquets, then the rest. Each id is looked up in the source list with Find, which
        ' returns its first entry, and a missing provider or name is set to an empty string.
        For Each t In InPreferitiC
            Dim ChTP = tb_ListaCanaliGenerali.Find(Function(f) f.id = t)
            If ChTP.Provider Is Nothing Then ChTP.Provider = ""
            If ChTP.NomeCanale Is Nothing Then ChTP.NomeCanale = ""

            w_tb_ListaCanaliGenerali.Add(ChTP)
        Next

        For Each t In InPreferitiR
            Dim ChTP = tb_ListaCanaliGenerali.Find(Function(f) f.id = t)
            If ChTP.Provider Is Nothing Then ChTP.Provider = ""
            If ChTP.NomeCanale Is Nothing Then ChTP.NomeCanale = ""

            w_tb_ListaCanaliGenerali.Add(ChTP)
        Next
        'for i canali non nei preferiti'
        Dim numeroCanaliTV As Integer = (From tb1 In w_tb_ListaCanaliGenerali Where tb1.TV = True).Count
        ' Radio is counted here as every channel that is not TV.
        Dim numeroCanaliRadio As Integer = (From tb1 In w_tb_ListaCanaliGenerali Where tb1.TV = False).Count
        ' Channels in no bouquet fill the remaining room up to 10000 TV and 5000 radio. The counts
        ' start from the favourites already added, so those count against the caps. A channel
        ' past its type's cap is skipped, and channels of the other type still fill their room.
        For Each t In InNoPreferiti
            Dim ChTP = tb_ListaCanaliGenerali.Find(Function(f) f.id = t)
            If ChTP.TV Then
                numeroCanaliTV += 1
                If ChTP.Provider Is Nothing Then ChTP.Provider = ""
                If ChTP.NomeCanale Is Nothing Then ChTP.NomeCanale = ""
                If numeroCanaliTV > 10000 Then Continue For
                w_tb_ListaCanaliGenerali.Add(ChTP)
            End If
            If ChTP.radio Then
                numeroCanaliRadio += 1
                If ChTP.Provider Is Nothing Then ChTP.Provider = ""
                If ChTP.NomeCanale Is Nothing Then ChTP.NomeCanale = ""
                If numeroCanaliRadio > 5000 Then Continue For
                w_tb_ListaCanaliGenerali.Add(ChTP)
            End If
        Next

        'adeguo satelliti
        Dim wNumeroSatUscente As Integer = 0
        ' wSattUscente holds the position being counted, wNumeroSatUscente how many positions have
        ' been met, and wCorrenteNumeroSatcanal how many entries the current position has.
        Dim wCorrenteNumeroSatcanal As Integer = 0
        Dim wSattUscente As Integer = -1
        w_tb_ListaSatelliti.Clear()
        ' Satellite entries are taken ordered by position and then by tuning values, leaving out
        ' position 9999, so the entries kept per position are the lowest frequencies first.
        For Each tb_a As ListaSatelliti In From tb1 In tb_ListaSatelliti Where tb1.position <> 9999 Order By tb1.position, tb1.frequency, tb1.polarization, tb1.symbol_rate, tb1.fec_inner
            If tb_a.position <> wSattUscente Then
                wNumeroSatUscente += 1
                wCorrenteNumeroSatcanal = 0
                wSattUscente = tb_a.position
                ' Meeting a 256th position ends the loop, so at most 255 positions are kept and
                ' every entry after that is dropped.
                If wNumeroSatUscente > 255 Then
                    Exit For
                End If
            End If
            wCorrenteNumeroSatcanal += 1
            ' Each position keeps its first 1024 entries in that order; a position with 1100
            ' transponders loses its last 76.
            If wCorrenteNumeroSatcanal <= 1024 Then
                w_tb_ListaSatelliti.Add(tb_a)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Copies the file byte by byte to file.tmp in the application's start folder, writing a comma
    ''' in place of each byte of value 2. The returned reader, in the given encoding, is on the copy
    ''' when any byte was replaced and on the original file otherwise; the copy is written in either
    ''' case.
    ''' </summary>
    Public Function ApreFile(ByVal filepath As String, encod As System.Text.Encoding) As StreamReader

        Dim uscente As New System.IO.FileStream(filepath, IO.FileMode.Open)
        Dim entrante As New System.IO.FileStream(Application.StartupPath + "\file.tmp", IO.FileMode.Create)
        Dim sostituito As Boolean = False

        Dim Valore As Byte
        ' The loop runs Length times, so ReadByte never reaches the end of the stream and its -1
        ' end marker is never met.
        For pos As Integer = 0 To uscente.Length - 1
            Valore = uscente.ReadByte
            If Valore = 2 Then
                Valore = System.Text.Encoding.ASCII.GetBytes(",")(0)
                sostituito = True
            End If
            entrante.WriteByte(Valore)
        Next
        uscente.Close()
        entrante.Close()
        If Not sostituito Then
            Return New StreamReader(filepath, encod)
        Else
            Return New StreamReader(Application.StartupPath + "\file.tmp", encod)
        End If

    End Function
    ''' <summary>
    ''' Maps the lnb text of a sat element to a generic LNB type and oscillator frequencies through
    ''' its ByRef arguments, testing substrings in a fixed order. It returns True in every case, and
    ''' when no pattern matches the three arguments keep the values they came in with.
    ''' </summary>
    Public Function lnb_spark_to_generic(wlnb As String, ByRef lnb_type As String, ByRef lnb_low As Integer, ByRef lnb_high As Integer) As Boolean
        ' Pairs are tested before single values: "Uni.(9750/10600)" also contains 9750 and 10600,
        ' so testing those first would turn it into a Standard LNB. InStr returns a position,
        ' which counts as True when nonzero.
        If InStr(wlnb, "9750/10600") Then
            lnb_type = "Universal"
            lnb_low = 9750
            lnb_high = 10600
            GoTo ritorno
        End If

        If InStr(wlnb, "9750/10750") Then
            lnb_type = "Universal"
            lnb_low = 9750
            lnb_high = 10750
            GoTo ritorno
        End If

        ' Any text containing 5150 becomes a Standard LNB with low 5110, the value
        ' lnb_generic_to_spark maps back to C_Band(5150).
        If InStr(wlnb, "5150") Then
            lnb_type = "Standard"
            lnb_low = 5110
            lnb_high = 0
            GoTo ritorno
        End If

        If InStr(wlnb, "9750") Then
            lnb_type = "Standard"
            lnb_low = 9750
            lnb_high = 0
            GoTo ritorno
        End If

        ' Reached only by text containing 10600 but not 9750, such as "hight Band(10600)", which
        ' becomes Standard with only a high frequency.
        If InStr(wlnb, "10600") Then
            lnb_type = "Standard"
            lnb_low = 0
            lnb_high = 10600
            GoTo ritorno
        End If

        If InStr(wlnb, "11300") Then
            lnb_type = "Universal"
            lnb_low = 0
            lnb_high = 11300
            GoTo ritorno
        End If

        If InStr(wlnb, "10000/10450") Then
            lnb_type = "Universal"
            lnb_low = 10000
            lnb_high = 10450
            GoTo ritorno
        End If

        ' KU(10750) gets here because no earlier test matches it, while Uni.(9750/10750) was
        ' already taken by the second test.
        If InStr(wlnb, "10750") Then
            lnb_type = "Universal"
            lnb_low = 0
            lnb_high = 10750
            GoTo ritorno
        End If
ritorno:
        Return True
    End Function

    ''' <summary>
    ''' Inverse of lnb_spark_to_generic: returns the lnb text for a generic LNB and puts the
    ''' matching oscillator frequency in lnb, the low one for two-frequency and C-band types and the
    ''' high one for single high-band types.
    ''' </summary>
    Public Function lnb_generic_to_spark(ByRef lnb As Integer, lnb_type As String, lnb_low As Integer, lnb_high As Integer) As String
        ' Both frequencies at 0 are treated as a universal 9750/10600 LNB. These arguments are
        ' ByVal, so the default does not reach the caller.
        If lnb_high = 0 And lnb_low = 0 Then
            lnb_high = 10600
            lnb_low = 9750
            lnb_type = "Universal"
        End If

        If lnb_type = "Universal" And lnb_low = 9750 And lnb_high = 10600 Then
            lnb = lnb_low
            Return "Uni.(9750/10600)"
        End If
        If lnb_type = "Universal" And lnb_low = 9750 And lnb_high = 10750 Then
            lnb = lnb_low
            Return "Uni.(9750/10750)"
        End If
        ' Standard with low 5110 gives C_Band(5150), reversing the 5150 case of
        ' lnb_spark_to_generic.
        If lnb_type = "Standard" And lnb_low = 5110 And lnb_high = 0 Then
            lnb = lnb_low
            Return "C_Band(5150)"
        End If
        If lnb_type = "Standard" And lnb_low = 0 And lnb_high = 10600 Then
            lnb = lnb_high
            Return "hight Band(10600)"
        End If
        If lnb_type = "Universal" And lnb_low = 0 And lnb_high = 11300 Then
            lnb = lnb_high
            Return "KU Band(11300)"
        End If
        If lnb_type = "Universal" And lnb_low = 10000 And lnb_high = 10450 Then
            lnb = lnb_low
            Return "KU(10000/10450)"
        End If

        If lnb_type = "Universal" And lnb_low = 0 And lnb_high = 10750 Then
            lnb = lnb_high
            Return "KU(10750)"
        End If

        ' Any other combination gives User, with lnb set to the low frequency; Standard 9750 with
        ' high 0, for example, returns User and 9750 because no case above covers it.
        lnb = lnb_low
        Return "User"

    End Function



End Module
