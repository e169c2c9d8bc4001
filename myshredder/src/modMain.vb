Module modMain
    Public g_strTitle As String

    ''' <summary>
    ''' Loads what ModGeneral.Main loads before it shreds, then runs the shredder window.
    ''' </summary>
    Sub Main()
        CheckINI()
        szLangid = GetLanguage()
        szCharset = GetCharset()
        InitLicense()
        InitLibraryA()
        szUserName = GetOwnerName()
        g_strTitle = LoadResString(998)
        boolTrial = Not IsFullVersion()
        Application.Run(New frmchoose)
    End Sub

    ''' <summary>
    ''' In trial, shows the days left. True, stopping the shred, when the user closes the program
    ''' or the trial is used up.
    ''' </summary>
    Public Function ShowTrialDialog() As Boolean
        If Not boolTrial Then Return False
        Dim daysUsed As Integer = trialCheckTrialPeriod()
        NumDayTrial = If(daysUsed >= maxTrialDay Or daysUsed < 0, 0, maxTrialDay - daysUsed)
        Dim frm As New frmShowTrialRightClick
        frm.ShowDialog()
        Return frm.CloseProgram Or NumDayTrial = 0
    End Function

End Module
