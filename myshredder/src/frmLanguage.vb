Imports System.IO

''' <summary>
''' Lists the language files beside the program by their names, and saves the one chosen into
''' Setting.ini for the next start.
''' </summary>
Public Class frmLanguage
    Private szLangids As New ArrayList

    Private Sub frmLanguage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim langfile As String
        For Each langfile In Directory.GetFiles(Application.StartupPath, "langfile*.resx")
            ' For example, langfile0409.resx gives the id "0409".
            szLangids.Add(Mid(Path.GetFileNameWithoutExtension(langfile), 9))
            lstLanguage.Items.Add(Load999String(langfile))
            If szLangids(szLangids.Count - 1) = szLangid Then lstLanguage.SelectedIndex = szLangids.Count - 1
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If lstLanguage.SelectedIndex >= 0 Then
            WriteINI("Setting", "Language", szLangids(lstLanguage.SelectedIndex), szIniFile)
        End If
        Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

End Class
