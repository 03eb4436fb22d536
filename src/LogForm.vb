''' <summary>
''' Shows LogText(0) to LogText(LogLines - 1). A run's log (LogTimer True) closes itself after
''' LogDisplayTimer seconds; a log file viewer stays until it is closed.
''' </summary>
Public Class LogForm

    ''' <summary>
    ''' The callers put the shared LogText back right after Show, so the lines are taken here.
    ''' </summary>
    Public Shadows Sub Show()
        Dim lines(LogLines - 1) As String
        Array.Copy(LogText, lines, LogLines)
        TextBox1.Lines = lines
        Timer1.Enabled = False
        If LogTimer Then
            Timer1.Interval = LogDisplayTimer * 1000
            Timer1.Enabled = True
        End If
        MyBase.Show()
        Me.Activate()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.Close()
    End Sub

End Class
