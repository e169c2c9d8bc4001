Imports System.Collections.Generic
Imports System.IO

Module ModIniFile
    Public szIniFile As String

    ''' <summary>
    ''' Settings are kept in Setting.ini in the program folder.
    ''' </summary>
    Public Sub CheckINI()
        szIniFile = Application.StartupPath & "\Setting.ini"
    End Sub

    ''' <summary>
    ''' The language id, such as "0409"; "" when Setting.ini is missing or has none.
    ''' </summary>
    Public Function GetLanguage() As String
        GetLanguage = ReadINI("Setting", "Language", "", szIniFile)
    End Function

    Public Function GetCharset() As String
        GetCharset = ReadINI("Setting", "Charset", "", szIniFile)
    End Function

    ''' <summary>
    ''' Reads Key from [Section] of an ini file; names match case-insensitively. A missing file,
    ''' section or key gives DefaultValue.
    ''' </summary>
    Public Function ReadINI(ByVal Section As String, ByVal KeyName As String, ByVal DefaultValue As String, ByVal FileName As String) As String
        Dim szSection As String = ""
        Dim szLine As String
        Dim iPos As Integer

        ReadINI = DefaultValue
        If Not FileExists(FileName) Then Exit Function
        For Each szLine In File.ReadAllLines(FileName)
            szLine = Trim(szLine)
            iPos = InStr(szLine, "=")
            If Left(szLine, 1) = "[" And Right(szLine, 1) = "]" Then
                szSection = Mid(szLine, 2, Len(szLine) - 2)
            ElseIf iPos > 0 And StrComp(szSection, Section, CompareMethod.Text) = 0 Then
                If StrComp(Trim(Left(szLine, iPos - 1)), KeyName, CompareMethod.Text) = 0 Then
                    Return Trim(Mid(szLine, iPos + 1))
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Sets Key in [Section] of an ini file, adding the key, the section or the file as needed.
    ''' </summary>
    Public Sub WriteINI(ByVal Section As String, ByVal KeyName As String, ByVal Value As String, ByVal FileName As String)
        Dim lines As New List(Of String)
        Dim szSection As String = ""
        Dim iSection As Integer = -1
        Dim i As Integer

        If FileExists(FileName) Then lines.AddRange(File.ReadAllLines(FileName))
        For i = 0 To lines.Count - 1
            Dim szLine As String = Trim(lines(i))
            If Left(szLine, 1) = "[" And Right(szLine, 1) = "]" Then
                szSection = Mid(szLine, 2, Len(szLine) - 2)
                If StrComp(szSection, Section, CompareMethod.Text) = 0 Then iSection = i
            ElseIf iSection >= 0 And StrComp(szSection, Section, CompareMethod.Text) = 0 And InStr(szLine, "=") > 0 Then
                If StrComp(Trim(Left(szLine, InStr(szLine, "=") - 1)), KeyName, CompareMethod.Text) = 0 Then
                    lines(i) = KeyName & "=" & Value
                    File.WriteAllLines(FileName, lines)
                    Exit Sub
                End If
            End If
        Next
        If iSection < 0 Then
            lines.Add("[" & Section & "]")
            iSection = lines.Count - 1
        End If
        lines.Insert(iSection + 1, KeyName & "=" & Value)
        File.WriteAllLines(FileName, lines)
    End Sub

End Module
