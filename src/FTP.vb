' Wraps the Windows WinINet FTP functions through ANSI Declare statements so a caller can connect
' to an FTP server, download and upload files, delete files, change directory and list a
' directory. OpenFTP stores the connection settings and fills the shared handles INet and
' INetConn. The file and directory operations all work on INetConn, so OpenFTP must succeed first,
' and CloseFTP releases both handles at the end. Operations return False, or Nothing for a
' listing, and leave a readable message in Errore when they fail. GetDirectoryFtp rebuilds the
' whole connection from the stored settings before it lists, and version reads a small remote file
' through a fixed local temporary path.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class ftp
    ''' <summary>
    ''' Transfer types for the dwFlags argument of FtpGetFile and FtpPutFile; both transfers in this
    ''' class pass UNKNOWN.
    ''' </summary>
    Private Const FTP_TRANSFER_TYPE_UNKNOWN = &H0
    Private Const FTP_TRANSFER_TYPE_ASCII = &H1
    Private Const FTP_TRANSFER_TYPE_BINARY = &H2

    Private Const INTERNET_DEFAULT_FTP_PORT = 21           ' Default FTP port
    Private Const INTERNET_SERVICE_FTP = 1                 ' FTP protocol
    ''' <summary>
    ''' Passed to InternetConnect when the passive argument is True, so the client opens the data
    ''' connection to the server.
    ''' </summary>
    Private Const INTERNET_FLAG_PASSIVE = &H8000000        ' Used for passive FTP connections

    Private Const INTERNET_OPEN_TYPE_PRECONFIG = 0         '  use registry configuration
    Private Const INTERNET_OPEN_TYPE_DIRECT = 1            '  direct to net
    Private Const INTERNET_OPEN_TYPE_PROXY = 3             '  via named proxy
    Private Const INTERNET_OPEN_TYPE_PRECONFIG_WITH_NO_AUTOPROXY = 4 ' prevent using java/script/INS
    Private Const MAX_PATH = 260
    Private Const INTERNET_OPTION_PROXY_USERNAME = 43
    Private Const INTERNET_OPTION_PROXY_PASSWORD = 44

    Private Const PassiveConnection = True

    ''' <summary>
    ''' Root WinINet handle from InternetOpen. The FTP session is derived from it, so it is closed
    ''' after INetConn.
    ''' </summary>
    Public INet As Integer
    ''' <summary>
    ''' FTP session handle used by every file and directory call; zero means the last
    ''' InternetConnect failed.
    ''' </summary>
    Public INetConn As Integer

    ''' <summary>
    ''' Message from the most recent failure. Successful calls never clear it, so read it only after
    ''' a False or Nothing result.
    ''' </summary>
    Public Property Errore As String

    Public Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure


    ''' <summary>
    ''' Laid out to match the record that FtpFindFirstFile and InternetFindNextFile fill. The two
    ''' name fields are marshaled inline as fixed ANSI buffers of 260 and 14 characters.
    ''' </summary>
    Public Structure WIN32_FIND_DATA
        Dim dwFileAttributes As Integer
        Dim ftCreationTime As FILETIME
        Dim ftLastAccessTime As FILETIME
        Dim ftLastWriteTime As FILETIME
        Dim nFileSizeHigh As Integer
        Dim nFileSizeLow As Integer
        Dim dwReserved0 As Integer
        Dim dwReserved1 As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH), VBFixedString(MAX_PATH)> Dim cFileName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=14), VBFixedString(14)> Dim cAlternate As String
    End Structure

    ''' <summary>
    ''' The A-suffixed entry points take single-byte ANSI strings, so paths and names are marshaled
    ''' that way.
    ''' </summary>
    Private Declare Function FtpFindFirstFile Lib "wininet.dll" Alias _
                    "FtpFindFirstFileA" (ByVal hFtpSession As IntPtr, _
                    ByVal lpszSearchFile As String, _
                    ByRef lpFindFileData As WIN32_FIND_DATA, _
                    ByVal dwFlags As Integer, _
                    ByVal dwContent As IntPtr) As IntPtr

    Private Declare Function InternetFindNextFile Lib "wininet.dll" Alias _
            "InternetFindNextFileA" (ByVal hFind As IntPtr, _
            ByRef findFileData As WIN32_FIND_DATA) As Boolean

    Private Declare Function InternetCloseHandle Lib "wininet.dll" (ByVal hInet As Integer) As Integer
    Private Declare Function InternetConnect Lib "wininet.dll" Alias "InternetConnectA" (ByVal hInternetSession As Integer, ByVal sServerName As String, ByVal nServerPort As Integer, ByVal sUserName As String, ByVal sPassword As String, ByVal lService As Integer, ByVal lFlags As Integer, ByVal lContext As Integer) As Integer
    Private Declare Function InternetOpen Lib "wininet.dll" Alias "InternetOpenA" (ByVal sAgent As String, ByVal lAccessType As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal sProxyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal sProxyBypass As String, ByVal lFlags As Integer) As Integer
    Private Declare Function InternetSetOption Lib "wininet.dll" Alias "InternetSetOptionA" (ByVal hInternet As Integer, ByVal dwOption As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpBuffer As String, ByVal dwBufferLength As Integer) As Boolean

    Private Declare Function FtpSetCurrentDirectory Lib "wininet.dll" Alias "FtpSetCurrentDirectoryA" (ByVal hFtpSession As Integer, ByVal lpszDirectory As String) As Boolean
    Private Declare Function FtpGetCurrentDirectory Lib "wininet.dll" Alias "FtpGetCurrentDirectoryA" (ByVal hFtpSession As Integer, ByVal lpszCurrentDirectory As String, ByVal lpdwCurrentDirectory As Integer) As Integer

    Private Declare Function FtpCreateDirectory Lib "wininet.dll" Alias "FtpCreateDirectoryA" (ByVal hFtpSession As Integer, ByVal lpszDirectory As String) As Boolean
    Private Declare Function FtpRemoveDirectory Lib "wininet.dll" Alias "FtpRemoveDirectoryA" (ByVal hFtpSession As Integer, ByVal lpszDirectory As String) As Boolean
    Private Declare Function FtpDeleteFile Lib "wininet.dll" Alias "FtpDeleteFileA" (ByVal hFtpSession As Integer, ByVal lpszFileName As String) As Boolean
    Private Declare Function FtpRenameFile Lib "wininet.dll" Alias "FtpRenameFileA" (ByVal hFtpSession As Integer, ByVal lpszExisting As String, ByVal lpszNew As String) As Boolean

    Private Declare Function FtpGetFile Lib "wininet.dll" Alias "FtpGetFileA" (ByVal hConnect As Integer, ByVal lpszRemoteFile As String, ByVal lpszNewFile As String, ByVal fFailIfExists As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal dwFlags As Integer, ByRef dwContext As Integer) As Boolean 'REM UNICODE: Wrapper function Is in WININET.H
    Private Declare Function FtpPutFile Lib "wininet.dll" Alias "FtpPutFileA" (ByVal hConnect As Integer, ByVal lpszLocalFile As String, ByVal lpszNewRemoteFile As String, ByVal dwFlags As Integer, ByVal dwContext As Integer) As Boolean 'REM UNICODE: Wrapper function Is in WININET.H
    Private Declare Function InternetGetLastResponseInfo Lib "wininet.dll" Alias "InternetGetLastResponseInfoA" (ByVal lpdwError As Integer, ByVal lpszBuffer As String, ByVal lpdwBufferLength As Integer) As Boolean 'REM UNICODE: Wrapper function Is in WININET.H

    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef dwflags As Integer, ByVal dwreserved As Integer) As Integer


    ''' <summary>
    ''' Connection settings kept from OpenFTP, so GetDirectoryFtp can rebuild the session with the
    ''' same server, credentials, mode and proxy.
    ''' </summary>
    Private Property IP As String = String.Empty
    Private Property port As Integer = 0
    Private Property user As String = String.Empty
    Private Property password As String = String.Empty
    Private Property passive As Boolean = True
    Private Property proxyUrl As String = String.Empty
    Private Property UserProxy As String = String.Empty
    Private Property PasswordProxy As String = String.Empty

    Function OpenFTP(ByVal w_IP As String, ByVal w_user As String, ByVal w_password As String, ByVal w_port As Integer, ByVal w_passive As Boolean, ByVal w_proxyUrl As String, ByVal w_UserProxy As String, ByVal w_PasswordProxy As String) As Boolean
        Try
            IP = w_IP
            port = w_port
            user = w_user
            password = w_password
            passive = w_passive

            proxyUrl = w_proxyUrl
            UserProxy = w_UserProxy
            PasswordProxy = w_PasswordProxy

            ' Apertura connessione a internet
            If proxyUrl Is Nothing Or proxyUrl = "" Then
                INet = InternetOpen("MyFTP Control", INTERNET_OPEN_TYPE_PRECONFIG, Nothing, Nothing, 0)
            Else
                INet = InternetOpen("MyFTP Control", INTERNET_OPEN_TYPE_PROXY, proxyUrl, Nothing, 0)
                InternetSetOption(INet, INTERNET_OPTION_PROXY_USERNAME, UserProxy, Len(UserProxy))
                InternetSetOption(INet, INTERNET_OPTION_PROXY_PASSWORD, PasswordProxy, Len(PasswordProxy))
            End If

            ' Connessione al FTP
            INetConn = InternetConnect(INet, IP, port, user, password, INTERNET_SERVICE_FTP, If(passive, INTERNET_FLAG_PASSIVE, 0), 0)
            If INetConn = 0 Then
                Errore = "no connection"
                Return False
            End If
        Catch ex As Exception
            ' Err.Description carries the caught exception's message.
            Errore = Err.Description
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Closes the session before the root handle it came from, and returns True whatever the close
    ''' calls report.
    ''' </summary>
    Function CloseFTP() As Boolean
        InternetCloseHandle(INetConn)
        InternetCloseHandle(INet)
        Return True
    End Function

    Public Function ConnessioneInternet() As Boolean
        Dim dwflags As Long
        ' A nonzero result converts to True; the returned flags are not examined.
        ConnessioneInternet = InternetGetConnectedState(dwflags, 0)
    End Function

    ''' <summary>
    ''' Downloads the remote file fileServer to the local path fileClient. A remote name without a
    ''' folder is resolved against the session's current directory.
    ''' </summary>
    Function ReadFTP(ByVal fileServer As String, ByVal fileClient As String) As Boolean
        Try
            Dim risCode As Boolean

            ' -1 sets fail-if-exists, so the download fails when fileClient already exists. 32 is
            ' the archive attribute for the new file. WinINet treats
            ' FTP_TRANSFER_TYPE_UNKNOWN as binary.
            risCode = FtpGetFile(INetConn, fileServer, fileClient, -1, 32, FTP_TRANSFER_TYPE_UNKNOWN, 0)
            If risCode = False Then
                ' Declare functions record the Win32 error code, so Win32Exception turns the
                ' failed call's code into a message.
                Errore = New Win32Exception(Marshal.GetLastWin32Error()).Message
                Return False
            End If
            Return True
        Catch ex As Exception
            Errore = Err.Description
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Uploads the local file fileClient to the remote name fileServer; the argument order is the
    ''' reverse of ReadFTP.
    ''' </summary>
    Function WriteFTP(ByVal fileClient As String, ByVal fileServer As String) As Boolean
        Try
            Dim ris As Boolean

            ' FTP_TRANSFER_TYPE_UNKNOWN is the same transfer type that ReadFTP uses.
            ris = FtpPutFile(INetConn, fileClient, fileServer, FTP_TRANSFER_TYPE_UNKNOWN, 0)
            If ris = False Then
                Errore = New Win32Exception(Marshal.GetLastWin32Error()).Message
                Return False
            End If
            Return True
        Catch
            Errore = Err.Description
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the remote file named by fileClient, resolved against the current remote directory.
    ''' </summary>
    Function DeleteFTP(ByVal fileClient As String) As Boolean
        Try
            Dim ris As Boolean

            ris = FtpDeleteFile(INetConn, fileClient)

            If ris = False Then
                Errore = New Win32Exception(Marshal.GetLastWin32Error()).Message
                Return False
            End If
            Return True
        Catch
            Errore = Err.Description
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An empty or Nothing name skips the server call and returns True, leaving the current
    ''' directory unchanged.
    ''' </summary>
    Function ChangeDirectoryFTP(ByVal sDirname As String) As Boolean
        Try
            Dim ris As Boolean

            If sDirname <> "" Then
                ris = FtpSetCurrentDirectory(INetConn, sDirname)
                If ris = False Then
                    Errore = New Win32Exception(Marshal.GetLastWin32Error()).Message
                    Return False
                End If
                Return True
            End If
        Catch
            Errore = Err.Description
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns the names of entries in dir that match the search pattern filtro, or Nothing if the
    ''' directory change or the search fails. It first closes both handles and opens a fresh session
    ''' from the stored settings. OpenFTP must therefore have run earlier, and the caller's INet and
    ''' INetConn are replaced.
    ''' </summary>
    Function GetDirectoryFtp(ByVal dir As String, ByVal filtro As String) As List(Of String)
        Dim hFind As Integer
        Dim hasNext As Boolean
        Dim ffData As New WIN32_FIND_DATA
        Dim stElenco As New List(Of String)

        'Close previous connection
        InternetCloseHandle(INetConn)
        InternetCloseHandle(INet)

        ' Same proxy choice as OpenFTP. A failed connect leaves INetConn at 0, so the later
        ' directory change or search fails and the method returns Nothing.
        If proxyUrl Is Nothing Or proxyUrl = "" Then
            INet = InternetOpen("MyFTP Control", INTERNET_OPEN_TYPE_PRECONFIG, Nothing, Nothing, 0)

        Else
            INet = InternetOpen("MyFTP Control", INTERNET_OPEN_TYPE_PROXY, proxyUrl, Nothing, 0)
            InternetSetOption(INet, INTERNET_OPTION_PROXY_USERNAME, UserProxy, Len(UserProxy))
            InternetSetOption(INet, INTERNET_OPTION_PROXY_PASSWORD, PasswordProxy, Len(PasswordProxy))
        End If

        ' Connessione al FTP
        INetConn = InternetConnect(INet, IP, port, user, password, INTERNET_SERVICE_FTP, If(passive, INTERNET_FLAG_PASSIVE, 0), 0)

        'sposto la cartella 
        If ChangeDirectoryFTP(dir) = False Then Return Nothing

        ffData.cFileName = New String(CChar(vbNullChar), MAX_PATH)
        hFind = FtpFindFirstFile(INetConn, filtro, ffData, 0, 0)

        If hFind = 0 Then
            'No file or dir here
            Errore = New Win32Exception(Marshal.GetLastWin32Error()).Message
            Return Nothing
        End If
        ' The entry from FtpFindFirstFile is added before the loop, so a successful result always
        ' holds at least one name.
        stElenco.Add(ffData.cFileName)

        ' Example: with three matching entries, the first comes from FtpFindFirstFile and two come
        ' from InternetFindNextFile. The next call then fails with error 18, which exits the loop
        ' and returns the three names. Any other error closes the find handle and returns Nothing.
        Do
            ffData.cFileName = New String(CChar(vbNullChar), MAX_PATH)
            hasNext = InternetFindNextFile(hFind, ffData)

            If hasNext = False Then
                If Err.LastDllError = 18 Then Exit Do

                Errore = New Win32Exception(Marshal.GetLastWin32Error()).Message
                InternetCloseHandle(hFind)
                Return Nothing
            End If

            stElenco.Add(ffData.cFileName)
        Loop

        ' The session stays busy until the find handle is closed.
        InternetCloseHandle(hFind)
        Return stElenco
    End Function

    ''' <summary>
    ''' Downloads a remote file and returns its whole text, or an empty string if the download
    ''' fails. Any old local copy at c:/ftpTemp/versione is deleted first, because ReadFTP fails
    ''' when the target exists. The copy is deleted again after reading.
    ''' </summary>
    Public Function version(file As String) As String
        If System.IO.File.Exists("c:/ftpTemp/versione") = True Then
            System.IO.File.Delete("c:/ftpTemp/versione")
        End If
        If ReadFTP(file, "c:/ftpTemp/versione") = True Then
            Dim reader As StreamReader = New StreamReader("c:/ftpTemp/versione")
            Dim versione As String = reader.ReadToEnd()
            reader.Close()
            System.IO.File.Delete("c:/ftpTemp/versione")
            Return versione
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Returns True when dir is empty or the session can change into it; on success the session
    ''' stays in that directory.
    ''' </summary>
    Public Function isSystemOK(dir As String) As Boolean
        If ChangeDirectoryFTP(dir) = False Then
            Return False
        End If
        Return True
    End Function

End Class
