Imports System.Text.RegularExpressions
Imports Microsoft.Win32

''' <summary>
''' The rules of the shared module that the start rests on: the registry defaults and the language lookup.
''' </summary>
Public Class GenericoTests

    <Fact>
    Public Sub Registro_crea_i_default_e_conserva_i_valori_esistenti()
        Dim chiave As RegistryKey = Nothing
        Assert.True(InizializzaRegistro(chiave))
        Dim nomeProfilo As String = chiave.GetValue("Default").ToString()
        Dim profilo As RegistryKey = chiave.OpenSubKey(nomeProfilo, True)
        Assert.NotNull(profilo)
        For Each nome In {"Indirizzo", "User", "Password", "PortaFTP", "PortaTelnet", "FTPPassivo", "Dir1", "Dir2", "Settings", "CodSettings", "impostDecoder"}
            Assert.NotNull(profilo.GetValue(nome))
        Next
        Assert.NotNull(chiave.GetValue("Lingua"))

        ' a value the user changed stays; one that is missing comes back with its default
        Dim indirizzo As Object = profilo.GetValue("Indirizzo")
        profilo.SetValue("Indirizzo", "127.0.0.9")
        chiave.DeleteValue("numerapreferiti", False)
        Assert.True(InizializzaRegistro(chiave))
        Assert.Equal("127.0.0.9", chiave.OpenSubKey(nomeProfilo).GetValue("Indirizzo").ToString())
        Assert.Equal("False", chiave.GetValue("numerapreferiti").ToString())
        profilo.SetValue("Indirizzo", indirizzo)
    End Sub

    <Fact>
    Public Sub Ogni_chiave_chiesta_dal_codice_ha_il_testo_in_ogni_lingua()
        AvviaProgramma()
        Dim sorgenti As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "src")
        Dim chiavi As New HashSet(Of String)
        For Each file In Directory.GetFiles(sorgenti, "*.vb")
            For Each m As Match In Regex.Matches(IO.File.ReadAllText(file), "CercaTraduzione\(""([^""]+)""")
                chiavi.Add(m.Groups(1).Value)
            Next
        Next
        Assert.True(chiavi.Count > 200)
        For Each lingua In {"English", "Italiano"}
            Dim mancanti = chiavi.Where(Function(k) CercaTraduzione(k, lingua) = k).ToList()
            Assert.Empty(mancanti)
        Next
        Assert.Equal("Close", CercaTraduzione("chiudi", "English"))
        Assert.Equal("nessuna_chiave", CercaTraduzione("nessuna_chiave", "English"))
        Assert.Contains("XXX", CercaTraduzione("msg027", "Italiano"))
    End Sub
End Class
