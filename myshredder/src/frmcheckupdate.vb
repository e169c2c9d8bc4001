''' <summary>
''' Tells that a newer version is out; the website in lburl opens on a click.
''' </summary>
Public Class frmcheckupdate

    Private Sub lburl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lburl.LinkClicked
        FileExecute(lburl.Text)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Close()
    End Sub

End Class
