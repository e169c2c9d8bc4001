Module TestFiles
    ' A new file in the temporary folder of the given size, all zero bytes, sparse where the file
    ' system allows.
    Public Function NewFile(ByVal size As Long) As String
        Dim name As String = Path.Combine(Path.GetTempPath(), "shred" & Guid.NewGuid().ToString("N") & ".txt")
        Using stream As New FileStream(name, FileMode.CreateNew)
            stream.SetLength(size)
        End Using
        Return name
    End Function
End Module
