Namespace My
    ' The start: frmMain is the main form, and the settings are saved when the program exits.
    Partial Friend Class MyApplication
        Public Sub New()
            SaveMySettingsOnExit = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            MainForm = Global.CheckFriend.frmMain
        End Sub

        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            If SaveMySettingsOnExit Then My.Settings.Save()
        End Sub
    End Class
End Namespace
