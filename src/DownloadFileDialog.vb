' Modal dialog whose OK and Cancel handlers each record the matching DialogResult and then close
' the form, so the code that opened it can read which button was chosen.
Imports System.ServiceProcess

Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Web
Imports System.Web.HttpUtility
Imports InstallCD.Support

Class DownloadFileDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
