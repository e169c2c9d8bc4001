Public Class frmShredProgress
    Dim ProgressVal As Integer = 1 ' Amount of progress bar filled.

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping the timer for the tick keeps DoEvents from re-entering this handler.
        Timer1.Enabled = False
        ' Shredding has finished, so closing here ends the dialog thread. Setting DialogResult
        ' ends ShowDialog under Mono too, where Close alone leaves it waiting.
        If boolProgress = True Then
            DialogResult = DialogResult.OK
            Exit Sub
        End If
        System.Windows.Forms.Application.DoEvents()
        ProgressVal = ProgressVal + 2 ' Move 2 steps.

        ' Ensure that the bar doesn't go off the panel.
        If (ProgressVal > PanelProgressBar.Width) Then
            ProgressVal = 1
        End If

        ' Move progress indicator panel.
        LabelProgressBar.Left = ProgressVal
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Closes at once if shredding ended before the form loaded.
    ''' </summary>
    Private Sub frmShredProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If boolProgress = True Then
            Close()
            Exit Sub
        End If
        Timer1.Enabled = True
    End Sub

End Class
