''' <summary>
''' A dialog that has the user pick a saved configuration folder, reads the first named satellite
''' entry from that folder's sat.xml and flattens it into one semicolon-separated string in
''' buffer_setting. The constructor applies translated captions before Load runs, and Load then puts
''' the system description into the title. Loading goes through frmCaricaFile, which receives the
''' setting type and hands back the chosen folder. Both buttons set Tag to "OFF" and close the form,
''' but only a finished load leaves a non-empty buffer_setting.
''' </summary>
Public Class frmCaricaPref

    ''' <summary>
    ''' Stays "" unless a load finishes; the close button resets it to "", so an empty value marks a
    ''' close without loading.
    ''' </summary>
    Public buffer_setting As String = ""

    ''' <summary>
    ''' Index into wtb_TipoSistema, also passed as text to the file picker; it must be set before
    ''' the form is shown, because Load reads it.
    ''' </summary>
    Public wsettingType As Integer


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each "{" in the caption becomes a line feed, so a single-line translated text can still
        ' hold line breaks.
        lblInfo.Text = Replace(lblInfo.Text, "{", vbLf) 'linee

        ' Only a title containing "XXX" is changed, so a translated title from ImpostaLingua needs
        ' that placeholder for the description to appear.
        Me.Text = Replace(Me.Text, "XXX", wtb_TipoSistema(wsettingType).Descrizione)
    End Sub

   
    Private Sub btsalva_Click(sender As Object, e As EventArgs) Handles btSalva.Click
        'carica buffer da file
        Dim frm_file As New frmCaricaFile
        frm_file.typeSoloBuffer = False
        ' The same field carries the setting type into the picker and, once the picker closes, is
        ' read back below as the chosen folder.
        frm_file.typeSoloPath = "" & wsettingType
        frm_file.ShowDialog()

        Dim wbuffer As String
        ' A Tag still Nothing means no folder was chosen, and the form then stays open unchanged.
        If frm_file.Tag <> Nothing Then
            'CARICA PER UN SOLO SAT
            wPath = frm_file.typeSoloPath & "\sat.xml"
            wbuffer = ""
            'carica sat
            If Not System.IO.File.Exists(wPath) Then
                ' If sat.xml is missing, the message is shown and the form stays open with
                ' buffer_setting untouched.
                Dim wfrmErrore As New frmMessageBox("Display", 5, msg034)
                wfrmErrore.ShowDialog()
                Exit Sub
            End If

            Dim reader As System.IO.StreamReader = New System.IO.StreamReader(wPath, System.Text.Encoding.GetEncoding("UTF-8"))
            Dim xmlIn As Xml.XmlReader = Xml.XmlReader.Create(reader)

            Do While Not xmlIn.EOF
                Try
                    'legge la riga leggi prima di iniziare il ciclo perchè poi se legge subito un end element va in errore
                    xmlIn.Read()
                Catch
                    ' On malformed XML, both readers are closed before the message and the method
                    ' returns without setting buffer_setting.
                    xmlIn.Close()
                    reader.Close()
                    Dim wfrmErrore As New frmMessageBox("Display", 5, msg034)
                    wfrmErrore.ShowDialog()
                    Exit Sub
                End Try

                With xmlIn

                    ' Skipping the closing tag stops a second header triple when no sat element
                    ' matches before the end of satellites.
                    If .NodeType <> Xml.XmlNodeType.EndElement AndAlso .Name = "satellites" Then
                        wbuffer &= .GetAttribute("tuner_num") & ";"
                        wbuffer &= .GetAttribute("longitude") & ";"
                        wbuffer &= .GetAttribute("latitude") & ";"
                    End If
                    ' Only the first sat element with a name attribute is used, because the Exit
                    ' Do below ends the loop after it.
                    If .Name = "sat" And Not .GetAttribute("name") Is Nothing Then

                        Dim wsatellite As New spark_Sat
                        ' With NumberStyles.Integer, surrounding spaces and a sign are
                        ' accepted. A value such as "12.5", or a missing attribute, leaves the
                        ' field at 0.
                        Int32.TryParse(.GetAttribute("longitude"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.longitude)
                        wsatellite.sat_type = .GetAttribute("sat_type")
                        Int32.TryParse(.GetAttribute("tuner_type_idex"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.tuner_type_idex)
                        wsatellite.lnb = .GetAttribute("lnb")
                        wsatellite.k22 = .GetAttribute("k22")
                        wsatellite.v12 = .GetAttribute("v12")
                        wsatellite.diseqc1_0 = .GetAttribute("diseqc1.0")
                        wsatellite.diseqc1_1 = .GetAttribute("diseqc1.1")
                        wsatellite.power = .GetAttribute("power")
                        wsatellite.motor = .GetAttribute("motor")
                        Int32.TryParse(.GetAttribute("UserFreq"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.UserFreq)
                        Int32.TryParse(.GetAttribute("unicable_channel"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.unicable_channel)
                        Int32.TryParse(.GetAttribute("unicable_freq"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.unicable_freq)
                        Int32.TryParse(.GetAttribute("unicable_sat"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.unicable_sat)

                        wsatellite.lnb_2 = .GetAttribute("lnb_2")
                        wsatellite.k22_2 = .GetAttribute("k22_2")
                        wsatellite.v12_2 = .GetAttribute("v12_2")
                        wsatellite.diseqc1_0_2 = .GetAttribute("diseqc1.0_2")
                        wsatellite.diseqc1_1_2 = .GetAttribute("diseqc1.1_2")
                        wsatellite.power_2 = .GetAttribute("power_2")
                        wsatellite.motor_2 = .GetAttribute("motor_2")
                        Int32.TryParse(.GetAttribute("UserFreq_2"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.UserFreq_2)
                        Int32.TryParse(.GetAttribute("unicable_channel_2"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.unicable_channel_2)
                        Int32.TryParse(.GetAttribute("unicable_freq_2"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.unicable_freq_2)
                        Int32.TryParse(.GetAttribute("unicable_sat_2"), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, wsatellite.unicable_sat_2)

                        ' Field order is fixed: the three header fields, then 12 fields for the
                        ' first tuner and 11 with the _2 suffix. sat_type and longitude are read
                        ' but not written. E.g. tuner_num "2", longitude "130", latitude "450"
                        ' give "2;130;450;" followed by the tuner fields.
                        wbuffer &= wsatellite.tuner_type_idex.ToString & ";"
                        wbuffer &= wsatellite.lnb.ToString & ";"
                        wbuffer &= wsatellite.k22.ToString & ";"
                        wbuffer &= wsatellite.v12.ToString & ";"
                        wbuffer &= wsatellite.diseqc1_0.ToString & ";"
                        wbuffer &= wsatellite.diseqc1_1.ToString & ";"
                        wbuffer &= wsatellite.power.ToString & ";"
                        wbuffer &= wsatellite.motor.ToString & ";"
                        wbuffer &= wsatellite.UserFreq.ToString & ";"
                        wbuffer &= wsatellite.unicable_channel.ToString & ";"
                        wbuffer &= wsatellite.unicable_freq.ToString & ";"
                        wbuffer &= wsatellite.unicable_sat.ToString & ";"

                        wbuffer &= wsatellite.lnb_2.ToString & ";"
                        wbuffer &= wsatellite.k22_2.ToString & ";"
                        wbuffer &= wsatellite.v12_2.ToString & ";"
                        wbuffer &= wsatellite.diseqc1_0_2.ToString & ";"
                        wbuffer &= wsatellite.diseqc1_1_2.ToString & ";"
                        wbuffer &= wsatellite.power_2.ToString & ";"
                        wbuffer &= wsatellite.motor_2.ToString & ";"
                        wbuffer &= wsatellite.UserFreq_2.ToString & ";"
                        wbuffer &= wsatellite.unicable_channel_2.ToString & ";"
                        wbuffer &= wsatellite.unicable_freq_2.ToString & ";"
                        ' The last field has no trailing ";", so splitting the full buffer on ";"
                        ' yields 26 parts.
                        wbuffer &= wsatellite.unicable_sat_2.ToString
                        Exit Do
                    End If
                End With

            Loop
            xmlIn.Close()
            reader.Close()

            ' This message and the assignment run whenever parsing ends without error, even if no
            ' sat element matched, in which case the buffer holds only the header fields or is
            ' empty.
            Dim wfrmMessageBox As New frmMessageBox("Display", 2, msg047)
            wfrmMessageBox.ShowDialog()

            buffer_setting = wbuffer
            Me.Cursor = Cursors.Default
            ' Both exits set Tag to "OFF" before closing; only buffer_setting tells a load from a
            ' plain close.
            Me.Tag = "OFF"
            Me.Close()


        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the controls it relabels already exist.
        ImpostaLingua()
    End Sub

    Public Sub ImpostaLingua()

        ' With no language selected, the designer captions stay as they are.
        If s_Lingua = "" Then
            Exit Sub
        End If

        btSalva.Text = CercaTraduzione("carica", s_Lingua)
        btChiudi.Text = CercaTraduzione("chiudi", s_Lingua)
        Me.Text = CercaTraduzione("caricaconfig", s_Lingua)
        lblInfo.Text = CercaTraduzione("configspark", s_Lingua)

    End Sub

    Private Sub btChiudi_Click(sender As Object, e As EventArgs) Handles btChiudi.Click
        ' Clearing here drops any earlier value, so closing never passes on an old buffer.
        buffer_setting = ""
        Me.Cursor = Cursors.Default
        Me.Tag = "OFF"
        Me.Close()
    End Sub

   
End Class
