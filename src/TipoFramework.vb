' Holds a single check, OkFramework, which returns True unconditionally.
Imports System.Security.Cryptography

Public Class TipoFramework
    Function OkFramework() As Boolean
        Return True
    End Function

End Class
