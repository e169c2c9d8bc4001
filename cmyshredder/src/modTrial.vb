Imports Microsoft.Win32

Module modTrial
    Public NumDayTrial As Integer
    ' Length of the trial in days.
    Public maxTrialDay As Integer = 30

    ''' <summary>
    ''' Days since the first use, which the first call records under the suite's key.
    ''' </summary>
    Public Function trialCheckTrialPeriod() As Integer
        Dim RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\MelsaNorRC")
        Dim szFirstUse As String = CStr(RegKey.GetValue("FirstUse", ""))
        If szFirstUse = "" Then
            szFirstUse = Today.ToString("yyyy-MM-dd")
            RegKey.SetValue("FirstUse", szFirstUse)
        End If
        RegKey.Close()
        trialCheckTrialPeriod = CInt(DateDiff(DateInterval.Day, Date.ParseExact(szFirstUse, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture), Today))
    End Function

End Module
