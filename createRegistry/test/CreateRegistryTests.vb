Imports Microsoft.Win32

''' <summary>
''' Each test runs the registry setup program from a fresh setup folder and reads back the values it
''' wrote.
''' </summary>
Public Class CreateRegistryTests
    Private Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    ' Runs createRegistry.exe under mono from a copy laid out as bin/setup/ with the given programs
    ' one folder above.
    Private Function RunFromSetup(ByVal ParamArray programs() As String) As String
        ' Removed, as on a new profile, whose Mono registry lacks the Run key.
        Registry.CurrentUser.DeleteSubKeyTree(RunKey, False)
        ' The LocalMachine key is also removed, so a value left from an earlier run cannot satisfy
        ' the asserts.
        Registry.LocalMachine.DeleteSubKeyTree("Software\MelsaNorRC", False)
        Dim root As String = Path.Combine(Path.GetTempPath(), "creg" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "setup"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "createRegistry.exe"), Path.Combine(root, "setup", "createRegistry.exe"))
        ' The programs are empty files in root, one folder above setup, where the tests expect the
        ' setup program to find them.
        For Each p As String In programs
            File.WriteAllText(Path.Combine(root, p), "")
        Next
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(root, "setup", "createRegistry.exe") & """")
        psi.UseShellExecute = False
        Using proc As Process = Process.Start(psi)
            ' Only a timeout fails here; the exit code is not checked, and the asserts read the
            ' registry instead.
            Assert.True(proc.WaitForExit(60000), "createRegistry did not end")
        End Using
        Return root
    End Function

    Private Function ReadValue(ByVal hive As RegistryKey, ByVal keyName As String, ByVal valueName As String) As Object
        Using key As RegistryKey = hive.OpenSubKey(keyName)
            ' A missing key gives Nothing, just as GetValue does for a missing value, so
            ' Assert.Null covers both cases.
            If key Is Nothing Then Return Nothing
            Return key.GetValue(valueName)
        End Using
    End Function

    <Fact>
    Public Sub RegistersTheShredderAndTheLicenceCheckFoundOneFolderAbove()
        Dim root As String = RunFromSetup("cmyshredder.exe", "STChkMyShredderLic.exe")
        ' The expected paths join root and the program name with a backslash.
        Assert.Equal(root & "\cmyshredder.exe", ReadValue(Registry.LocalMachine, "Software\MelsaNorRC", "ShredFile"))
        Assert.Equal(root & "\STChkMyShredderLic.exe", ReadValue(Registry.CurrentUser, RunKey, "STChkMyShredderLic"))
    End Sub

    <Fact>
    Public Sub LeavesAnAbsentProgramUnregistered()
        RunFromSetup("STChkMyShredderLic.exe")
        ' Without cmyshredder.exe, no ShredFile value is written, while the licence check is still
        ' registered.
        Assert.Null(ReadValue(Registry.LocalMachine, "Software\MelsaNorRC", "ShredFile"))
        Assert.NotNull(ReadValue(Registry.CurrentUser, RunKey, "STChkMyShredderLic"))
    End Sub

End Class
