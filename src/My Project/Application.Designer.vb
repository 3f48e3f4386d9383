Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        ' The main form is the default instance of Form1, the one the licence check flags.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SceneMax.Form1
        End Sub
    End Class
End Namespace
