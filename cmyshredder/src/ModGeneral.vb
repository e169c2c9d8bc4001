' Runs a file and folder shredder. Main stops a second copy through a named mutex, loads the
' language, license and resource libraries, and reads the items to shred from the command line as
' tab-separated paths. After a two-second splash it calls ConfirmShred straight away in the full
' version. In trial mode it first shows the days left and refuses inputs whose counted size is
' over 1 MB. ConfirmShred runs the animated progress dialog on its own thread, wipes each file
' and, recursively, each folder, then sets the shared boolProgress flag, which the dialog's timer
' polls so that it closes itself.
Imports System.IO
Imports System.Text

Module ModGeneral
    ''' <summary>
    ''' ANSI entry point. A nonzero return means success, and the three ByRef arguments receive the
    ''' caller-available, total and total-free byte counts for the volume that holds the given
    ''' directory.
    ''' </summary>
    Private Declare Function GetDiskFreeSpaceEx Lib "kernel32" _
             Alias "GetDiskFreeSpaceExA" (ByVal lpDirectoryName As String, _
                   ByRef lpFreeBytesAvailableToCaller As Long, _
                   ByRef lpTotalNumberOfBytes As Long, _
                   ByRef lpTotalNumberOfFreeBytes As Long) _
           As Long

    Private Declare Function GetVolumeInformation Lib "kernel32" _
            Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, _
               ByVal lpVolumeNameBuffer As String, _
               ByVal nVolumeNameSize As Int32, _
               ByRef lpVolumeSerialNumber As Int32, _
               ByRef lpMaximumComponentLength As Int32, _
               ByRef lpFileSystemFlags As Int32, _
               ByVal lpFileSystemNameBuffer As String, _
               ByVal nFileSystemNameSize As Int32) _
           As Int32

    Public Const APPID As String = "MS"
    'Font Arial, Tahoma
    Public DEFAULT_FONT As String = "Tahoma"

    'Font Size
    Public DEFAULT_FONTSIZE_8 As Integer = 8
    Public DEFAULT_FONTSIZE_9 As Integer = 9

    Public ll_Handle_Lic As Integer
    ''' <summary>
    ''' Private, and created when the module first loads; Main shows it only as a startup splash and
    ''' closes it again in the error path.
    ''' </summary>
    Private frmProgress As New frmProgress

    ''' <summary>
    ''' ShowFrmShredProgress replaces this instance on the dialog thread each time a shred starts.
    ''' </summary>
    Public frmShredProgressNew As New frmShredProgress
    ''' <summary>
    ''' Flag shared across threads: ConfirmShred sets it when wiping ends or fails, and the progress
    ''' dialog checks it on load and on every timer tick so it can close itself.
    ''' </summary>
    Public boolProgress As Boolean = False

    Public szCharset As String
    Public szUserName As String
    Public mypass As String
    Public boolTrial As Boolean
    Public szCommandLine As String
    Public boolOK As Boolean
    Public boolIn As Boolean
    Public boolOpen As Boolean
    Public boolOpen2 As Boolean
    Public boolGetProcessStatusResult As Boolean
    Public boolCancel As Boolean

    Public displayMsgArr() As String
    Public intDisplay As Integer
    Public netscapeVer6 As Boolean
    Public netscapeVer7 As Boolean
    Public netscapeVer8 As Boolean
    Sub Main()
        Try
            ' The mutex check must come first, so that a second copy stops before it loads
            ' settings or libraries.
            If PrevInstance() Then
                MsgBox("Application already found running on the system. It may be running on the background. Please make sure you close the application before launching another instance again.", vbCritical, "Error")
            Else
                CheckINI()
                szLangid = GetLanguage()
                szCharset = GetCharset()
                ' An empty language id means the settings could not be read, so the program ends
                ' before any localized string is needed.
                If szLangid = "" Then
                    MsgBox("Fail to determine language id. Setting.ini file may be missing or corrupted. Operation aborted.", vbCritical, "Error")
                    End
                End If

                'Load resource license
                InitLicense()
                'load resource files dll
                InitLibraryA()

                ' Removes the executable path from the raw command line, ignoring case, and then
                ' strips every double quote. What is left is the list of items to shred, separated
                ' by tabs.
                szCommandLine = Trim(Replace(Environment.CommandLine, Application.ExecutablePath, "", 1, , vbTextCompare))
                szCommandLine = Replace(szCommandLine, """", "", 1, , vbTextCompare)
                ' Started with no arguments, there is nothing to shred, so a localized message is
                ' shown and the program exits.
                If szCommandLine = "" Then
                    MsgBox(LoadAString(519), vbCritical + vbOKOnly, LoadAString(301))
                    Application.Exit()
                    Exit Sub
                End If

                szUserName = GetOwnerName()

                boolTrial = True
                With frmProgress
                    .TopMost = True
                    .Show()
                    .Refresh()
                    Application.DoEvents()
                End With
                ' Keeps the splash on screen for two seconds before it is closed.
                System.Threading.Thread.Sleep(2000)
                frmProgress.Close()

                If IsFullVersion() Then
                    ConfirmShred()
                Else

                    ' Folds the trial check into days remaining. A result at or over maxTrialDay,
                    ' or a negative one, becomes 0. For example, if maxTrialDay were 30 and the
                    ' check returned 10, then 20 days remain.
                    NumDayTrial = trialCheckTrialPeriod()
                    If NumDayTrial >= maxTrialDay Or NumDayTrial < 0 Then
                        NumDayTrial = 0
                    Else
                        NumDayTrial = maxTrialDay - NumDayTrial
                    End If

                    Dim frm As New frmShowTrialRightClick
                    frm.CloseProgram = False
                    frm.ShowDialog()
                    ' CloseProgram is set by the trial dialog and read only after ShowDialog
                    ' returns. Once the trial has run out, nothing is shredded even if the user
                    ' did not close.
                    If frm.CloseProgram Then
                        Exit Sub
                    Else
                        If NumDayTrial > 0 Then
                            If overLimitSize() Then
                                Exit Sub
                            Else
                                ConfirmShred()
                            End If
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure releases the license and library handles loaded earlier, and is shown.
            KillLicense()
            KillLibraryA()
            frmProgress.Close()
            MsgBox(ex.Message)
        End Try
    End Sub


    Public Function GetOwnerName() As String
        ' Looks for the owner file on the same drive letter as the application's base directory.
        Dim FullPath As String = Left(AppDomain.CurrentDomain.BaseDirectory, 1) & ":\MelsaNor Programs\MelsaNorProgram\Bin\OwnerInfo.ini"
        If FileExists(FullPath) Then
            GetOwnerName = ModIniFile.ReadINI("OwnerInfo", "Name", "", FullPath)
        Else
            GetOwnerName = "User"
        End If
        ' A missing file and a blank name both fall back to "User", and the result is put into the
        ' completion message.
        If Trim(GetOwnerName) = "" Then
            GetOwnerName = "User"
        End If
    End Function

    Public Function LoadResString(ByVal ID_In As Integer) As String
        Try
            ' Builds a new ResourceManager on every call. The integer id is turned into its text
            ' and used as the resource name; on any error the message is shown and Nothing is
            ' returned.
            Dim String_Resource As System.Resources.ResourceManager = New System.Resources.ResourceManager("MelsaNor.MelsaNorResource", System.Reflection.Assembly.GetExecutingAssembly)
            LoadResString = String_Resource.GetString(ID_In)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Function DigestStrToHexStr(ByVal SourceString As String) As String

        Dim HexByte As Byte
        Dim bvByteSource() As Byte
        Dim Ret As String

        ' Encoding.Default is the system ANSI code page, so the digest of non-ASCII text depends
        ' on the machine's code page.
        bvByteSource = System.Text.Encoding.Default.GetBytes(SourceString)

        Dim Md5Svc As New System.Security.Cryptography.MD5CryptoServiceProvider
        Md5Svc.TransformFinalBlock(bvByteSource, 0, bvByteSource.Length)

        ' PadLeft keeps every byte at two lowercase hex digits (10 becomes "0a"), so the MD5
        ' result is always 32 characters.
        For Each HexByte In Md5Svc.Hash
            Ret = Ret & Convert.ToString(HexByte, 16).PadLeft(2, "0")
        Next

        Md5Svc.Clear()

        Return Ret

    End Function

    Function IsDigit(ByVal sData As String) As Boolean
        On Error Resume Next
        Dim lCount As Long
        Dim sTmp As String

        ' Only spaces are trimmed. An empty or all-space string skips the loop and counts as
        ' digits (True).
        sTmp = Trim$(sData)

        For lCount = 1 To Len(sTmp)
            ' Accepts only ASCII codes 48 to 57, that is '0' to '9'; signs, decimal points and
            ' other Unicode digits fail.
            If Not (Asc(Mid$(sTmp, lCount, 1)) >= 48 And Asc(Mid$(sTmp, lCount, 1)) <= 57) Then
                IsDigit = False
                Exit Function
            End If
        Next lCount

        IsDigit = True
    End Function
    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        ' FileInfo.Exists is False for a directory, so callers test FolderExists separately for
        ' folders.
        Dim fs As FileInfo = New FileInfo(FileFullPath)
        Return fs.Exists
    End Function

    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim ds As DirectoryInfo = New DirectoryInfo(FolderPath)
        Return ds.Exists
    End Function
    Public Function verify_file(ByVal i_filename As String) As Boolean
        Dim f As FileInfo = New FileInfo(i_filename)
        Return f.Exists
    End Function
    ''' <summary>
    ''' True only when the file existed, the wipe call reported success and the file is gone
    ''' afterwards. Any other outcome gives False.
    ''' </summary>
    Public Function STWipe(ByVal filename As String) As Boolean
        If FileExists(filename) Then
            If CSWipe1.Class1.Wipe(filename) Then
                If FileExists(filename) Then
                    STWipe = False
                Else
                    STWipe = True
                End If
            Else
                STWipe = False
            End If
        Else
            STWipe = False
        End If
    End Function
    ''' <summary>
    ''' Works depth-first: subfolders, then this folder's files, then the folder itself.
    ''' </summary>
    Public Sub RecurseDir(ByVal path As String)
        Dim filename As String

        Dim di As DirectoryInfo
        Try
            If FolderExists(path) Then
                For Each filename In Directory.GetDirectories(path)
                    RecurseDir(filename)
                Next
                For Each filename In Directory.GetFiles(path)
                    STWipe(filename)
                Next
                ' Delete with no arguments removes only an empty folder. If a file survived, it
                ' throws, the message is shown, and the calling level carries on with its
                ' remaining items.
                di = New DirectoryInfo(path)
                di.Delete()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Function IsUnicode(ByVal sInput As String) As Boolean
        Dim b() As Byte
        Dim u As New UnicodeEncoding
        Dim i&

        ' An empty string returns False without encoding.
        If Len(sInput) = 0 Then Exit Function

        b = u.GetBytes(sInput)

        ' UnicodeEncoding is little-endian by default, so odd indexes hold each character's high
        ' byte. Any nonzero high byte, meaning a character above U+00FF, makes the result True.
        For i = 1 To UBound(b) Step 2
            If b(i) <> 0 Then
                IsUnicode = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Adds up file lengths in bytes, recursing into subfolders by default. On an error the message
    ''' is shown and the total gathered so far is returned.
    ''' </summary>
    Function GetFolderSize(ByVal DirPath As String, Optional ByVal IncludeSubFolders As Boolean = True) As Long
        Dim objFile As FileInfo
        Dim di As DirectoryInfo
        Dim diSub As DirectoryInfo
        Try
            di = New DirectoryInfo(DirPath)
            For Each objFile In di.GetFiles
                GetFolderSize += objFile.Length
            Next
            If IncludeSubFolders = True Then
                For Each diSub In di.GetDirectories()
                    GetFolderSize += GetFolderSize(diSub.FullName, True)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    Private m_Mutex As System.Threading.Mutex
    Private m_UniqueIdentifier As String
    Function PrevInstance() As Boolean

        ' Mutex names may not contain backslashes beyond a namespace prefix, so they are replaced.
        ' Copies started from the same path share one name.
        m_UniqueIdentifier = Application.ExecutablePath.Replace("\", "_")

        m_Mutex = New System.Threading.Mutex(False, m_UniqueIdentifier)

        ' Waits 1 ms. Getting ownership means no other copy holds the mutex; the mutex is kept in
        ' a module field so ownership lasts as long as the process.
        If m_Mutex.WaitOne(1, True) Then
            Return False
        Else
            Return True
        End If

    End Function
    Public Sub Check_Process(ByVal filename As String)

        Dim procList() As Process = Process.GetProcesses(Environment.MachineName)

        For i As Integer = 0 To UBound(procList)
            ' Compares with the upper-cased process name (without ".exe"), so callers must pass
            ' the name in upper case. Every matching process is killed.
            If Trim(filename) = Trim(procList(i).ProcessName.ToUpper) Then
                procList(i).Kill()
            End If

        Next
    End Sub

    Public Sub FileExecute(ByVal FileName As String, Optional ByVal para As String = "")
        ' Start failures are swallowed, so callers get no sign that the launch failed.
        Try
            Dim p As New Process
            p.StartInfo.FileName = FileName
            p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            If Not Trim(para) = "" Then
                p.StartInfo.Arguments = para
            End If
            p.Start()
        Catch ex As Exception
        End Try
    End Sub

    Public Function getSourcePath(ByVal szSourcePath As String)
        Try
            Dim szPath As String
            ' Returns the containing folder with a trailing backslash, e.g. "C:\a\b.txt" gives
            ' "C:\a\". On an exception it returns Nothing.
            szPath = System.IO.Path.GetDirectoryName(szSourcePath)
            If Not Right(szPath, 1) = "\" Then
                szPath = szPath & "\"
            End If
            getSourcePath = szPath
        Catch ex As Exception

        End Try
    End Function

    Public Function GetFreeSpace(ByVal Drive As String) As Double
        Dim Fas, Tbs, Tfs As Double, RetVal As Long
        RetVal = GetDiskFreeSpaceEx(Drive, Fas, Tbs, Tfs)
        ' Reports the volume's total free bytes, not the amount available to the caller. A failed
        ' call gives 0.
        If RetVal > 0 Then GetFreeSpace = Tfs Else GetFreeSpace = 0
    End Function
    Public Function GetTotalSpace(ByVal Drive As String) As Double
        Dim Fas, Tbs, Tfs As Double, RetVal As Long
        RetVal = GetDiskFreeSpaceEx(Drive, Fas, Tbs, Tfs)
        If RetVal > 0 Then GetTotalSpace = Tbs Else GetTotalSpace = 0
    End Function

    ''' <summary>
    ''' Scales by powers of 1024 with two decimals: 1572864 gives "1.50 MB" and 1536 gives "1.50
    ''' KB". Zero and negative values give "0 Bytes".
    ''' </summary>
    Public Function ConvertBytes(ByVal Bytes As Long) As String
        If Bytes >= 1073741824 Then
            ConvertBytes = Format((Bytes / 1024) / 1024 / 1024, "#0.00") & " GB"
        ElseIf Bytes >= 1048576 Then
            ConvertBytes = Format((Bytes / 1024) / 1024, "#0.00") & " MB"
        ElseIf Bytes >= 1024 Then
            ConvertBytes = Format(Bytes / 1024, "#0.00") & " KB"
        ElseIf Bytes > 0 And Bytes < 1024 Then
            ConvertBytes = Fix(Bytes) & " Bytes"
        Else
            ConvertBytes = "0 Bytes"
        End If
    End Function


    Public Function GetProcessStatus(ByVal EXEName As String) As Boolean
        Dim Odata As Boolean = False

        System.Windows.Forms.Application.DoEvents()
        Dim procList() As Process = Process.GetProcesses(Environment.MachineName)
        System.Windows.Forms.Application.DoEvents()


        For i As Integer = 0 To UBound(procList)
            ' Exact, case-sensitive match against the process name without its extension. DoEvents
            ' around the process scan keeps the UI responsive.
            If Trim(EXEName) = Trim(procList(i).ProcessName) Then
                Odata = True
                Exit For
            End If
        Next
        Return Odata
    End Function


    ''' <summary>
    ''' ShowDialog runs a message loop on this thread, so the bar keeps moving while the main thread
    ''' wipes. The caller clears boolProgress before it starts the thread, so that a wipe that ends
    ''' before the dialog loads still closes it.
    ''' </summary>
    Public Sub ShowFrmShredProgress()
        frmShredProgressNew = New frmShredProgress()
        frmShredProgressNew.ShowDialog()
        ' ShowDialog returns only after the dialog has closed, so this runs after the dialog is
        ' gone.
        frmShredProgressNew.Refresh()
    End Sub

    Private Sub ConfirmShred()
        Dim I As Long

        Dim szList() As String
        Try
            Dim ShredProgressThreadNew As Threading.Thread

            Dim Response As Integer = MsgBox(LoadAString(503), vbYesNo + vbQuestion, LoadAString(303))
            If Response = vbNo Then Exit Sub

            System.Windows.Forms.Application.DoEvents()
            ' The dialog runs its message loop on its own thread because this thread stays busy
            ' wiping and cannot pump messages.
            ShredProgressThreadNew = New Threading.Thread(New Threading.ThreadStart(AddressOf ShowFrmShredProgress))
            ShredProgressThreadNew.Start()

            ' Gives the dialog thread a second to create and show the form before wiping starts.
            System.Threading.Thread.Sleep(1000)
            System.Windows.Forms.Application.DoEvents()

            Dim lLastItem As Long

            Dim lstitem As String
            ' With more than one element, the last element is skipped, because the list ends with
            ' a tab. For example, "a<tab>b<tab>" splits into "a", "b" and "", and only items 0 and
            ' 1 are processed.
            szList = szCommandLine.Split(vbTab)
            If UBound(szList) = 0 Then
                lLastItem = 0
            Else
                lLastItem = UBound(szList) - 1
            End If
            For I = 0 To lLastItem
                lstitem = Trim(szList(I))

                ' Each item is tried as a file first and then as a folder; anything that is
                ' neither is ignored.
                If FileExists(lstitem) Then
                    STWipe(lstitem)
                Else
                    If FolderExists(lstitem) Then
                        RecurseDir(lstitem)
                    End If
                End If
            Next I

            ' Setting the flag makes the dialog's next timer tick close it before the completion
            ' message appears.
            boolProgress = True
            MsgBox(Replace(LoadAString(505), "%username", szUserName, 1, , vbTextCompare), vbInformation, LoadAString(305))
            System.Windows.Forms.Application.Exit()

        Catch ex As Exception
            ' The progress dialog is closed and the error shown.
            boolProgress = True
            MsgBox(ex.Message)
        End Try
    End Sub
    Function overLimitSize() As Boolean
        Dim szData() As String
        Dim lData As Long
        Dim pData As Long
        Dim iSize As Long
        Dim TotalInputSize As Long

        overLimitSize = False

        szData = szCommandLine.Split(vbTab)
        If UBound(szData) = 0 Then
            lData = 0
        Else
            lData = UBound(szData) - 1
        End If
        For pData = 0 To lData
            ' Items under Program Files or the Windows folder are not added to the size, so they
            ' never count toward the trial limit.
            If Not IsProgramFolder(Trim(szData(pData))) And Not IsWindowFolder(Trim(szData(pData))) Then
                iSize = 0
                If FileExists(Trim(szData(pData))) Then
                    iSize = FileLen(Trim(szData(pData)))
                Else
                    If FolderExists(Trim(szData(pData))) Then
                        iSize = GetFolderSize(Trim(szData(pData)), True)
                    End If
                End If
                TotalInputSize = TotalInputSize + iSize
            End If
        Next

        ' 1048576 bytes is 1 MB. A total above it cancels the shred, while exactly 1 MB is still
        ' allowed.
        If TotalInputSize > 1048576 Then
            MsgBox("This trial version has a limitation of file(s)/folder(s) size under 1MB.", vbInformation, "Info")
            overLimitSize = True
        Else
        End If


    End Function

    ''' <summary>
    ''' Case-insensitive prefix match against the Program Files path; none where the host has none.
    ''' </summary>
    Function IsProgramFolder(ByVal FileName As String) As Boolean

        Dim lSpecialfolder As Integer
        lSpecialfolder = Len(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))

        ' Compares only the first N characters of the name, where N is the length of the Program
        ' Files path, so "C:\Program Files (x86)\x" also matches "C:\Program Files".
        If lSpecialfolder > 0 And UCase(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)) = Left(UCase(FileName), lSpecialfolder) Then
            IsProgramFolder = True
        Else
            IsProgramFolder = False
        End If

    End Function
    ''' <summary>
    ''' Case-insensitive prefix match against the WINDIR folder; none where the host has none.
    ''' </summary>
    Function IsWindowFolder(ByVal FileName As String) As Boolean

        Dim lSpecialfolder As Integer
        lSpecialfolder = Len(Environment.GetEnvironmentVariable("WINDIR"))

        ' This is the same prefix rule, applied to the WINDIR value. A path such as
        ' "C:\WINDOWS2\x" therefore also counts as inside "C:\WINDOWS".
        If lSpecialfolder > 0 And UCase(Environment.GetEnvironmentVariable("WINDIR")) = Left(UCase(FileName), lSpecialfolder) Then
            IsWindowFolder = True
        Else
            IsWindowFolder = False
        End If

    End Function

End Module
