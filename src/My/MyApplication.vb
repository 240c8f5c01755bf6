' When a second instance is started, the single-instance application brings the main form up with
' Show.
Option Strict On
Option Explicit On
Imports System

Namespace My
    
    Partial Friend Class MyApplication

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            My.Forms.FrmMain.Show()
        End Sub
    End Class

End Namespace
