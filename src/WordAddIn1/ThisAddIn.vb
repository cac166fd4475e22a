' On add-in startup, LicenseGuard.verify runs on a background task, and default settings are
' filled in when d1 is empty.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Word

Namespace WordAddIn1
Partial Public Class ThisAddIn

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        ' StartNew does not wait, so startup continues while verification runs.
        Task.Factory.StartNew(Sub() LicenseGuard.verify())


        ' The defaults apply only while d1 is empty. Save still runs on every startup.
        If My.Settings.d1 = String.Empty Then

            My.Settings.d1 = "level 7"
            My.Settings.d2 = 7
        End If
        My.Settings.Save()


    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub

End Class
End Namespace
