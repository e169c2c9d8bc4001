''' <summary>
''' Shows the activated licence.
''' </summary>
Public Class frmlicense

    Private Sub frmlicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Key is empty until activation, so an unactivated licence shows only the label text.
        lbKey.Text = "License key: " & myLicense.Key
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Close()
    End Sub

End Class
