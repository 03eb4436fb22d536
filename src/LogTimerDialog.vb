''' <summary>
''' Sets LogDisplayTimer, the seconds after which a run's log window closes itself.
''' </summary>
Public Class LogTimerDialog

    Private Sub LogTimerDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clamps the stored seconds into the control's Minimum to Maximum range first, because
        ' assigning an out-of-range Value throws; a stored value below Minimum shows as Minimum.
        NumericUpDown1.Value = Math.Min(Math.Max(LogDisplayTimer, NumericUpDown1.Minimum), NumericUpDown1.Maximum)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only OK stores the value; Cancel closes and leaves LogDisplayTimer as it was.
        LogDisplayTimer = CInt(NumericUpDown1.Value)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
