Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.W8Clockv2_Installer_Uninstaller.Form1
        End Sub
    End Class
End Namespace
