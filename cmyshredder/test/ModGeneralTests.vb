Imports Microsoft.Win32

''' <summary>
''' Runs cmyshredder's Main as Explorer starts it, in a copy of the program folder, through Driver.
''' </summary>
Public Class ModGeneralTests
    ''' <summary>
    ''' This is the key under which the program's trial check reads and records FirstUse.
    ''' </summary>
    Private Const TrialKey As String = "Software\MelsaNorRC"

    ' Days of trial used so far: the registry's first use is set that many days back.
    Private Sub SetTrialDaysUsed(ByVal days As Integer)
        ' The key is removed first, with no error if it is absent, so each test starts from a
        ' known trial state.
        Registry.CurrentUser.DeleteSubKeyTree(TrialKey, False)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(TrialKey)
            ' The value is stored in the yyyy-MM-dd form the trial check parses; 4 days back
            ' leaves 30 - 4 = 26 days.
            key.SetValue("FirstUse", Today.AddDays(-days).ToString("yyyy-MM-dd"))
        End Using
    End Sub

    ' Gives the lines Driver printed for each window, answered in turn with answers.
    Private Function RunShredder(ByVal answers As String, ByVal withSettings As Boolean, ByVal ParamArray paths() As String) As String()
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        ' Each run gets its own folder, so the program's startup folder holds just these files;
        ' leaving out Setting.ini makes the language lookup find nothing.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "cmy" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each name As String In {"cmyshredder.exe", "MelsaNor.dll", "cmyshredder.Tests.exe", "langfile0409.resx", "licfile0409.resx", "Setting.ini"}
            If withSettings OrElse name <> "Setting.ini" Then File.Copy(Path.Combine(here, name), Path.Combine(folder, name))
        Next
        ' All paths go into one quoted argument, each followed by a tab: a and b give
        ' "a<tab>b<tab>". With no paths the command line is empty.
        Dim args As String = If(paths.Length = 0, "", """" & String.Join(vbTab, paths) & vbTab & """")
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(folder, "cmyshredder.Tests.exe") & """ " & args)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.EnvironmentVariables("DRIVER_ANSWERS") = answers
        Using proc As Process = Process.Start(psi)
            ' Output is read to its end before waiting, so the child cannot stall on a full pipe
            ' while the test waits for it.
            Dim output As String = proc.StandardOutput.ReadToEnd()
            Assert.True(proc.WaitForExit(60000), "cmyshredder did not end")
            ' Driver prints one line per window; RemoveEmptyEntries drops the empty piece after
            ' the final line feed.
            Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    <Fact>
    Public Sub StartedWithoutPathsShowsMessage519()
        ' With no paths, the only window is this error, answered with OK.
        Assert.Equal({"Error|No file or folder was given to shred."}, RunShredder("OK", True))
    End Sub

    <Fact>
    Public Sub WithoutSettingIniTheLanguageIsNotFound()
        Dim seen() As String = RunShredder("OK", False, NewFile(10))
        Assert.Single(seen)
        Assert.StartsWith("Error|Fail to determine language id.", seen(0))
    End Sub

    <Fact>
    Public Sub TrialShredsTheGivenFilesAndFoldersAfterConfirming()
        ' With 4 days used, 26 of the 30 days are left, as the first expected line says.
        SetTrialDaysUsed(4)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "shreddir" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        File.WriteAllText(Path.Combine(folder, "sub", "b.txt"), "secret")
        File.WriteAllText(Path.Combine(folder, "c.txt"), "secret")
        Dim file1 As String = NewFile(100)

        ' The answers are, in turn: continue in the trial dialog, Yes to the confirmation, OK to
        ' the completion notice.
        Dim seen() As String = RunShredder("cmdContinue,Yes,OK", True, file1, folder)

        Assert.Equal({
            "frmShowTrialRightClick|This is a trial version of my.shredder. You have 26 day(s) left in your trial.",
            "Confirm Shred|The selected file(s)/folder(s) will be shredded and cannot be recovered. Do you want to continue?",
            "Shred Complete|Dear User, the file(s)/folder(s) have been shredded."}, seen)
        Assert.False(File.Exists(file1))
        Assert.False(Directory.Exists(folder))
    End Sub

    <Fact>
    Public Sub TrialRefusesInputsOverOneMegabyte()
        SetTrialDaysUsed(0)
        ' 2 GB, beyond an Integer.
        Dim big As String = NewFile(2147483648L)
        Dim seen() As String = RunShredder("cmdContinue,OK", True, big)
        ' Only two windows appear, the trial dialog and this size notice, and the file is left in
        ' place for the test to remove.
        Assert.Equal("Info|This trial version has a limitation of file(s)/folder(s) size under 1MB.", seen.Last())
        Assert.Equal(2, seen.Length)
        Assert.True(File.Exists(big))
        File.Delete(big)
    End Sub

    <Fact>
    Public Sub ClosingTheTrialDialogEndsTheProgram()
        SetTrialDaysUsed(0)
        Dim file1 As String = NewFile(10)
        ' Closing the trial dialog gives exactly one window and shreds nothing.
        Assert.Single(RunShredder("cmdClose", True, file1))
        Assert.True(File.Exists(file1))
    End Sub

    <Fact>
    Public Sub UsedUpTrialEndsAfterTheDialog()
        ' 40 days is beyond the 30-day trial, so NumDayTrial is 0; the dialog shows the ended
        ' text, and Continue still ends the run.
        SetTrialDaysUsed(40)
        Dim file1 As String = NewFile(10)
        Dim seen() As String = RunShredder("cmdContinue", True, file1)
        Assert.Equal({"frmShowTrialRightClick|Your trial period has ended. Please buy a license key to go on shredding."}, seen)
        Assert.True(File.Exists(file1))
    End Sub

    <Fact>
    Public Sub WipeOverwritesTheBytesBeforeDeleting()
        ' 70000 bytes is more than one 65536-byte buffer, so the shorter final chunk is exercised
        ' too.
        Dim name As String = NewFile(70000)
        Dim link As String = name & ".link"
        ' A hard link keeps the wiped content readable after the name is deleted.
        Process.Start("ln", """" & name & """ """ & link & """").WaitForExit()
        Assert.True(CSWipe1.Class1.Wipe(name))
        Assert.False(File.Exists(name))
        Dim after() As Byte = File.ReadAllBytes(link)
        Assert.Equal(70000, after.Length)
        ' The file started all zero, and random bytes are zero only about 1 time in 256 (around
        ' 273 here), so well over 60000 nonzero bytes shows the content was overwritten.
        Assert.True(after.Count(Function(b) b <> 0) > 60000)
    End Sub

    <Fact>
    Public Sub WipeOfAFileThatCannotBeOpenedFails()
        Dim name As String = NewFile(10)
        ' Held open with FileShare.None, Wipe's own open fails, so it returns False before writing
        ' or deleting.
        Using New FileStream(name, FileMode.Open, FileAccess.Read, FileShare.None)
            Assert.False(CSWipe1.Class1.Wipe(name))
        End Using
        Assert.True(File.Exists(name))
    End Sub

End Class
