' Registers two programs expected in the parent of this program's own folder: it stores the
' shredder's path under a machine-wide key and adds the license checker to the current user's
' startup Run key. Each value is written only if its file exists, and any exception is shown in a
' message box, skipping the remaining steps.
Option Explicit On 
Option Strict On

Imports Microsoft.Win32
Imports System.IO
Imports System.Windows.Forms

Module Module1
    <STAThread()> _
    Public Sub main()
        Try
            Dim RegKey As RegistryKey
            Dim fi As FileInfo
            Dim di As New DirectoryInfo(Application.StartupPath)
            ' For example, a startup path of C:\App\bin gives C:\App.
            Dim sAppDir As String = di.Parent.FullName
            Dim sCheckLic As String
            Dim sShredder As String

            ' Adds the trailing backslash so the file names below join into valid paths.
            If Right(sAppDir, 1) <> "\" Then
                sAppDir &= "\"
            End If

            'criamos um novo registry para a shredder
            sShredder = sAppDir & "cmyshredder.exe"
            fi = New FileInfo(sShredder)
            If fi.Exists Then
                ' Writing under LocalMachine usually needs administrator rights; a denial is
                ' reported by the Catch.
                RegKey = Registry.LocalMachine.CreateSubKey("Software\MelsaNorRC")
                RegKey.SetValue("ShredFile", sShredder)
                RegKey.Close()
            End If

            'vamos adicionar o STChkMyShredderLic ao registry de arranque automatico
            sCheckLic = sAppDir & "STChkMyShredderLic.exe"
            fi = New FileInfo(sCheckLic)
            If fi.Exists Then
                Dim regRun As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
                regRun.SetValue("STChkMyShredderLic", sCheckLic)
                regRun.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Module
