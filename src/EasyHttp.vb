' Sends one HTTP GET or POST and returns the whole response body as a string typed as Object. The
' verb comes from the enum member's name. An error response that carries a body is rethrown as an
' Exception whose message is that body.
Imports System.IO
Imports System.Net

Public Class EasyHttp

    Public Enum HTTPMethod As Short
        HTTP_GET = 0
        HTTP_POST = 1
    End Enum

    Public Shared Function Send(ByVal URL As String, Optional ByVal PostData As String = "", Optional ByVal Method As HTTPMethod = HTTPMethod.HTTP_GET, Optional ByVal ContentType As String = "") As Object
        Dim Reader As StreamReader = Nothing
        Dim Writer As StreamWriter = Nothing
        Dim Request As HttpWebRequest = DirectCast(WebRequest.Create(URL), HttpWebRequest)
        ' Drops the five-character "HTTP_" prefix, so HTTP_GET gives "GET" and HTTP_POST gives
        ' "POST". New members must keep that prefix.
        Request.Method = Method.ToString().Substring(5)
        ' The form-encoded type is assumed only for a POST with data and no explicit type.
        If Method = HTTPMethod.HTTP_POST AndAlso PostData <> "" AndAlso ContentType = "" Then
            ContentType = "application/x-www-form-urlencoded"
        End If
        If ContentType <> "" Then
            Request.ContentType = ContentType
            ' The writer below sends UTF-8, so the length is counted in UTF-8 bytes.
            Request.ContentLength = System.Text.Encoding.UTF8.GetByteCount(PostData)
        End If
        Dim Response As HttpWebResponse
        Dim Result As String
        ' Only POST writes a body. The writer is closed in Finally so the request stream is closed
        ' before GetResponse is called.
        If Method = HTTPMethod.HTTP_POST Then
            Try
                Writer = New StreamWriter(Request.GetRequestStream())
                Writer.Write(PostData)
            Catch ex As Exception
                Throw ex
            Finally
                If Writer IsNot Nothing Then Writer.Close()
            End Try
        End If
        Try
            Response = DirectCast(Request.GetResponse(), HttpWebResponse)
            Reader = New StreamReader(Response.GetResponseStream())
            Result = Reader.ReadToEnd()
        Catch webEx As WebException
            ' With no response (no connection, DNS failure, timeout) the WebException itself goes on.
            If webEx.Response Is Nothing Then Throw
            ' The server's error body becomes the new exception's message, so callers see the
            ' server's text instead of the WebException.
            Reader = New StreamReader(webEx.Response.GetResponseStream())
            Result = Reader.ReadToEnd()
            Throw New Exception(Result)
        Finally
            If Reader IsNot Nothing Then Reader.Close()
        End Try
        Return Result
    End Function
End Class
