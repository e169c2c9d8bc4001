Imports System.IO
Imports System.Net

Module ModInternet

    ''' <summary>
    ''' Posts the form data to url and gives back the reply's body, with its HTTP status code, such
    ''' as "200", in resultCode. A failure gives "", with the code when the server answered.
    ''' </summary>
    Public Function UrlPost(ByVal url As String, ByVal request As String, ByRef resultCode As String) As String
        Dim data() As Byte = System.Text.Encoding.UTF8.GetBytes(request)
        UrlPost = ""
        Try
            Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            req.Method = "POST"
            req.ContentType = "application/x-www-form-urlencoded"
            req.ContentLength = data.Length
            Using stream As Stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
            End Using
            Using resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                resultCode = CStr(CInt(resp.StatusCode))
                Using reader As New StreamReader(resp.GetResponseStream())
                    UrlPost = reader.ReadToEnd()
                End Using
            End Using
        Catch ex As WebException
            If ex.Response IsNot Nothing Then resultCode = CStr(CInt(CType(ex.Response, HttpWebResponse).StatusCode))
        End Try
    End Function

End Module
