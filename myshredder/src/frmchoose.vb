' A Windows Forms window that gathers files and folders into lvFile and then wipes them. Entries
' arrive by drag-drop, the file dialog or the folder dialog; each path passes the same checks
' before it is added: it must not be under the Windows or Program Files folder, must not contain
' "?", must not already be listed, and a path that exists as a file must also pass verify_file.
' btnShred_Click rechecks the list, enforces a total-size limit in trial mode, and asks for
' confirmation. It then starts a notice thread and wipes entries from last to first, with STWipe
' for files and ModGeneral.RecurseDir for folders, collecting failures in lvFail. Module-level
' flags are shared with code outside this class: boolCancel, boolProgress, boolTrial, szLangid and
' szUserName. The remaining handlers open help documents and web resources, check for updates,
' show the license forms and release resources when the window closes.
Option Strict Off
Option Explicit On

Imports System.Reflection


Public Class frmchoose

    Dim nIndex As Integer = 0
    Private wipe1 As New CSWipe1.Class1

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub lvFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvFile.DragDrop
        Dim i As Integer
        Dim j As Integer
        Dim listview_item As System.Windows.Forms.ListViewItem
        Dim strFile As String

        ' Only a file-drop payload is handled; DragEnter grants the Copy effect for the same
        ' format, so any other data never reaches this point.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String
            files = CType(e.Data.GetData(DataFormats.FileDrop), String())

            Application.DoEvents()

            For j = 0 To UBound(files)
                strFile = files(j)
                ' A name is cut at its first NUL character, so "C:\a.txt" & Chr(0) & "x" becomes
                ' "C:\a.txt" before any check runs.
                i = InStr(1, strFile, Chr(0), CompareMethod.Text)
                If i > 0 Then strFile = Microsoft.VisualBasic.Left(strFile, i - 1)
                ' A refused path ends the loop with Exit For; entries already added from the same
                ' drop stay in the list.
                If IsWindowFolder(strFile) Or IsProgramFolder(strFile) Then
                    MsgBox(LoadAString(516), vbExclamation + vbOKOnly, "Warning")
                    Exit For
                ElseIf FileExists(strFile) Then
                    If InStr(1, strFile, "?", CompareMethod.Text) <> 0 Or Not verify_file(strFile) Then
                        MsgBox(LoadAString(515), vbExclamation + vbOKOnly, LoadAString(300))
                        Exit For
                    End If
                Else
                    If InStr(1, strFile, "?", CompareMethod.Text) <> 0 Then
                        MsgBox(LoadAString(515), vbExclamation + vbOKOnly, LoadAString(300))
                        Exit For
                    End If
                End If
                ' A duplicate ends the whole drop with Exit Sub, not just this entry, so dropped
                ' names after it are never added.
                If FoundItem(strFile) = True Then Exit Sub
                listview_item = Me.lvFile.Items.Add(strFile)
                listview_item.Text = strFile

            Next
        End If
    End Sub

    Private Sub lvFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvFile.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Compares the full item text after LCase, so "C:\A.TXT" matches an existing "c:\a.txt". The
    ''' first match returns True, and the end is reached only when nothing matched.
    ''' </summary>
    Private Function FoundItem(ByVal szItem As String) As Boolean
        'On Error GoTo L0
        Dim I As Integer
        Dim fFound As Boolean = False
        For I = 1 To Me.lvFile.Items.Count
            If LCase(Me.lvFile.Items.Item(I - 1).Text) = LCase(szItem) Then
                Return (True)
            End If
        Next I
L0:
        Return (fFound)
    End Function


    Private Sub btnShred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShred.Click
        Dim i As Short
        Dim nFileSize As Long
        Dim nTotalSize As Long
        Dim nAns As Integer
        Dim thnotice As System.Threading.Thread
        Dim item As System.Windows.Forms.ListViewItem
        Dim szFile1 As String
        Dim szFile2 As String
        Dim szFile3 As String
        Dim szFile4 As String

        ' Both guards run before boolCancel is reset, so an empty list or a true ShowTrialDialog
        ' leaves all shared flags untouched.
        If lvFile.Items.Count = 0 Then Exit Sub
        If ShowTrialDialog() Then Exit Sub

        boolCancel = False


        If lvFile.Items.Count > 0 Then
            For Each item In lvFile.Items
                For i = lvFile.Items.Count To 1 Step -1
                    ' Mid(text, 4, n) skips the first three characters, such as "C:\", and
                    ' compares what follows. For "C:\Windows\x", Mid(text, 4, 7) gives "Windows",
                    ' and the match ends the whole click.
                    szFile1 = Mid(Me.lvFile.Items.Item(i - 1).Text, 4, 16)
                    szFile2 = "MelsaNorProgram"
                    szFile3 = Mid(Me.lvFile.Items.Item(i - 1).Text, 4, 23)
                    szFile4 = "MelsaNor Launchpad.exe"
                    If UCase(szFile1) = UCase(szFile2) Or UCase(szFile3) = UCase(szFile4) Or UCase(Mid(Me.lvFile.Items.Item(i - 1).Text, 4, 7)) = UCase("Windows") Then
                        MsgBox(Replace(LoadAString(516), "%filename", lvFile.Items.Item(i - 1).Text), vbExclamation + vbOKOnly, LoadAString(300))
                        Exit Sub
                    End If
                Next i
            Next
        End If


        'check file size in trial mode
        nTotalSize = 0
        ' Sizes are summed in bytes over every list entry. Files use FileLen, folders use
        ' GetFolderSize, and an entry that is neither adds 0.
        If boolTrial = True Then

            If lvFile.Items.Count > 0 Then
                    For i = lvFile.Items.Count To 1 Step -1
                        nFileSize = 0
                        If FileExists(lvFile.Items.Item(i - 1).Text) Then
                            nFileSize = FileLen(lvFile.Items.Item(i - 1).Text)
                        ElseIf FolderExists(lvFile.Items.Item(i - 1).Text) Then
                            nFileSize = GetFolderSize(lvFile.Items.Item(i - 1).Text, True)
                        End If

                        nTotalSize = nTotalSize + nFileSize
                    Next i


            End If


            ' The limit is 1048576 bytes (1024 × 1024). For example, two files of 600000 bytes sum
            ' to 1200000, which exceeds the limit, so shredding is refused.
            If nTotalSize > 1048576 Then
                boolProgress = True
                Application.DoEvents()
                MsgBox(LoadAString(514), vbExclamation + vbOKOnly, LoadAString(307))
                Exit Sub
            End If
        End If

        ' Nothing has been changed on disk before this confirmation; answering No leaves the list
        ' as it was.
        nAns = MsgBox(LoadAString(503), vbQuestion + vbYesNo, LoadAString(303))
        If nAns = vbNo Then Exit Sub

        'display notice dialog
        thnotice = New System.Threading.Thread(AddressOf ShowFrmShredProgress)
        ' boolProgress is set False before the notice thread starts. Every path after the start
        ' sets it True again: each result message is preceded by it, and ShredDone also sets it.
        boolProgress = False
        thnotice.Start()

        Application.DoEvents()

        '//shred
        ' Failures of an earlier shred are not this one's.
        lvFail.Items.Clear()
        If lvFile.Items.Count > 0 Then

            ' Entries are walked from the last index down, so removing item i-1 never shifts an
            ' index the loop still has to visit.
            For i = lvFile.Items.Count To 1 Step -1
                Dim filename As String = lvFile.Items.Item(i - 1).Text
                If FileExists(filename) Then
                    ' A False result from STWipe keeps the entry in lvFile and copies its name
                    ' into lvFail. Only a successful wipe removes the entry.
                    If Not STWipe(filename) Then
                        item = Me.lvFail.Items.Add(filename)
                        item.Text = filename
                        ' boolCancel is checked after each entry, whether it succeeded or failed.
                        ' A cancel skips the list rebuild and the result message, leaving lvFile
                        ' with every entry not yet removed, failed ones included.
                        If boolCancel Then GoTo ShredDone
                    Else
                        lvFile.Items.Item(i - 1).Remove()
                        If boolCancel Then GoTo ShredDone
                    End If
                ElseIf FolderExists(filename) Then
                    ' The folder entry is removed from the list whatever RecurseDir manages to
                    ' delete, so a folder that failed partway is not listed in lvFail.
                    ModGeneral.RecurseDir(filename)
                    lvFile.Items.Item(i - 1).Remove()
                    If boolCancel Then GoTo ShredDone
                End If
            Next

        End If

        ' On any failure, lvFile is replaced by the failed names and its text turns red, so the
        ' next Shred click retries just those entries.
        If lvFail.Items.Count > 0 Then
            lvFile.Items.Clear()
            For i = 1 To lvFail.Items.Count
                lvFile.Items.Add(lvFail.Items.Item(i - 1).Text)
                Me.lvFile.ForeColor = System.Drawing.Color.Red
            Next

            'notice user if files can't be shredded
            boolProgress = True
            Application.DoEvents()
            MsgBox(LoadAString(504), vbCritical + vbOKOnly, LoadAString(304))
        Else
            boolProgress = True
            Application.DoEvents()
            MsgBox(Replace(LoadAString(505), "%username", szUserName, 1, -1, CompareMethod.Text), vbInformation + vbOKOnly, LoadAString(305))
        End If

ShredDone:
        boolProgress = True
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Uses the same acceptance rules as the drag-drop handler, but with Exit Sub. A refused name
    ''' or a duplicate ends the selection, and earlier names stay added.
    ''' </summary>
    Private Sub cmdAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFile.Click
        Dim listview_item As System.Windows.Forms.ListViewItem
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim filename As String
        With OpenFileDialog1
            .Filter = "All files (*.*)|*.*"
            .FilterIndex = 2
            .RestoreDirectory = True
            .Multiselect = True
            If .ShowDialog() = DialogResult.OK Then
                For Each filename In .FileNames
                    ' A protected path or a refused name ends the whole selection; files already
                    ' added from it stay.
                    If IsWindowFolder(filename) Or IsProgramFolder(filename) Then
                        MsgBox(LoadAString(516), vbExclamation + vbOKOnly, "Warning")
                        Exit Sub
                    ElseIf FileExists(filename) Then
                        If InStr(1, filename, "?", CompareMethod.Text) <> 0 Or Not verify_file(filename) Then
                            MsgBox(LoadAString(515), vbExclamation + vbOKOnly, LoadAString(300))
                            Exit Sub
                        End If
                    Else
                        If InStr(1, filename, "?", CompareMethod.Text) <> 0 Then
                            MsgBox(LoadAString(515), vbExclamation + vbOKOnly, LoadAString(300))
                            Exit Sub
                        End If
                    End If
                    If FoundItem(filename) = True Then Exit Sub
                    listview_item = Me.lvFile.Items.Add(filename)
                    listview_item.Text = filename
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Accepts a single folder per dialog with the same checks as the other add paths; a duplicate
    ''' is silently ignored.
    ''' </summary>
    Private Sub cmdAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFolder.Click
        Dim listview_item As System.Windows.Forms.ListViewItem

        Dim folderDlg As New FolderBrowserDialog
        With folderDlg
            .RootFolder = Environment.SpecialFolder.Desktop
            .Description = "Select the source directory"

            If .ShowDialog = DialogResult.OK Then
                If IsWindowFolder(.SelectedPath) Or IsProgramFolder(.SelectedPath) Then
                    MsgBox(LoadAString(516), vbExclamation + vbOKOnly, "Warning")
                    Exit Sub
                ElseIf FileExists(.SelectedPath) Then
                    If InStr(1, .SelectedPath, "?", CompareMethod.Text) <> 0 Or Not verify_file(.SelectedPath) Then
                        MsgBox(LoadAString(515), vbExclamation + vbOKOnly, LoadAString(300))
                        Exit Sub
                    End If
                Else
                    If InStr(1, .SelectedPath, "?", CompareMethod.Text) <> 0 Then
                        MsgBox(LoadAString(515), vbExclamation + vbOKOnly, LoadAString(300))
                        Exit Sub
                    End If
                End If
                If FoundItem(.SelectedPath) = True Then Exit Sub
                listview_item = Me.lvFile.Items.Add(.SelectedPath)
                listview_item.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If lvFile.Items.Count = 0 Then Exit Sub
        ' With items present but none selected, a message is shown and nothing is removed.
        If lvFile.SelectedItems.Count = 0 Then
            MsgBox(LoadAString(518), vbExclamation + vbOKOnly, LoadAString(300))
            Exit Sub
        End If
        ' Walks from the last index down, so removing item i-1 leaves the indices still to be
        ' visited unchanged. For example, with items 0–2 and 0 and 2 selected, 2 is removed first
        ' and 0 is still at index 0.
        For i As Short = lvFile.Items.Count To 1 Step -1
            If lvFile.Items.Item(i - 1).Selected Then
                lvFile.Items.Item(i - 1).Remove()
            End If
        Next i
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Closing the window runs frmchoose_Closed, which Application.Exit skips under Mono.
        Close()
    End Sub

    ''' <summary>
    ''' The menu items reuse the button handlers. btnShred_Click and cmdRemove_Click ignore their
    ''' arguments, so Nothing is passed for those.
    ''' </summary>
    Private Sub mnuAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFile.Click
        cmdAddFile_Click(cmdAddFile, New System.EventArgs)
    End Sub

    Private Sub mnuAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFolder.Click
        cmdAddFolder_Click(cmdAddFolder, New System.EventArgs)
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        cmdRemove_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        cmdClose_Click(cmdClose, New System.EventArgs)
    End Sub


    Private Sub chkSelectAll_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckStateChanged
        Dim i As Integer
        ' Any state other than Unchecked, Indeterminate included, selects every item.
        If chkSelectAll.CheckState = CheckState.Unchecked Then
            For i = 1 To Me.lvFile.Items.Count
                Me.lvFile.Items.Item(i - 1).Selected = False
            Next i
        Else
            For i = 1 To Me.lvFile.Items.Count
                Me.lvFile.Items.Item(i - 1).Selected = True
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Works depth first: every subfolder is emptied and removed before this folder's own files are
    ''' wiped. The folder itself is deleted last. DirectoryInfo.Delete() without the recursive flag
    ''' throws IOException if anything is still inside, such as a file that could not be wiped; the
    ''' error is shown.
    ''' </summary>
    Private Sub RecurseDir(ByVal path As String)

        Dim subDir As String
        Dim aFile As String

        Try
            For Each subDir In System.IO.Directory.GetDirectories(path)
                RecurseDir(subDir)
            Next
            For Each aFile In System.IO.Directory.GetFiles(path)
                STWipe(aFile)
            Next


            Dim fis As New System.IO.DirectoryInfo(path)
            fis.Delete()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' A resource string replaces a control's text only when it is not blank after Trim, so blank
    ''' or missing entries keep the designer text. The Try block swallows every exception, so a
    ''' failure partway leaves the remaining controls as they were.
    ''' </summary>
    Private Sub loadCaption()
        Try
            '//load title
            If boolTrial = True Then
                ' In trial mode, string 308 is appended to the title from string 302.
                Me.Text = LoadAString(302) & LoadAString(308)
            Else
                Me.Text = LoadAString(302)
            End If

            '//admin
            If Trim(LoadAString(506)) <> "" Then
                Me.lbHeader.Text = Replace(LoadAString(506), "%username", szUserName, 1, -1, CompareMethod.Text)
            End If
            If Trim(LoadAString(507)) <> "" Then Me.lbdesc1.Text = LoadAString(507)
            If Trim(LoadAString(508)) <> "" Then Me.lbdesc2.Text = LoadAString(508)
            If Trim(LoadAString(509)) <> "" Then Me.lbdesc3.Text = Replace(LoadAString(509), "%username", szUserName, 1, -1, CompareMethod.Text)
            If Trim(LoadAString(510)) <> "" Then Me.lbdesc4.Text = LoadAString(510)
            If Trim(LoadAString(101)) <> "" Then Me.cmdAddFile.Text = LoadAString(101)
            If Trim(LoadAString(102)) <> "" Then Me.cmdAddFolder.Text = LoadAString(102)
            If Trim(LoadAString(103)) <> "" Then Me.cmdRemove.Text = LoadAString(103)
            If Trim(LoadAString(104)) <> "" Then Me.btnShred.Text = LoadAString(104)
            If Trim(LoadAString(100)) <> "" Then Me.cmdClose.Text = LoadAString(100)
            If Trim(LoadAString(105)) <> "" Then Me.chkSelectAll.Text = LoadAString(105)

            '//menu
            If Trim(LoadAString(106)) <> "" Then mnuFile.Text = LoadAString(106)
            If Trim(LoadAString(101)) <> "" Then mnuAddFile.Text = LoadAString(101)
            If Trim(LoadAString(102)) <> "" Then Me.mnuAddFolder.Text = LoadAString(102)
            If Trim(LoadAString(103)) <> "" Then Me.mnuRemove.Text = LoadAString(103)
            If Trim(LoadAString(104)) <> "" Then Me.mnuShred.Text = LoadAString(104)
            If Trim(LoadAString(107)) <> "" Then Me.mnuExit.Text = LoadAString(107)

            If Trim(LoadLicString(103)) <> "" Then Me.mnuHelp.Text = LoadLicString(103)
            ' The "%s" placeholder in LoadLicString(104) is filled with a fixed display name
            ' before it is shown.
            If Trim(LoadLicString(104)) <> "" Then Me.mnuHelpWhat.Text = Replace(LoadLicString(104), "%s", "my.shredder", 1, -1, CompareMethod.Text)
            If Trim(LoadLicString(105)) <> "" Then Me.mnuHelpOnline.Text = LoadLicString(105)
            If Trim(LoadLicString(106)) <> "" Then Me.mnuHelpCheck.Text = LoadLicString(106)
            If Trim(LoadLicString(122)) <> "" Then Me.mnuHelpFeature.Text = LoadLicString(122)
            If Trim(LoadLicString(583)) <> "" Then Me.mnuHelpLanguage.Text = LoadLicString(583)
            If Trim(LoadLicString(590)) <> "" Then Me.mnuHelpSkin.Text = LoadLicString(590)
            If Trim(LoadLicString(107)) <> "" Then Me.mnuHelpAbout.Text = LoadLicString(107)

            If Trim(LoadLicString(108)) <> "" Then Me.mnuLicense.Text = LoadLicString(108)
            If Trim(LoadLicString(109)) <> "" Then Me.mnuLicenseBuy.Text = LoadLicString(109)
            If Trim(LoadLicString(110)) <> "" Then Me.mnuLicenseEnter.Text = LoadLicString(110)
            If Trim(LoadLicString(111)) <> "" Then Me.mnuLicenseLost.Text = LoadLicString(111)

            ' For the two listed language ids, the header and the first three descriptions use the
            ' size-9 constant; all other languages use the size-8 constant. lbdesc4 uses size 8
            ' bold in both cases.
            Select Case szLangid
                Case "0804", "0404"
                    lbHeader.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Bold)
                    lbdesc1.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    lbdesc2.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    lbdesc3.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    lbdesc4.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Bold)
                    cmdAddFile.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    cmdAddFolder.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    cmdRemove.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    btnShred.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    cmdClose.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)
                    chkSelectAll.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_9, FontStyle.Regular)

                Case Else
                    lbHeader.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Bold)
                    lbdesc1.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    lbdesc2.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    lbdesc3.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    lbdesc4.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Bold)
                    cmdAddFile.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    cmdAddFolder.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    cmdRemove.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    btnShred.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    cmdClose.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)
                    chkSelectAll.Font = New Font(DEFAULT_FONT, DEFAULT_FONTSIZE_8, FontStyle.Regular)

            End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the window closes, whether from Close or the title bar. The two release calls come
    ''' before Application.Exit ends the message loop.
    ''' </summary>
    Private Sub frmchoose_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        KillLicense()
        KillLibraryA()
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Load only sets the texts and fonts. The list starts empty, and the flags are whatever the
    ''' module holds.
    ''' </summary>
    Private Sub frmchoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '//load caption
        loadCaption()


    End Sub

    Private Sub mnuLicenseBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseBuy.Click
        'On Error Resume Next

        Cursor = Cursors.WaitCursor

        ' String resource 1002 is passed as-is to FileExecute. A blank value stops with a message
        ' before anything is launched.
        Dim fileExec As String = LoadResString(1002)
        If Trim(fileExec) = "" Then
            MsgBox(LoadLicString(515), vbExclamation + vbOKOnly, LoadLicString(301))
            Exit Sub
        End If

        FileExecute(fileExec, "")

        Cursor = Cursors.Default

    End Sub

    Private Sub mnuLicenseEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseEnter.Click
        'On Error Resume Next

        Dim frmSIGN As frmSignIn

        ' boolIn is set before either branch. Without activation, the sign-in form is shown
        ' modeless, and CheckUSBDevice runs on it right after Show; otherwise the license form is
        ' shown modally.
        boolIn = True
        If Not myLicense.Activated Then 'no license yet
            frmSIGN = New frmSignIn
            frmSIGN.Show()
            '///checkUSB
            frmSIGN.CheckUSBDevice()

        Else
            Dim frmLic As New frmlicense
            frmLic.ShowDialog()
        End If

    End Sub

    Private Sub mnuLicenseLost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLicenseLost.Click
        'On Error Resume Next

        Cursor = Cursors.WaitCursor

        ' Follows the same pattern as the buy handler, with string resource 1003.
        Dim fileExec As String = LoadResString(1003)
        If Trim(fileExec) = "" Then
            MsgBox(LoadLicString(515), vbExclamation + vbOKOnly, LoadLicString(301))
            Exit Sub
        End If

        FileExecute(fileExec, "")

        Cursor = Cursors.Default

    End Sub

    Private Sub mnuHelpWhat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpWhat.Click


        'On Error Resume Next

        Cursor = Cursors.WaitCursor

        ' Looks for a language-specific PDF next to the executable. For szLangid "0407", the path
        ' is what_0407.pdf; if Dir finds no such file, what_0409.pdf is tried, and if that is
        ' missing too, a message is shown.
        Dim fileExec As String = Application.StartupPath & "\what_" & szLangid & ".pdf"
        If Dir(fileExec) = "" Then
            fileExec = Application.StartupPath & "\what_0409.pdf"
            If Dir(fileExec) = "" Then
                Cursor = Cursors.Default
                MsgBox(LoadLicString(527), vbExclamation + vbOKOnly, LoadLicString(301))
                Exit Sub
            End If
        End If

        FileExecute(fileExec)

        Cursor = Cursors.Default

    End Sub

    Private Sub mnuHelpOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpOnline.Click

        'On Error Resume Next

        Cursor = Cursors.WaitCursor

        ' Follows the same pattern as the buy handler, with string resource 1000.
        Dim fileExec As String = LoadResString(1000)
        If Trim(fileExec) = "" Then
            MsgBox(LoadLicString(515), vbExclamation + vbOKOnly, LoadLicString(301))
            Exit Sub
        End If

        FileExecute(fileExec, "")

        Cursor = Cursors.Default


    End Sub

    Private Sub mnuHelpCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpCheck.Click

        'On Error Resume Next

        Cursor = Cursors.WaitCursor

        Dim strInstalledVersion As String = FileVersionInfo.GetVersionInfo([Assembly].GetExecutingAssembly().Location).FileVersion


        Dim version As String() = strInstalledVersion.Split(".")

        If version.GetUpperBound(0) < 3 Then
            MsgBox("File version number error!!.", vbCritical, "MelsaNor")
            Exit Sub
        End If

        Dim strRequest As String = "appid=" & APPID & "&version=" & version(0) & "." & version(1) & "." & version(2)
        Dim strUrl As String = LoadResString(1001)
        Dim strWebsite As String = LoadResString(1005)
        Dim szResultCode As String = ""
        Dim strReply As String
        Dim strParseResult As String
        Dim bFound As Boolean

        System.Windows.Forms.Application.DoEvents()

        '//call wininet:UrlPost
        strReply = UrlPost(strUrl, strRequest, szResultCode)
        System.Windows.Forms.Application.DoEvents()

        'parse status code
        strParseResult = ""
        ' strParseResult is set to "" beforehand because ParseData leaves it unchanged when the
        ' reply is blank or has no status tags.
        ParseData(strReply, strParseResult)

        bFound = False
        ' A reply counts as found if it has a non-blank status, or if the HTTP code left in
        ' szResultCode starts with "2".
        If Trim(strParseResult) <> "" Then bFound = True
        If szResultCode.Length > 0 Then
            If szResultCode.Substring(0, 1) = "2" Then bFound = True
        End If

        ' For example, code "200" with reply "<status>0</status>" parses to "0", so the update
        ' form opens. A status of "1" shows the information message instead. A blank reply always
        ' takes the error branch.
        If Trim(strReply) <> "" And bFound = True Then
            If strParseResult = "1" Then
                MsgBox(Replace(LoadLicString(513), "%s", LoadResString(998), 1, -1, CompareMethod.Text), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, g_strTitle)
            Else
                Dim frmUpdate As New frmcheckupdate
                frmUpdate.lbdesc.Text = Replace(LoadLicString(514), "%s", LoadResString(998), 1, -1, CompareMethod.Text)
                frmUpdate.lburl.Text = strWebsite
                frmUpdate.Show()
            End If
        Else
            'server reply failed
            MsgBox("Failure connecting to internet or webserver. HTTP response code: " & szResultCode, vbCritical, "Error")
        End If

        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Extracts the text between the first "&lt;status&gt;" and the first "&lt;/status&gt;", using
    ''' case-sensitive matching. The 8 is the length of "&lt;status&gt;"; for
    ''' "&lt;status&gt;1&lt;/status&gt;", A = 1 and B = 10, so Mid(StrIn, 9, 1) gives "1".
    ''' </summary>
    Private Sub ParseData(ByVal StrIn As String, ByRef strResult As String)
        'On Error GoTo L0
        Dim A As Integer
        Dim B As Integer

        If Trim(StrIn) = "" Then Exit Sub

        A = InStr(StrIn, "<status>", CompareMethod.Binary)
        B = InStr(StrIn, "</status>", CompareMethod.Binary)
        ' If the closing tag is missing, or comes before the opening one, strResult keeps the
        ' value the caller passed in.
        If A > 0 And B > A Then strResult = Mid(StrIn, A + 8, (B - A - 8))

L0:

    End Sub

    Private Sub mnuHelpFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpFeature.Click

        'On Error Resume Next
        Cursor = Cursors.WaitCursor

        ' Follows the same language-then-0409 fallback as the help document above, with
        ' feature_*.pdf files.
        Dim fileExec As String = Application.StartupPath & "\feature_" & szLangid & ".pdf"
        If Dir(fileExec) = "" Then
            fileExec = Application.StartupPath & "\feature_0409.pdf"
            If Dir(fileExec) = "" Then
                Cursor = Cursors.Default
                MsgBox(LoadLicString(527), vbExclamation + vbOKOnly, LoadLicString(301))
                Exit Sub
            End If
        End If

        FileExecute(fileExec)
        Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' The language form is opened modeless, while the About and skin forms are modal.
    ''' </summary>
    Private Sub mnuHelpLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpLanguage.Click
        Dim frmLanguage As New frmLanguage
        frmLanguage.Show()
    End Sub


    ''' <summary>
    ''' Compares a case-insensitive prefix as long as WINDIR. For example, "C:\WINDOWS" is 10
    ''' characters, so "c:\windows\temp\x" matches. Without WINDIR (Mono) nothing matches.
    ''' </summary>
    Private Function IsWindowFolder(ByVal FileName As String) As Boolean
        Dim pos As Integer

        pos = Len(System.Environment.GetEnvironmentVariable("WINDIR"))
        If pos > 0 And UCase(System.Environment.GetEnvironmentVariable("WINDIR")) = Microsoft.VisualBasic.Left(UCase(FileName), pos) Then
            Return (True)
        End If
        Return (False)

    End Function
    ''' <summary>
    ''' Uses the same case-insensitive prefix test as IsWindowFolder, with the Program Files path
    ''' from Environment.GetFolderPath. An empty path matches nothing. Because this is a prefix
    ''' test, any name that begins with that path matches, including a longer sibling folder name.
    ''' </summary>
    Private Function IsProgramFolder(ByVal FileName As String) As Boolean
        Dim pos As Integer

        pos = Len(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
        If pos > 0 And UCase(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)) = Microsoft.VisualBasic.Left(UCase(FileName), pos) Then
            Return (True)
        End If
        Return (False)

    End Function

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim p As New frmAbout
        p.ShowDialog()
    End Sub

    Private Sub mnuHelpSkin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSkin.Click
        Dim p As New frmSkin
        p.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs the full Shred click, including its checks, the trial limit and the confirmation.
    ''' </summary>
    Private Sub mnuShred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShred.Click
        btnShred_Click(Nothing, Nothing)
    End Sub

End Class
