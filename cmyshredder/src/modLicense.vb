Imports System.Resources

Module modLicense
    Public ResLicfile As ResXResourceReader
    ' Set only when the licence server accepts a key.
    Public myLicense As New clsLicense

    ''' <summary>
    ''' Opens the licence strings file of the current language, as InitLibraryA does the language
    ''' file. ll_Handle_Lic is 1 only while it is open.
    ''' </summary>
    Public Sub InitLicense()
        Try
            ll_Handle_Lic = 0
            Dim licSetfile As String = Application.StartupPath & "\licfile" & szLangid & ".resx"
            If FileExists(licSetfile) Then
                ResLicfile = New ResXResourceReader(licSetfile)
                ll_Handle_Lic = 1
            End If
        Catch ex As Exception
            ll_Handle_Lic = 0
        End Try
    End Sub

    Public Sub KillLicense()
        Try
            ResLicfile.Close()
            ResLicfile = Nothing
        Catch ex As Exception
        End Try
        ll_Handle_Lic = 0
    End Sub

    ''' <summary>
    ''' A string by id from the open licence strings file; "" when none is open or the id is absent.
    ''' </summary>
    Public Function LoadLicString(ByVal pl_ResID As Integer) As String
        Dim dictEntry As DictionaryEntry
        LoadLicString = ""
        If ll_Handle_Lic = 1 Then
            For Each dictEntry In ResLicfile
                If Trim(dictEntry.Key.ToString()) = CStr(pl_ResID) Then Return CStr(dictEntry.Value)
            Next
        End If
    End Function

    Public Function IsFullVersion() As Boolean
        IsFullVersion = myLicense.Activated
    End Function

End Module

Public Class clsLicense
    Private m_Activated As Boolean
    Private m_Key As String = ""

    Public ReadOnly Property Activated() As Boolean
        Get
            Return m_Activated
        End Get
    End Property

    Public ReadOnly Property Key() As String
        Get
            Return m_Key
        End Get
    End Property

    ''' <summary>
    ''' Called only when the licence server has accepted the key.
    ''' </summary>
    Friend Sub Activate(ByVal szKey As String)
        m_Key = szKey
        m_Activated = True
    End Sub
End Class
