Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Client telnet minimo usato per riavviare il decoder dopo l'invio via FTP: risponde alla
''' negoziazione delle opzioni, esegue il login e invia comandi di shell.
''' </summary>
Public Class Telnet_Class

    Private Const IAC As Byte = 255
    Private Const DONT_ As Byte = 254
    Private Const DO_ As Byte = 253
    Private Const WONT As Byte = 252
    Private Const WILL As Byte = 251
    Private Const SB As Byte = 250
    Private Const SE As Byte = 240
    Private Const OPT_ECHO As Byte = 1
    Private Const OPT_SGA As Byte = 3

    Private client As TcpClient
    Private flusso As NetworkStream

    ''' <summary>Secondi di attesa massima per la connessione e per ogni prompt.</summary>
    Public Property TimeoutSecondi As Integer = 10

    ''' <summary>
    ''' Si collega, attende "login:", invia l'utente, attende "assword:", invia la password e attende
    ''' il prompt della shell. messaggio riceve il testo ricevuto o l'errore.
    ''' </summary>
    Public Function Connect(ByVal host As String, ByVal porta As Integer, ByVal utente As String, ByVal password As String, ByRef messaggio As String) As Boolean
        Try
            client = New TcpClient()
            Dim ar As IAsyncResult = client.BeginConnect(host, porta, Nothing, Nothing)
            If Not ar.AsyncWaitHandle.WaitOne(TimeoutSecondi * 1000) Then
                client.Close()
                messaggio = "Telnet: timeout " & host & ":" & porta
                Return False
            End If
            client.EndConnect(ar)
            flusso = client.GetStream()
            flusso.ReadTimeout = 1000

            Dim testo As String = Attendi({"login:"})
            messaggio = testo
            If Not testo.TrimEnd.ToLower.EndsWith("login:") Then Return False
            Scrivi(utente)
            testo = Attendi({"assword:"})
            messaggio &= testo
            If Not testo.TrimEnd.ToLower.EndsWith("assword:") Then Return False
            Scrivi(password)
            testo = Attendi({"#", "$", ">"})
            messaggio &= testo
            Return testo.TrimEnd.EndsWith("#") Or testo.TrimEnd.EndsWith("$") Or testo.TrimEnd.EndsWith(">")
        Catch ex As Exception
            messaggio = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Invia una riga di comando terminata da CR LF e legge per un momento ciò che torna.
    ''' </summary>
    Public Sub TelnetWrite(ByVal comando As String)
        If flusso Is Nothing Then Exit Sub
        Try
            Scrivi(comando)
            Leggi(1000)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Close()
        Try
            If flusso IsNot Nothing Then flusso.Close()
            If client IsNot Nothing Then client.Close()
        Catch ex As Exception
        End Try
        flusso = Nothing
        client = Nothing
    End Sub

    Private Sub Scrivi(ByVal riga As String)
        Dim dati() As Byte = Encoding.ASCII.GetBytes(riga & vbCrLf)
        flusso.Write(dati, 0, dati.Length)
        flusso.Flush()
    End Sub

    ''' <summary>Legge finché il testo ricevuto finisce con uno dei prompt o scade il tempo.</summary>
    Private Function Attendi(ByVal prompt() As String) As String
        Dim testo As String = ""
        Dim limite As Date = Now.AddSeconds(TimeoutSecondi)
        While Now < limite
            testo &= Leggi(200)
            Dim fine As String = testo.TrimEnd().ToLower
            For Each p As String In prompt
                If fine.EndsWith(p) Then Return testo
            Next
        End While
        Return testo
    End Function

    ''' <summary>
    ''' Legge per millisecondi i dati che arrivano, risponde alle richieste di opzione (IAC) e
    ''' restituisce il solo testo.
    ''' </summary>
    Private Function Leggi(ByVal millisecondi As Integer) As String
        Dim testo As New StringBuilder
        Dim limite As Date = Now.AddMilliseconds(millisecondi)
        Dim buf(1023) As Byte
        While Now < limite
            If Not flusso.DataAvailable Then
                Threading.Thread.Sleep(20)
                Continue While
            End If
            Dim n As Integer = flusso.Read(buf, 0, buf.Length)
            If n <= 0 Then Exit While
            Dim i As Integer = 0
            While i < n
                If buf(i) = IAC AndAlso i + 1 < n Then
                    Dim cmd As Byte = buf(i + 1)
                    If (cmd = DO_ Or cmd = DONT_ Or cmd = WILL Or cmd = WONT) AndAlso i + 2 < n Then
                        Rispondi(cmd, buf(i + 2))
                        i += 3
                    ElseIf cmd = SB Then
                        ' sottonegoziazione: ignorata fino a IAC SE
                        i += 2
                        While i < n AndAlso Not (buf(i) = IAC AndAlso i + 1 < n AndAlso buf(i + 1) = SE)
                            i += 1
                        End While
                        i += 2
                    Else
                        If cmd = IAC Then testo.Append(ChrW(IAC))
                        i += 2
                    End If
                Else
                    If buf(i) <> 0 Then testo.Append(ChrW(buf(i)))
                    i += 1
                End If
            End While
        End While
        Return testo.ToString
    End Function

    ''' <summary>
    ''' Come un client semplice: rifiuta ogni DO con WONT, conferma DONT con WONT, accetta WILL per
    ''' ECHO e SGA (DO) e rifiuta gli altri (DONT); WONT non richiede risposta.
    ''' </summary>
    Private Sub Rispondi(ByVal cmd As Byte, ByVal opzione As Byte)
        Dim risposta As Byte
        Select Case cmd
            Case DO_, DONT_
                risposta = WONT
            Case WILL
                risposta = If(opzione = OPT_ECHO Or opzione = OPT_SGA, DO_, DONT_)
            Case Else
                Exit Sub
        End Select
        flusso.Write({IAC, risposta, opzione}, 0, 3)
    End Sub

End Class
