Imports System.Diagnostics
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Runs azione while a timer hands every modal dialog that opens to risposta, which answers it.
''' </summary>
Public Module Dialoghi
    Public Sub RispondiDialoghi(azione As Action, risposta As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                       risposta(f)
                                   Next
                               End Sub
        timer.Start()
        Try
            azione()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub
End Module

''' <summary>
''' The receiver stand-in (stubs/receiver: FTP and telnet on free loopback ports) over a temporary
''' root holding an Enigma2 set (/etc/tuxbox/, /etc/enigma2/) and a Neutrino HD set
''' (/var/tuxbox/config/, /var/tuxbox/config/zapit/), and temporary registry profiles pointing at it.
''' </summary>
Public Class RicevitoreFixture
    Implements IDisposable

    Public ReadOnly Radice As String = CartellaTemp("ricevitore")
    Public ReadOnly PortaFTP As Integer = PortaLibera()
    Public ReadOnly PortaTelnet As Integer = PortaLibera()
    Public ReadOnly LogTelnet As String = Radice & "telnet.log"
    Public ReadOnly Suffisso As String = Guid.NewGuid().ToString("N").Substring(0, 6)
    Private ReadOnly profili As New List(Of String)

    Public Sub New()
        Prepara()
        Assert.Equal(0, Script("start.sh", $"""{Radice}"" {PortaFTP} {PortaTelnet} ""{LogTelnet}"""))

        Profilo("E2", 0, "127.0.0.1", PortaFTP, "/etc/tuxbox/", "/etc/enigma2/")
        Profilo("Neutrino", 4, "127.0.0.1", PortaFTP, "/var/tuxbox/config/", "/var/tuxbox/config/zapit/")
        Profilo("Indirizzo", 0, "ricevitore.invalid", PortaFTP, "/etc/tuxbox/", "/etc/enigma2/")
        Profilo("Zero", 0, "0.0.0.0", PortaFTP, "/etc/tuxbox/", "/etc/enigma2/")
        Profilo("Chiusa", 0, "127.0.0.1", PortaLibera(), "/etc/tuxbox/", "/etc/enigma2/")
        Profilo("Cartella", 0, "127.0.0.1", PortaFTP, "/etc/tuxbox/", "/etc/manca/")
    End Sub

    ''' <summary>(Re)writes both sets on the receiver; each folder also holds a file of its own.</summary>
    Public Sub Prepara()
        Dim c = Function(p As String) Path.Combine(Radice, p)
        For Each d In {"etc", "var"}
            If Directory.Exists(c(d)) Then Directory.Delete(c(d), True)
        Next
        Directory.CreateDirectory(c("etc/tuxbox")) : Directory.CreateDirectory(c("etc/enigma2"))
        Directory.CreateDirectory(c("var/tuxbox/config/zapit"))
        Scrivi(c("etc/tuxbox/satellites.xml"), "<?xml version='1.0' encoding='UTF-8'?>
<satellites>
	<sat name='13.0E Hot Bird' flags='0' position='130'>
		<transponder frequency='11766000' symbol_rate='27500000' polarization='0' fec_inner='2' system='0' modulation='1' />
	</sat>
	<sat name='19.2E Astra' flags='0' position='192'>
		<transponder frequency='11494000' symbol_rate='22000000' polarization='0' fec_inner='4' system='1' modulation='2' />
	</sat>
</satellites>
")
        Scrivi(c("etc/tuxbox/tuner.conf"), "resta")
        Scrivi(c("etc/enigma2/lamedb"), "eDVB services /4/
transponders
00820000:3e80:013e
	s 11766000:27500000:0:2:130:2:0
/
00c00000:0401:0001
	s 11494000:22000000:0:4:192:2:0:1:2:0:2
/
end
services
0001:00820000:3e80:013e:1:0
Rai 1
p:RAI
0003:00c00000:0401:0001:1:0
Das Erste
p:ARD
0005:00c00000:0401:0001:2:0
Radio Eins
p:ARD
end
")
        Scrivi(c("etc/enigma2/bouquets.tv"), "#NAME User - bouquets (TV)
#SERVICE 1:7:1:0:0:0:0:0:0:0:FROM BOUQUET 'userbouquet.preferiti.tv' ORDER BY bouquet
")
        Scrivi(c("etc/enigma2/bouquets.radio"), "#NAME User - bouquets (Radio)
#SERVICE 1:7:2:0:0:0:0:0:0:0:FROM BOUQUET 'userbouquet.radio.radio' ORDER BY bouquet
")
        Scrivi(c("etc/enigma2/userbouquet.preferiti.tv"), "#NAME Preferiti
#SERVICE 1:0:1:1:3E80:13E:820000:0:0:0:
#SERVICE 1:0:1:3:401:1:C00000:0:0:0:
")
        Scrivi(c("etc/enigma2/userbouquet.radio.radio"), "#NAME Radio
#SERVICE 1:0:2:5:401:1:C00000:0:0:0:
")
        Scrivi(c("etc/enigma2/settings"), "resta")
        Scrivi(c("var/tuxbox/config/satellites.xml"), "<?xml version='1.0' encoding='UTF-8'?>
<satellites>
 <sat name='Hot Bird 13.0E' flags='0' position='130'><transponder frequency='11766000' symbol_rate='27500000' polarization='0' fec_inner='3'/></sat>
 <sat name='Astra 19.2E' flags='0' position='192'><transponder frequency='11494000' symbol_rate='22000000' polarization='0' fec_inner='4'/></sat>
</satellites>")
        Scrivi(c("var/tuxbox/config/zapit/services.xml"), "<?xml version='1.0' encoding='UTF-8'?>
<zapit api='4'>
 <sat name='Hot Bird 13.0E' position='130' diseqc='0' uncommited='0'>
  <TS id='3e80' on='013e' frq='11766000' inv='2' sr='27500000' fec='3' pol='0'>
   <S i='0001' n='Rai 1' v='0200' a='0281' p='0200' pmt='0102' tx='0000' t='1' vt='0' s='0' num='1' f='0'/>
  </TS>
 </sat>
 <sat name='Astra 19.2E' position='192' diseqc='1' uncommited='0'>
  <TS id='0401' on='0001' frq='11494000' inv='2' sr='22000000' fec='21' pol='0'>
   <S i='0003' n='Das Erste' v='0065' a='0066' p='0065' pmt='0064' tx='0000' t='1' vt='1' s='0' num='3' f='0'/>
   <S i='0005' n='Radio Eins' v='0000' a='0070' p='0070' pmt='0068' tx='0000' t='2' vt='0' s='0' num='5' f='0'/>
  </TS>
 </sat>
</zapit>
")
        Scrivi(c("var/tuxbox/config/zapit/bouquets.xml"), "<?xml version='1.0' encoding='UTF-8'?><zapit>
<Bouquet name='RAI' hidden='0' locked='0'><S i='0001' n='Rai 1' t='3e80' on='013e' s='130' frq='11766'/></Bouquet></zapit>")
        Scrivi(c("var/tuxbox/config/zapit/ubouquets.xml"), "<?xml version='1.0' encoding='UTF-8'?><zapit>
<Bouquet name='Preferiti' hidden='0' locked='0'>
 <S i='0001' n='Rai 1' t='3e80' on='013e' s='130' frq='11766'/>
 <S i='0003' n='Das Erste' t='0401' on='0001' s='192' frq='11494'/>
</Bouquet></zapit>")
        Scrivi(c("var/tuxbox/config/zapit/zapit.conf"), "resta")
    End Sub

    Public Function Nome(profilo As String) As String
        ' Lower case: Mono gives subkey names back in lower case.
        Return ("zztest-" & profilo & "-" & Suffisso).ToLower
    End Function

    Private Sub Profilo(nomeProf As String, codSettings As Integer, indirizzo As String, porta As Integer, dir1 As String, dir2 As String)
        Using k = Registry.CurrentUser.CreateSubKey("eSettings+\" & Nome(nomeProf))
            k.SetValue("Indirizzo", indirizzo) : k.SetValue("User", "root")
            ' Both names, as frmConfigura writes them: Mono's registry tells value names apart by case.
            k.SetValue("Password", "root")
            k.SetValue("PortaFTP", porta) : k.SetValue("PortaTelnet", PortaTelnet) : k.SetValue("FTPPassivo", "True")
            k.SetValue("Dir1", dir1) : k.SetValue("Dir2", dir2)
            k.SetValue("Settings", codSettings) : k.SetValue("CodSettings", codSettings)
        End Using
        profili.Add(Nome(nomeProf))
    End Sub

    Public Shared Sub Scrivi(file As String, testo As String)
        IO.File.WriteAllText(file, testo.Replace("'", """"), New UTF8Encoding(False))
    End Sub

    Public Shared Function PortaLibera() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim p = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    ''' <summary>Runs stubs/&lt;cartella&gt;/&lt;script&gt; (found above the test's folder) with bash.</summary>
    Public Shared Function Script(nomeScript As String, argomenti As String, Optional cartella As String = "receiver") As Integer
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(d.FullName, "stubs", cartella, nomeScript))
            d = d.Parent
        End While
        Using p = Process.Start(New ProcessStartInfo("bash", $"""{Path.Combine(d.FullName, "stubs", cartella, nomeScript)}"" {argomenti}") With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Script("stop.sh", CStr(PortaFTP))
        For Each p In profili
            Registry.CurrentUser.DeleteSubKeyTree("eSettings+\" & p, False)
        Next
    End Sub
End Class

''' <summary>
''' Reading from and writing to the receiver through frmCaricaFTP / frmSalvaFTP's own code against
''' the stand-ins, and the error paths of the ftp class and of the two dialogs.
''' </summary>
<Collection("Programma")>
Public Class ReceiverTests
    Implements IClassFixture(Of RicevitoreFixture)

    Private ReadOnly r As RicevitoreFixture
    Private ReadOnly messaggi As New List(Of String)

    Public Sub New(fixture As RicevitoreFixture)
        AvviaProgramma()
        r = fixture
        msg020 = CercaTraduzione("msg020", "English") : msg022 = CercaTraduzione("msg022", "English")
        msg023 = CercaTraduzione("msg023", "English") : msg025 = "Channel list updated. The receiver restarts now"
    End Sub

    ''' <summary>
    ''' Shows the dialog, picks the profile and clicks its button, while a timer answers every
    ''' modal dialog (message boxes are recorded and closed; the PID import is answered NO).
    ''' Returns the log that the dialog wrote in txtMessaggio. With chiudiDopo, Close is clicked
    ''' once while the dialog is at work, as soon as the log shows that text: the dialog stays open.
    ''' </summary>
    Private Function Esegui(frm As Form, profilo As String, Optional chiudiDopo As String = Nothing) As String
        Dim log As String = ""
        Dim chiusoAlClic As Boolean = False
        Dim txt = frm.Controls.Find("txtMessaggio", True)(0)
        AddHandler txt.TextChanged, Sub()
                                        log = txt.Text
                                        If chiudiDopo IsNot Nothing AndAlso log.Contains(chiudiDopo) Then
                                            chiudiDopo = Nothing
                                            frm.BeginInvoke(Sub()
                                                                CType(frm.Controls.Find("btChiudi", True)(0), Button).PerformClick()
                                                                chiusoAlClic = frm.IsDisposed
                                                            End Sub)
                                        End If
                                    End Sub
        frm.Show()
        Dim cb = CType(frm.Controls.Find("cbProfilo", True)(0), ComboBox)
        ' The default profile is preselected (Mono's registry gives subkey names in lower case), or
        ' the first one when the default names no profile.
        Assert.Equal(Math.Max(0, cb.FindStringExact("" & Registry.CurrentUser.OpenSubKey("eSettings+").GetValue("Default"))), cb.SelectedIndex)
        cb.SelectedItem = r.Nome(profilo)
        RispondiDialoghi(Sub() CType(frm.Controls.Find("btSalva", True)(0), Button).PerformClick(),
                         Sub(f)
                             If TypeOf f Is frmMessageBox Then messaggi.Add(CType(f, frmMessageBox).Testo) : f.Close()
                             If TypeOf f Is frmAggiornaPID Then CType(f.Controls.Find("btChiudi", True)(0), Button).PerformClick()
                         End Sub)
        Assert.False(chiusoAlClic)
        If Not frm.IsDisposed Then frm.Dispose()
        Return log
    End Function

    Private Function Cartella(p As String) As String
        Return Path.Combine(r.Radice, p)
    End Function

    Private Shared Function Canali() As String
        Return String.Join(";", tb_ListaCanaliGenerali.Select(Function(c) c.NomeCanale).OrderBy(Function(s) s, StringComparer.Ordinal))
    End Function

    Private Shared Function Bouquet() As String
        Return String.Join(";", From b In tb_ListaPreferiti Where b.idChannel = -1 And b.CanaleName = "" Select b.BouquetName)
    End Function

    <Fact>
    Public Sub Lettura_Enigma2_e_Neutrino()
        r.Prepara()
        Dim frm As New frmCaricaFTP
        ' A click on Close during the load is not taken: the load ends as without it.
        Dim log = Esegui(frm, "E2", "lamedb")
        Assert.Equal(SettingType.Enigma2, frm.Tag)
        For Each f In {"satellites.xml", "lamedb", "bouquets.tv", "userbouquet.preferiti.tv", "bouquets.radio", "userbouquet.radio.radio"}
            Assert.Contains(f, log)
            Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Temp", f)), f)
        Next
        Assert.Equal("Das Erste;Radio Eins;Rai 1", Canali())
        Assert.Contains("Preferiti", Bouquet())
        Assert.Equal(r.Nome("E2"), nomefileAperto)

        frm = New frmCaricaFTP
        log = Esegui(frm, "Neutrino")
        Assert.Equal(SettingType.NeutrinoAPI4, frm.Tag)
        Assert.Contains("services.xml", log)
        Assert.Equal("Das Erste;Radio Eins;Rai 1", Canali())
        Assert.Contains("Preferiti", Bouquet())
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub Scrittura_Enigma2_e_Neutrino()
        For Each prova In {("E2", "etc/tuxbox", "etc/enigma2", "userbouquet.vecchio.tv", {"satellites.xml"}, {"lamedb", "bouquets.tv", "bouquets.radio"},
                            {"wget -O /dev/null -q 'http://localhost/web/message?text=Channel%20list%20updated%2E%20The%20receiver%20restarts%20now&type=2&timeout=5'",
                             "wget -O /dev/null -q 'http://root:root@localhost/web/powerstate?newstate=3'"}),
                           ("Neutrino", "var/tuxbox/config", "var/tuxbox/config/zapit", "ubouquets.vecchio", {"satellites.xml"}, {"services.xml", "bouquets.xml", "ubouquets.xml"},
                            {"wget -q -O /dev/null 'http://localhost/control/message?popup=Channel%20list%20updated%2E%20The%20receiver%20restarts%20now'",
                             "pzapit -c", "reboot"})}
            r.Prepara()
            Dim dir1 = Cartella(prova.Item2), dir2 = Cartella(prova.Item3)
            Esegui(New frmCaricaFTP, prova.Item1)
            ' An edit: the first bouquet gets a new name.
            Dim primo = tb_ListaPreferiti.First(Function(b) b.idChannel = -1 And b.CanaleName = "").IDBouquet
            For Each b In tb_ListaPreferiti.Where(Function(x) x.IDBouquet = primo)
                b.BouquetName = "Modificato"
            Next
            File.WriteAllText(Path.Combine(dir2, prova.Item4), "vecchio")
            File.Delete(r.LogTelnet)

            ' A click on Close during the upload is not taken: the save ends as without it.
            Dim log = Esegui(New frmSalvaFTP, prova.Item1, "open connection ok")

            Assert.Contains("delete " & prova.Item4, log)
            Assert.False(File.Exists(Path.Combine(dir2, prova.Item4)))
            Assert.True(File.Exists(Path.Combine(dir2, If(prova.Item1 = "E2", "settings", "zapit.conf"))))
            For Each f In prova.Item5
                Assert.True(File.Exists(Path.Combine(dir1, f)), f)
            Next
            For Each f In prova.Item6
                Assert.True(File.Exists(Path.Combine(dir2, f)), f)
            Next
            Assert.Contains(Directory.GetFiles(dir2), Function(f) File.ReadAllText(f).Contains("Modificato"))
            Assert.Equal(prova.Item7, File.ReadAllLines(r.LogTelnet))
        Next
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub Profilo_errato_mostra_i_messaggi()
        Assert.Contains(msg023, Esegui(New frmCaricaFTP, "Indirizzo"))
        Assert.Contains(msg023, Esegui(New frmSalvaFTP, "Zero"))
        Assert.Contains("no connection", Esegui(New frmCaricaFTP, "Chiusa"))
        Assert.Contains("no connection", Esegui(New frmSalvaFTP, "Chiusa"))
        Assert.Empty(messaggi)
        Esegui(New frmCaricaFTP, "Cartella")
        Esegui(New frmSalvaFTP, "Cartella")
        Assert.Equal({msg020, msg020}, messaggi)

        ' With no default profile stored, both dialogs open on the first profile.
        Dim chiave = Registry.CurrentUser.OpenSubKey("eSettings+", True)
        Dim predefinito = chiave.GetValue("Default")
        chiave.DeleteValue("Default")
        Try
            Assert.Contains(msg023, Esegui(New frmCaricaFTP, "Indirizzo"))
            Assert.Contains(msg023, Esegui(New frmSalvaFTP, "Zero"))
        Finally
            chiave.SetValue("Default", predefinito)
        End Try
    End Sub

    <Fact>
    Public Sub Classe_ftp_percorsi_di_errore()
        Dim f As New ftp
        Assert.False(f.OpenFTP("ricevitore.invalid", "root", "root", r.PortaFTP, True, Nothing, Nothing, Nothing))
        Assert.Equal("no connection", f.Errore)
        f.CloseFTP()

        f = New ftp
        Assert.False(f.OpenFTP("127.0.0.1", "root", "root", RicevitoreFixture.PortaLibera(), False, "", "", ""))
        Assert.Equal("no connection", f.Errore)
        f.CloseFTP()

        f = New ftp
        Assert.True(f.OpenFTP("127.0.0.1", "root", "root", r.PortaFTP, True, Nothing, Nothing, Nothing))
        Assert.False(f.isSystemOK("/etc/manca/"))
        Assert.True(f.isSystemOK("/etc/enigma2/"))
        Dim locale = CartellaTemp("ftp") & "manca"
        Assert.False(f.ReadFTP("/etc/enigma2/manca", locale))
        Assert.False(String.IsNullOrEmpty(f.Errore))
        Assert.False(File.Exists(locale))
        Assert.False(f.DeleteFTP("/etc/enigma2/manca"))
        Assert.Contains("lamedb", f.GetDirectoryFtp("/etc/enigma2/", "*.*"))
        ' The session is free again after a listing, and a folder that cannot be entered lists nothing.
        Assert.True(f.ReadFTP("lamedb", locale))
        Assert.Null(f.GetDirectoryFtp("/etc/manca/", "*.*"))
        f.CloseFTP()

        ' Through a proxy, the proxy's user and password go with the request to it.
        Dim proxy As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        proxy.Start()
        Dim porta = CType(proxy.LocalEndpoint, Net.IPEndPoint).Port
        Dim apertura = Threading.Tasks.Task.Run(Function() New ftp().OpenFTP("127.0.0.1", "root", "root", r.PortaFTP, True, "127.0.0.1:" & porta, "utente", "segreta"))
        Using c = proxy.AcceptTcpClient(), lettore As New StreamReader(c.GetStream())
            Dim richiesta As New List(Of String)
            Do
                richiesta.Add(lettore.ReadLine())
            Loop Until String.IsNullOrEmpty(richiesta.Last)
            Assert.Contains("Proxy-Authorization: Basic " & Convert.ToBase64String(Encoding.ASCII.GetBytes("utente:segreta")), richiesta)
        End Using
        Assert.False(apertura.Result)
        proxy.Stop()
    End Sub
End Class
