Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication
        
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = false
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = true
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub
        
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.AvaTax_for_Sage50.formMain
        End Sub
    End Class
End Namespace
