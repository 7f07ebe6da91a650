' Stand-in for AutoUpdate.exe, the updater that update.zip from the update server carries (see
' stubs/web): it only records that it ran, and with which arguments, in AutoUpdate.log beside itself.
Module AutoUpdate

    Sub Main(ByVal args As String())
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoUpdate.log"),
                              "ran " & String.Join(" ", args) & Environment.NewLine)
    End Sub

End Module
