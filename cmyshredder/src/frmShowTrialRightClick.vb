''' <summary>
''' Tells the days left in the trial. The user goes on with the trial or closes the program.
''' </summary>
Public Class frmShowTrialRightClick
    Public CloseProgram As Boolean

    Private Sub frmShowTrialRightClick_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If NumDayTrial > 0 Then
            lbDays.Text = Replace(lbDays.Text, "%d", CStr(NumDayTrial))
        Else
            lbDays.Text = "Your trial period has ended. Please buy a license key to go on shredding."
        End If
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        CloseProgram = True
        Close()
    End Sub

End Class
