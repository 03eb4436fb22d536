''' <summary>
''' The progress window of a run. The runs update its labels and bar and close it at the end.
''' </summary>
Public Class DispForm

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        ' The runs check SuspendFlag after each entry and end early.
        SuspendFlag = True
    End Sub

End Class
