' Stand-in for the WinHTTP Services COM object (WinHttp.WinHttpRequest / WinHttpRequestClass):
' the same calls handed on to System.Net.HttpWebRequest, a real HTTP request.

Namespace Global.WinHttp
    Public Class WinHttpRequest
        Private req As System.Net.HttpWebRequest
        Private m_ResponseText As String

        Public Sub Open(ByVal Method As String, ByVal Url As String, Optional ByVal Async As Object = False)
            req = CType(System.Net.WebRequest.Create(Url), System.Net.HttpWebRequest)
            req.Method = Method
        End Sub
        Public Sub SetRequestHeader(ByVal Header As String, ByVal Value As String)
            ' HttpWebRequest takes Content-Type only through its own property.
            If String.Equals(Header, "Content-Type", StringComparison.OrdinalIgnoreCase) Then req.ContentType = Value Else req.Headers(Header) = Value
        End Sub
        Public Sub Send(Optional ByVal Body As Object = Nothing)
            If Body IsNot Nothing Then
                Dim b() As Byte = System.Text.Encoding.UTF8.GetBytes(CStr(Body))
                req.ContentLength = b.Length
                Using s As System.IO.Stream = req.GetRequestStream()
                    s.Write(b, 0, b.Length)
                End Using
            End If
            Dim resp As System.Net.WebResponse
            Try
                resp = req.GetResponse()
            Catch ex As System.Net.WebException When ex.Response IsNot Nothing
                ' WinHTTP hands back an error status as an ordinary response.
                resp = ex.Response
            End Try
            Using r As New System.IO.StreamReader(resp.GetResponseStream())
                m_ResponseText = r.ReadToEnd()
            End Using
            resp.Close()
        End Sub
        Public ReadOnly Property ResponseText As String
            Get
                Return m_ResponseText
            End Get
        End Property
    End Class

    Public Class WinHttpRequestClass
        Inherits WinHttpRequest
    End Class
End Namespace
