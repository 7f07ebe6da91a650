' The tests share the program's global tables and registry, so they run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared set-up of the tests: the program's own start (registry, language, lookup tables) runs once,
''' with the test's bin folder as the startup path, as when the program starts.
''' </summary>
Public Module TestBase
    Private avviato As Boolean = False

    Public Sub AvviaProgramma()
        If avviato Then Return
        ' Mono's file dialogs start from the folder and names they remembered (~/.mono/mwf_config); a
        ' remembered folder that no longer exists keeps their Save button from answering.
        IO.File.Delete(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono", "mwf_config"))
        ' The program reads its data files beside Application.StartupPath, which under the test
        ' host is the host's folder: they are put there as the program's setup puts them beside it.
        For Each modello In {"*.lng", "pref_*.abs", "readme.txt"}
            For Each file In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, modello)
                IO.File.Copy(file, Path.Combine(Application.StartupPath, Path.GetFileName(file)), True)
            Next
        Next
        Dim chiave As Microsoft.Win32.RegistryKey = Nothing
        InizializzaRegistro(chiave)
        s_Lingua = "English"
        InizializzaDati()
        avviato = True
    End Sub

    ''' <summary>A control or field of a form (or any object), by name, public or not.</summary>
    Public Function Ctl(f As Object, nome As String) As Object
        Const membri = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim p = f.GetType().GetProperty(nome, membri)
        Return If(p IsNot Nothing, p.GetValue(f), f.GetType().GetField(nome, membri).GetValue(f))
    End Function

    Public Function CartellaTemp(nome As String) As String
        Dim p = Path.Combine(Path.GetTempPath(), "esettings-tests", nome & "-" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(p)
        Return p & Path.DirectorySeparatorChar
    End Function
End Module
