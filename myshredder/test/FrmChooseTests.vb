Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Drawing
Imports Microsoft.Win32

''' <summary>
''' Runs myshredder's Main and works its window as a user would.
''' </summary>
Public Class FrmChooseTests
    ''' <summary>
    ''' RunWindow sets this for each run, and tests read its Seen list after the run ends.
    ''' </summary>
    Private answerer As WindowAnswerer

    ' In the test host, runs the calling test again through Driver in a process of its own, whose
    ' program folder is this one, and gives True. In that process it gives False.
    Private Function InOwnProcess(<CallerMemberName()> Optional ByVal test As String = "") As Boolean
        ' Only the child has DRIVER_TEST set, so the child runs the test body while the host only
        ' launches and checks it.
        If Environment.GetEnvironmentVariable("DRIVER_TEST") IsNot Nothing Then Return False
        ' The host launches this same test assembly, whose Driver.Main finds the test by the name
        ' given in DRIVER_TEST.
        Dim psi As New ProcessStartInfo("mono", """" & GetType(FrmChooseTests).Assembly.Location & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.EnvironmentVariables("DRIVER_TEST") = test
        Using proc As Process = Process.Start(psi)
            ' Reading while waiting keeps the child from stalling on a full output pipe; the text
            ' becomes the failure message.
            Dim output As Threading.Tasks.Task(Of String) = proc.StandardOutput.ReadToEndAsync()
            Dim ended As Boolean = proc.WaitForExit(120000)
            ' A hung child is killed, so the host waits no longer than 120 seconds.
            If Not ended Then proc.Kill()
            Assert.True(ended, test & " did not end")
            ' On failure, Driver prints the inner exception and exits with 1, so that output is
            ' the assertion message.
            Assert.True(proc.ExitCode = 0, output.Result)
        End Using
        Return True
    End Function

    ' Starts the program with the trial's first use that many days back. Once the window is up,
    ' action works it, with answers given in turn to the windows it opens; then File > Exit.
    Private Sub RunWindow(ByVal action As Action(Of frmchoose), ByVal ParamArray answers() As String)
        ' Each run gets a fresh trial: the program records today as its first use, leaving all 30
        ' days.
        Registry.CurrentUser.DeleteSubKeyTree("Software\MelsaNorRC", False)
        Dim failure As Exception = Nothing
        ' This timer ticks on the UI thread inside Main's message loop; it polls until the main
        ' window is visible, then stops, so the action runs just once.
        Dim starter As New Timer With {.Interval = 200}
        AddHandler starter.Tick,
            Sub()
                Dim frm As frmchoose = Application.OpenForms.OfType(Of frmchoose)().FirstOrDefault()
                If frm Is Nothing OrElse Not frm.Visible Then Return
                starter.Stop()
                Try
                    action(frm)
                Catch ex As Exception
                    ' A failure is kept rather than thrown inside the message loop, and it is
                    ' thrown again once Main has returned.
                    failure = ex
                End Try
                ' Exit is clicked only if the action left the window open; it ends Application.Run
                ' and with it Main.
                If frm.Visible Then frm.mnuExit.PerformClick()
            End Sub
        ' The answerer is created before Main starts, so its timer can answer every modal window
        ' the action opens.
        answerer = New WindowAnswerer(answers)
        starter.Start()
        modMain.Main()
        answerer.Stop()
        ' Wrapping keeps the failure's message, with the original exception and its stack as the
        ' inner exception.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub Drop(ByVal frm As frmchoose, ByVal ParamArray paths() As String)
        ' The paths go in as a FileDrop list, the same format a drag from a file manager carries.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        ' OnDragDrop is protected, so it is invoked by reflection to raise the list view's
        ' DragDrop handler as a real drop would.
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.lvFile, {e})
    End Sub

    Private Function Listed(ByVal frm As frmchoose) As String()
        Return frm.lvFile.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    ' Lets the answerer reach the windows that a click opened.
    Private Sub Pump()
        ' Ten rounds of 50 ms give the answerer's 100 ms timer several chances to tick.
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
    End Sub

    ' Starts the stand-ins of stubs/, the update server knowing newest as the newest version.
    Private Function StartStandIns(ByVal newest As String) As Process
        Dim psi As New ProcessStartInfo("mono", "StandIns.exe " & newest)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Dim standIns As Process = Process.Start(psi)
        ' The test waits for the first output line, so the servers are up before the program
        ' contacts them.
        Assert.Equal("listening", standIns.StandardOutput.ReadLine())
        Return standIns
    End Function

    <Fact>
    Public Sub StartShowsTheLanguageFileCaptionsAsTrialAndExitClosesTheFiles()
        If InOwnProcess() Then Return
        RunWindow(
            Sub(frm)
                ' The Trial suffix follows from the fresh registry key and the unactivated
                ' licence.
                Assert.Equal("my.shredder - Trial Version", frm.Text)
                Assert.Equal("Which files would you like to delete, User?", frm.lbHeader.Text)
                Assert.Equal("Remove from list", frm.cmdRemove.Text)
                Assert.Equal("What is my.shredder", frm.mnuHelpWhat.Text)
                ' The close button ends the program; afterwards, both resource readers must have
                ' been closed and set to Nothing.
                frm.cmdClose.PerformClick()
            End Sub)
        Assert.Null(modLoadExeRes.ResLangfile)
        Assert.Null(modLicense.ResLicfile)
    End Sub

    <Fact>
    Public Sub PathsAreListedOnceAndProtectedFoldersRefused()
        If InOwnProcess() Then Return
        Dim windir As String = Path.Combine(Path.GetTempPath(), "win" & Guid.NewGuid().ToString("N"))
        Dim file1 As String = NewFile(10)
        Dim desktop As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "desk" & Guid.NewGuid().ToString("N"))).FullName
        ' WINDIR points at a temporary folder, so a file under it counts as a protected location.
        Environment.SetEnvironmentVariable("WINDIR", windir)
        ' The folder dialog starts at the desktop.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        Try
            RunWindow(
                Sub(frm)
                    ' The same file dropped twice is listed once.
                    Drop(frm, file1, file1)
                    frm.cmdAddFile.PerformClick()
                    frm.mnuAddFolder.PerformClick()
                    ' A name with "?" is refused and not listed.
                    Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Directory.CreateDirectory(desktop & "?").FullName)
                    frm.cmdAddFolder.PerformClick()
                    Drop(frm, Path.Combine(windir, "system.ini"))
                    ' The file typed in the file dialog and the desktop from the menu's folder
                    ' dialog were already listed or added once, so one entry of each remains.
                    Assert.Equal({file1, desktop}, Listed(frm))
                End Sub, "type:" & file1, "folder", "folder", "OK", "OK")
        Finally
            ' WINDIR is reset even on failure, so later code in this process sees its usual value.
            Environment.SetEnvironmentVariable("WINDIR", Nothing)
        End Try
        ' The first three windows seen are the file dialog and the two folder dialogs; the two
        ' warnings follow, each answered OK.
        Assert.Equal({"Warning|The name is not valid and cannot be listed.",
                      "Warning|%filename is a protected system or program location and cannot be shredded."}, answerer.Seen.Skip(3))
    End Sub

    <Fact>
    Public Sub RemoveFromListTakesTheSelectedEntries()
        If InOwnProcess() Then Return
        Dim file1 As String = NewFile(10), file2 As String = NewFile(10)
        RunWindow(
            Sub(frm)
                Drop(frm, file1, file2)
                ' With nothing selected, Remove shows the warning that the one OK answers.
                frm.cmdRemove.PerformClick()
                frm.lvFile.Items(0).Selected = True
                ' With the first entry selected, the menu's Remove leaves only file2.
                frm.mnuRemove.PerformClick()
                Assert.Equal({file2}, Listed(frm))
            End Sub, "OK")
        Assert.Equal({"Warning|Please select the item(s) to remove from the list."}, answerer.Seen)
    End Sub

    <Fact>
    Public Sub ShredWipesTheListAndKeepsWhatFailsInRed()
        If InOwnProcess() Then Return
        Dim file1 As String = NewFile(100), locked As String = NewFile(100)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "shreddir" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        File.WriteAllText(Path.Combine(folder, "sub", "b.txt"), "secret")
        ' This file is held open without sharing, so the first shred fails on it and it stays
        ' listed.
        Dim holder As New FileStream(locked, FileMode.Open, FileAccess.Read, FileShare.None)
        ' A folder that cannot be deleted, as its file is held open.
        Dim heldDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "helddir" & Guid.NewGuid().ToString("N"))).FullName
        File.WriteAllText(Path.Combine(heldDir, "c.txt"), "secret")
        ' held.txt is kept open, so c.txt is wiped but heldDir itself cannot be removed.
        Dim heldDirHolder As New FileStream(Path.Combine(heldDir, "held.txt"), FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        RunWindow(
            Sub(frm)
                Drop(frm, file1, folder, heldDir, locked)
                frm.btnShred.PerformClick()
                ' After the first shred, only the locked file remains listed, c.txt is gone, and
                ' the list is drawn in red.
                Assert.Equal({locked}, Listed(frm))
                Assert.False(File.Exists(Path.Combine(heldDir, "c.txt")))
                Assert.Equal(Color.Red, frm.lvFile.ForeColor)
                ' Releasing the hold lets the second shred, run through the menu, remove the
                ' locked file and empty the list.
                holder.Close()
                frm.mnuShred.PerformClick()
                Assert.Empty(Listed(frm))
            End Sub, "cmdContinue", "Yes", "OK", "OK", "cmdContinue", "Yes", "OK")
        ' The hold is released only after the run, so heldDir stays undeletable throughout.
        heldDirHolder.Close()
        ' Both trial dialogs show 30 days because RunWindow cleared the trial key.
        Assert.Equal({
            "frmShowTrialRightClick|This is a trial version of my.shredder. You have 30 day(s) left in your trial.",
            "Confirm Shred|The selected file(s)/folder(s) will be shredded and cannot be recovered. Do you want to continue?",
            "myshredder|Directory not empty",
            "Shred Failed|Some file(s)/folder(s) could not be shredded. They are listed in red.",
            "frmShowTrialRightClick|This is a trial version of my.shredder. You have 30 day(s) left in your trial.",
            "Confirm Shred|The selected file(s)/folder(s) will be shredded and cannot be recovered. Do you want to continue?",
            "Shred Complete|Dear User, the file(s)/folder(s) have been shredded."}, answerer.Seen)
        Assert.False(File.Exists(file1) Or File.Exists(locked) Or Directory.Exists(folder))
    End Sub

    <Fact>
    Public Sub ShredRefusesProtectedNamesAndOverOneMegabyteInTrial()
        If InOwnProcess() Then Return
        ' 2 GB, beyond an Integer; then two files under 1 MB in total, which go on to the confirmation.
        Dim big As String = NewFile(2147483648L)
        Dim small1 As String = NewFile(300000), small2 As String = NewFile(300000)
        RunWindow(
            Sub(frm)
                ' This path contains a Windows folder, and it is refused after the trial dialog is
                ' continued.
                Drop(frm, "/a/Windows/x.txt")
                frm.btnShred.PerformClick()
                frm.lvFile.Items.Clear()
                Drop(frm, big)
                frm.btnShred.PerformClick()
                ' The oversize file is refused and stays listed.
                Assert.Equal({big}, Listed(frm))
                frm.lvFile.Items.Clear()
                ' 300000 + 300000 = 600000 bytes is under the 1 MB limit, so the confirmation
                ' appears and No declines it.
                Drop(frm, small1, small2)
                frm.btnShred.PerformClick()
            End Sub, "cmdContinue", "OK", "cmdContinue", "OK", "cmdContinue", "No")
        ' The windows alternate between trial dialog and outcome, so indices 1, 3 and 5 hold the
        ' three outcomes.
        Assert.Equal("Warning|/a/Windows/x.txt is a protected system or program location and cannot be shredded.", answerer.Seen(1))
        Assert.Equal("Trial Version|This trial version can only shred file(s)/folder(s) up to 1 MB in total.", answerer.Seen(3))
        Assert.StartsWith("Confirm Shred|", answerer.Seen(5))
        Assert.True(File.Exists(big))
        File.Delete(big)
    End Sub

    <Fact>
    Public Sub HelpFilesOpenOrAreMissing()
        If InOwnProcess() Then Return
        ' With the feature file moved away, that menu item reports it missing; Finally moves it
        ' back.
        File.Move("feature_0409.pdf", "feature_0409.pdf.away")
        Try
            RunWindow(
                Sub(frm)
                    frm.mnuHelpWhat.PerformClick()
                    frm.mnuHelpFeature.PerformClick()
                    ' Pump lets the answerer reach the error box before the action returns.
                    Pump()
                End Sub, "OK")
        Finally
            File.Move("feature_0409.pdf.away", "feature_0409.pdf")
        End Try
        ' Only the missing file gives a window; the other help item opens without a message.
        Assert.Equal({"Error|The help file could not be found."}, answerer.Seen)
    End Sub

    <Fact>
    Public Sub SupportBuyAndLostKeyHaveTheirAddresses()
        If InOwnProcess() Then Return
        RunWindow(
            Sub(frm)
                frm.mnuHelpOnline.PerformClick()
                frm.mnuLicenseBuy.PerformClick()
                frm.mnuLicenseLost.PerformClick()
                Pump()
                ' After all three items have run, the cursor is back to Default.
                Assert.Equal(Cursors.Default, frm.Cursor)
            End Sub)
        ' None of the three items shows a message box.
        Assert.Empty(answerer.Seen)
    End Sub

    <Fact>
    Public Sub LanguageListsTheLanguageFilesAndSavesTheChoice()
        If InOwnProcess() Then Return
        ' Setting.ini is saved first and restored in Finally, since choosing a language rewrites
        ' it.
        Dim settings As String = File.ReadAllText("Setting.ini")
        ' A second language file, with a 999 entry, gives the list a second name to show.
        Using writer As New Resources.ResXResourceWriter("langfile0407.resx")
            writer.AddResource("999", "Deutsch")
        End Using
        Try
            RunWindow(
                Sub(frm)
                    frm.mnuHelpLanguage.PerformClick()
                    Dim lang As frmLanguage = Application.OpenForms.OfType(Of frmLanguage)().Single()
                    ' The folder listing fixes no order, so the names are sorted before comparing.
                    Assert.Equal({"Deutsch", "English"}, lang.lstLanguage.Items.Cast(Of String)().OrderBy(Function(n) n))
                    ' English is preselected because its id matches the current language.
                    Assert.Equal("English", lang.lstLanguage.SelectedItem)
                    lang.lstLanguage.SelectedItem = "Deutsch"
                    lang.cmdOK.PerformClick()
                End Sub)
            ' The saved id is the one taken from the chosen file's name, 0407.
            Assert.Contains("Language=0407", File.ReadAllLines("Setting.ini"))
        Finally
            File.WriteAllText("Setting.ini", settings)
            File.Delete("langfile0407.resx")
        End Try
    End Sub

    <Fact>
    Public Sub AboutAndSkinOpen()
        If InOwnProcess() Then Return
        RunWindow(
            Sub(frm)
                frm.mnuHelpAbout.PerformClick()
                frm.mnuHelpSkin.PerformClick()
            End Sub, "cmdOK", "cmdOK")
        ' The About labels are joined in control order; frmSkin has no labels, so its entry ends
        ' at the bar.
        Assert.Equal({"frmAbout|Version 1.0.0.0 my.shredder", "frmSkin|"}, answerer.Seen)
    End Sub

    <Fact>
    Public Sub EnterLicenseKeyChecksTheDriveAndTheServerRefusesTheKey()
        If InOwnProcess() Then Return
        Dim standIns As Process = StartStandIns("1.0.0")
        RunWindow(
            Sub(frm)
                ' The drive error, the first window seen, appears because the test folder is not
                ' on a removable drive.
                frm.mnuLicenseEnter.PerformClick()
                Dim signIn As frmSignIn = Application.OpenForms.OfType(Of frmSignIn)().Single()
                signIn.txtKey.Text = "ABCD-1234"
                signIn.cmdOK.PerformClick()
            End Sub, "OK", "OK")
        standIns.Kill()
        Assert.Contains("/activate appid=MS&key=ABCD-1234", standIns.StandardOutput.ReadToEnd())
        Assert.Equal({"Error|my.shredder is licensed to its USB drive. Please run it from that drive.",
                      "Error|The license server did not accept this license key."}, answerer.Seen)
        ' A refused key leaves the licence unactivated.
        Assert.False(myLicense.Activated)
    End Sub

    <Fact>
    Public Sub CheckForUpdatesAsksTheUpdateServer()
        If InOwnProcess() Then Return
        ' The same action serves the first and third runs.
        Dim check As Action(Of frmchoose) = Sub(frm) frm.mnuHelpCheck.PerformClick()
        Dim standIns As Process = StartStandIns("1.0.0")
        RunWindow(check, "OK")
        standIns.Kill()
        Assert.Equal({"my.shredder|You have the latest version of my.shredder."}, answerer.Seen)

        ' With 1.0.1 as the newest version, the update window opens instead of a message.
        standIns = StartStandIns("1.0.1")
        RunWindow(
            Sub(frm)
                frm.mnuHelpCheck.PerformClick()
                Dim update As frmcheckupdate = Application.OpenForms.OfType(Of frmcheckupdate)().Single()
                Assert.Equal("A newer version of my.shredder is available. Download it from the website:", update.lbdesc.Text)
                Assert.Equal("http://127.0.0.1:8731/", update.lburl.Text)
            End Sub)
        standIns.Kill()

        RunWindow(check, "OK")
        Assert.Equal({"Error|Failure connecting to internet or webserver. HTTP response code: "}, answerer.Seen)
    End Sub

End Class
