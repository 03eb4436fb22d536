Namespace My
    
    Partial Friend Class MyApplication
        
        ''' <summary>
        ''' Runs in the already-running instance when the application is launched again; the second
        ''' launch's details arrive in e.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Beep()
            ' The title comes from the assembly info, so the "already running" notice names the
            ' app correctly.
            MessageBox.Show(My.Application.Info.Title + "は既に起動しています。")
        End Sub
    End Class
End Namespace
