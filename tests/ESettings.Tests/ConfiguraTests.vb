Imports Microsoft.Win32

''' <summary>
''' Job 11: a profile saved through frmConfigura's saving code is the one the readers find.
''' </summary>
Public Class ConfiguraTests

    ''' <summary>
    ''' The test writes to the real current-user registry key. Every option it may overwrite is
    ''' captured first and written back in the Finally block, even when an assertion fails.
    ''' </summary>
    <Fact>
    Public Sub ProfiloSalvatoElencatoECancellato()
        AvviaProgramma()
        ' The key is opened writable because this same handle later sets Default and deletes the
        ' profile subkey. The next line requires both the key and its Default value to exist.
        Dim chiave As RegistryKey = Registry.CurrentUser.OpenSubKey("eSettings+", True)
        Dim vecchioDefault As String = chiave.GetValue("Default").ToString
        ' SalvaConfigurazione changes this shared value (checked further down), so it is kept here
        ' and restored afterwards.
        Dim vecchioSetting As Byte = s_Setting_Corrente
        Dim opzioni As String() = {"Default", "Lingua", "numerapreferiti", "Proxy", "urlProxy", "portProxy", "userProxy", "passwordProxy"}
        ' Only options that already exist are recorded, as the objects GetValue returned. The
        ' Finally block writes back exactly those names.
        Dim vecchie = opzioni.Where(Function(n) chiave.GetValue(n) IsNot Nothing).ToDictionary(Function(n) n, Function(n) chiave.GetValue(n))
        ' Lower case: Mono gives subkey names back in lower case.
        Dim nome As String = "test-configura-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The form is created outside the Try so the Finally can dispose it. Only its save and
        ' delete methods are called, and it is never shown.
        Dim frm As New frmConfigura
        Try
            ' Each field gets a distinct non-default value, such as ports 2121 and 2323 and
            ' passive FTP False. That way a read-back can tell a written value from a default.
            Dim prof As New SottochiaveProfili With {.Profilo = nome, .indirizzo = "127.0.0.1", .user = "utente",
                .password = "segreta", .portaFTP = 2121, .portaTelnet = 2323, .ftpPassivo = False, .dir1 = "/a/",
                .dir2 = "/b/", .settings = SettingType.Spark, .codSetting = SettingType.Spark, .impostDecoder = "1;2;3"}
            ' profDefault names the new profile, which makes it the default that the receiver
            ' dialogs below must preselect.
            Dim opz As New chiaveProfili With {.Lingua = "Italiano", .profDefault = nome, .numerapreferiti = True,
                .Proxy = False, .urlProxy = "", .portProxy = 0, .userProxy = "", .passwordProxy = ""}
            Assert.True(frm.SalvaConfigurazione(prof, "", "", "", opz))

            ' Read back the way frmCaricaFTP, frmSalvaFTP, FrmSalvaFile and Form1_Load read them.
            Dim p As RegistryKey = chiave.OpenSubKey(nome)
            ' Value names are read with the casing the readers use, so a renamed value fails here.
            Assert.Equal("127.0.0.1", p.GetValue("Indirizzo").ToString)
            Assert.Equal("utente", p.GetValue("User").ToString)
            Assert.Equal("segreta", p.GetValue("Password").ToString)
            ' PortaFTP is converted straight from the stored object, while PortaTelnet goes
            ' through its string form, as each reader does. A change in the stored type breaks one
            ' of the two.
            Assert.Equal(2121, CInt(p.GetValue("PortaFTP")))
            Assert.Equal(2323, CType(p.GetValue("PortaTelnet").ToString, Integer))
            Assert.False(CBool(p.GetValue("FTPPassivo")))
            Assert.Equal("/a/", p.GetValue("Dir1").ToString)
            Assert.Equal("/b/", p.GetValue("Dir2").ToString)
            ' GetValue returns an Object, so the comparison with the enum is done with = at run
            ' time rather than through Assert.Equal.
            Assert.True(p.GetValue("CodSettings") = SettingType.Spark)
            Assert.True(CByte(p.GetValue("Settings")) = SettingType.Spark)
            Assert.Equal("1;2;3", p.GetValue("impostDecoder").ToString)
            ' ProxyUrl is read from the profile subkey, not the parent key. It must be present
            ' there as an empty string, or ToString on Nothing throws.
            Assert.Equal("", p.GetValue("ProxyUrl").ToString)
            Assert.Equal(nome, chiave.GetValue("Default").ToString)
            Assert.Equal("Italiano", chiave.GetValue("Lingua").ToString)
            Assert.True(CBool(chiave.GetValue("numerapreferiti")))
            ' Proxy went in as False and is parsed from its string form by CBool.
            Assert.False(CBool(chiave.GetValue("Proxy").ToString))
            ' What the main window takes: the language and the default profile's system.
            Assert.Equal("Italiano", s_Lingua)
            Assert.True(s_Setting_Corrente = SettingType.Spark)

            ' The profile lists of the receiver dialogs, with the new default preselected.
            For Each f As Form In New Form() {New frmCaricaFTP, New frmSalvaFTP}
                ' Show raises Load before the combo box is inspected.
                f.Show()
                ' Find with True also searches nested containers. Index 0 throws if no control has
                ' that name.
                Dim cb As ComboBox = CType(f.Controls.Find("cbProfilo", True)(0), ComboBox)
                Assert.Contains(nome, cb.Items.Cast(Of String))
                ' The new profile is selected only because the saved Default still names it at
                ' this point.
                Assert.Equal(nome, cb.SelectedItem.ToString)
                f.Dispose()
            Next
            ' The save dialog offers the Spark profile's decoder settings.
            Dim fs As New frmSalvaFile
            Dim cbi As ComboBox = CType(fs.Controls.Find("cbImpostDecoder", True)(0), ComboBox)
            ' Each item pairs a profile name with its impostDecoder string. The check needs both
            ' halves to match the profile saved above.
            Assert.Contains(cbi.Items.Cast(Of System.Collections.DictionaryEntry), Function(d) d.Key.ToString = nome AndAlso d.Value.ToString = "1;2;3")
            fs.Dispose()

            ' The default profile is kept; once another is the default, it goes.
            Assert.False(frm.CancellaProfilo(nome))
            ' Putting the earlier Default back first is what lets the second delete succeed.
            chiave.SetValue("Default", vecchioDefault)
            Assert.True(frm.CancellaProfilo(nome))
            Assert.DoesNotContain(nome, chiave.GetSubKeyNames())
        Finally
            For Each n As String In vecchie.Keys
                chiave.SetValue(n, vecchie(n))
            Next
            ' The False argument stops an exception when CancellaProfilo has already removed the
            ' subkey.
            chiave.DeleteSubKeyTree(nome, False)
            ' s_Lingua is set to English, not to a recorded earlier value.
            s_Lingua = "English"
            s_Setting_Corrente = vecchioSetting
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The decoder settings of a Spark profile come from the sat.xml of the folder picked in
    ''' frmCaricaPref; a folder without one shows msg034 and loads nothing.
    ''' </summary>
    <Fact>
    Public Sub ImpostazioniDecoder_DaSatXml()
        AvviaProgramma()
        ' Both messages are looked up in the current language, so they match the text the form
        ' shows.
        msg034 = CercaTraduzione("msg034", s_Lingua) : msg047 = CercaTraduzione("msg047", s_Lingua)
        ' These are the attribute names of the first tuner. The second tuner repeats all but the
        ' first, with an _2 suffix.
        Dim campi = {"tuner_type_idex", "lnb", "k22", "v12", "diseqc1.0", "diseqc1.1", "power", "motor", "UserFreq", "unicable_channel", "unicable_freq", "unicable_sat"}
        Dim piena = CartellaTemp("pref")
        ' This builds one sat element with tuner_num 2 and every tuner attribute set to 1: the 12
        ' names above plus 11 suffixed copies.
        File.WriteAllText(piena & "sat.xml", "<satellites tuner_num='2' longitude='0' latitude='0'><sat name='X' " &
            String.Join(" ", campi.Concat(campi.Skip(1).Select(Function(c) c & "_2")).Select(Function(c) c & "='1'")) & "/></satellites>")
        ' Each case is a tuple of folder, expected message and expected buffer. The empty folder
        ' expects msg034 and an empty buffer. The full one expects msg047 and "2;0;0;" followed by
        ' 23 ones, which fits tuner_num, longitude and latitude followed by the 12 + 11 attribute
        ' values.
        For Each prova In {(CartellaTemp("pref-vuota"), msg034, ""), (piena, msg047, "2;0;0;" & String.Join(";", Enumerable.Repeat("1", 23)))}
            Dim messaggi As New List(Of String)
            Dim frm As New frmCaricaPref With {.wsettingType = SettingType.Spark}
            Try
                ' The handler types the folder into the folder picker and presses its button. It
                ' records and closes each message box, so no modal dialog is left waiting.
                RispondiDialoghi(Sub() Chiama(frm, "btsalva_Click"),
                                 Sub(f)
                                     If TypeOf f Is frmCaricaFile Then
                                         ' CartellaTemp paths end with a separator (sat.xml is
                                         ' appended directly above), so the folder is handed over
                                         ' without it.
                                         Ctl(f, "txtPercorso").Text = prova.Item1.TrimEnd(Path.DirectorySeparatorChar)
                                         Ctl(f, "btSalva").PerformClick()
                                     ElseIf TypeOf f Is frmMessageBox Then
                                         messaggi.Add(CType(f, frmMessageBox).Testo)
                                         f.Close()
                                     End If
                                 End Sub)
            Finally
                frm.Dispose()
            End Try
            ' Exactly one message is expected per case.
            Assert.Equal({prova.Item2}, messaggi)
            ' An empty buffer_setting means nothing was loaded.
            Assert.Equal(prova.Item3, frm.buffer_setting)
        Next
    End Sub

End Class
