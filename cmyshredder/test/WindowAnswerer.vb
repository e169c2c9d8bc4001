Imports System.Reflection

''' <summary>
''' Answers the message boxes and modal dialogs of this thread as a user would, one answer each
''' from the list: a DialogResult name for a message box, a button name for a dialog, "type:" and
''' a name for a file dialog, "folder" for a folder dialog's top folder. Keeps
''' "caption|text" of each message box and "form name|label texts" of each dialog.
''' </summary>
Public Class WindowAnswerer
    Public ReadOnly Seen As New List(Of String)
    Public Echo As Boolean
    Private ReadOnly answers As Queue(Of String)
    Private waited As Integer
    Private WithEvents Timer1 As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        Timer1.Start()
    End Sub

    Public Sub [Stop]()
        Timer1.Stop()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Dim forms As List(Of Form)
        Try
            forms = Application.OpenForms.Cast(Of Form)().ToList()
        Catch ex As InvalidOperationException
            ' Another thread's window opened or closed meanwhile: looked at on the next tick.
            Timer1.Start()
            Return
        End Try
        ' As a user would, waits up to two seconds while another thread's window, such as the
        ' progress dialog, is up.
        If forms.Any(Function(f) f.InvokeRequired AndAlso f.Visible) AndAlso waited < 20 Then
            waited += 1
            forms.Clear()
        Else
            waited = 0
        End If
        For Each frm As Form In forms
            If frm.Modal AndAlso frm.Visible AndAlso Not frm.InvokeRequired AndAlso frm.DialogResult = DialogResult.None Then
                Answer(frm)
            End If
        Next
        Timer1.Start()
    End Sub

    Private Sub Answer(ByVal frm As Form)
        Dim answer As String = If(answers.Count > 0, answers.Dequeue(), "Cancel")
        Dim textField As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim shown As String
        If textField IsNot Nothing Then
            shown = frm.Text & "|" & CStr(textField.GetValue(frm))
        Else
            shown = frm.Name & "|" & String.Join(" ", frm.Controls.OfType(Of Label)().Select(Function(l) l.Text))
        End If
        Seen.Add(shown)
        If Echo Then Console.WriteLine(shown)
        If answer.StartsWith("type:") Then
            ' A file dialog: the name typed, then Open.
            frm.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = answer.Substring(5)
            answer = "Open"
        ElseIf answer = "folder" Then
            ' A folder dialog: its top folder picked, then OK.
            Dim tree As TreeView = frm.Controls.OfType(Of TreeView)().First()
            tree.SelectedNode = tree.Nodes(0)
            answer = "OK"
        End If
        If textField IsNot Nothing OrElse answer = "Cancel" Then
            frm.DialogResult = CType([Enum].Parse(GetType(DialogResult), answer), DialogResult)
        Else
            ' A button by its name or, in the host's dialogs, by its text.
            frm.Controls.Find(answer, True).Concat(frm.Controls.OfType(Of Button)().Where(Function(b) b.Text = answer)).OfType(Of Button)().First().PerformClick()
        End If
    End Sub
End Class
