Namespace My
    ' The start: My.Application opens MainForm and saves My.Settings when it shuts down.
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.SaveMySettingsOnExit = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.OseCommApp.Vb.MainForm
        End Sub
    End Class
End Namespace
