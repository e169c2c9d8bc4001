Imports System.IO

''' <summary>
''' Posts the licence key to the licence server, whose acceptance alone activates the licence.
''' </summary>
Public Class frmSignIn

    ''' <summary>
    ''' The licence is bound to the removable (USB) drive the program runs from.
    ''' </summary>
    Public Sub CheckUSBDevice()
        Try
            If New DriveInfo(Path.GetPathRoot(Application.StartupPath)).DriveType = DriveType.Removable Then Exit Sub
        Catch ex As Exception
        End Try
        MsgBox(LoadLicString(528), vbExclamation + vbOKOnly, LoadLicString(301))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim szResultCode As String = ""
        Dim strReply As String = UrlPost(LoadResString(1004), "appid=" & APPID & "&key=" & Uri.EscapeDataString(Trim(txtKey.Text)), szResultCode)
        If InStr(strReply, "<status>1</status>") > 0 Then
            myLicense.Activate(Trim(txtKey.Text))
            Close()
        Else
            MsgBox(LoadLicString(529), vbExclamation + vbOKOnly, LoadLicString(301))
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

End Class
