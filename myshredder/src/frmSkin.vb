''' <summary>
''' Program skins; the menu item that opens it is hidden.
''' </summary>
Public Class frmSkin

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Close()
    End Sub

End Class
