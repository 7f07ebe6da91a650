Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' Shows the step text and the percentage of the start. My.Application runs the splash screen on
    ''' its own thread, so a call from the main form's thread is passed on through Invoke.
    ''' </summary>
    Public Sub UpdateProgress(ByVal testo As String, ByVal percento As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String, Integer)(AddressOf UpdateProgress), testo, percento)
            Exit Sub
        End If
        lblStato.Text = testo
        ProgressBar1.Value = percento
    End Sub

End Class
