Imports System.IO

Namespace Global.CSWipe1

    Public Class Class1

        ''' <summary>
        ''' Overwrites the file's content with random data 4 times (DoD 5220.22-M), then deletes
        ''' the file. False when any step fails.
        ''' </summary>
        Public Shared Function Wipe(ByVal filename As String) As Boolean
            ' One generator refills the whole 64 KiB buffer before every chunk, so each chunk of
            ' each pass gets fresh random bytes.
            Dim rng As New System.Security.Cryptography.RNGCryptoServiceProvider
            ' The bound 65535 is the last index, so the buffer holds 65536 bytes.
            Dim buffer(65535) As Byte
            Dim remaining As Long
            Dim count As Integer
            Try
                Using fs As New FileStream(filename, FileMode.Open, FileAccess.Write, FileShare.None)
                    For pass As Integer = 1 To 4
                        fs.Position = 0
                        ' The length is read again on each pass, and writing from position 0 never
                        ' goes past it, so the file keeps its size.
                        remaining = fs.Length
                        Do While remaining > 0
                            rng.GetBytes(buffer)
                            ' Min is taken on Longs before CInt, so files beyond Integer range
                            ' work. The last chunk is cut to what is left: 70000 bytes go as
                            ' 65536, then 4464.
                            count = CInt(Math.Min(buffer.Length, remaining))
                            fs.Write(buffer, 0, count)
                            remaining -= count
                        Loop
                        ' Flush(True) pushes each pass through to the disk before the next pass
                        ' starts again at position 0.
                        fs.Flush(True)
                    Next
                End Using
                ' The delete runs only after Using has closed the stream. FileShare.None makes a
                ' file held open elsewhere fail at the open, so it is neither overwritten nor
                ' deleted.
                File.Delete(filename)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
