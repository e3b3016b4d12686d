' Stand-in for the vendor's web servers (the update file, the keyed-auth flag and the feedback
' form post), reached through an HTTP proxy setting such as http_proxy=http://127.0.0.1:PORT.
' On 127.0.0.1: a GET answers the file under the folder at the request's path (the host is
' ignored), or 404; a POST answers 200 and appends the path and the body to posts.log there.
Public Class Server
    Private ReadOnly m_listener As TcpListener
    Private ReadOnly m_folder As String

    ''' <summary>Usage: VendorServer PORT FOLDER</summary>
    Public Shared Sub Main(ByVal args As String())
        Dim server As New Server(Integer.Parse(args(0)), args(1))
        Console.WriteLine("Vendor server stand-in on 127.0.0.1:" & server.Port & " serving " & Path.GetFullPath(args(1)))
        server.Run()
    End Sub

    ''' <summary>Listens on 127.0.0.1 at the port; 0 takes a free one.</summary>
    Public Sub New(ByVal port As Integer, ByVal folder As String)
        m_folder = folder
        m_listener = New TcpListener(IPAddress.Loopback, port)
        m_listener.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(m_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Answers requests one at a time until Stop; ends quietly however Mono reports the stopped listener.</summary>
    Public Sub Run()
        Try
            Do
                Using client As TcpClient = m_listener.AcceptTcpClient()
                    Answer(client.GetStream())
                End Using
            Loop
        Catch ex As SocketException
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Public Sub [Stop]()
        m_listener.Stop()
    End Sub

    Private Sub Answer(ByVal stream As NetworkStream)
        Dim requestLine As String = ReadLine(stream)
        Dim length As Integer = 0
        Dim header As String = ReadLine(stream)
        While header <> ""
            If header.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = Integer.Parse(header.Substring(15).Trim())
            header = ReadLine(stream)
        End While
        Dim parts As String() = requestLine.Split(" "c)
        Dim target As String = parts(1)
        Dim requestPath As String = Uri.UnescapeDataString(If(target.StartsWith("/"), target, New Uri(target).AbsolutePath))
        If parts(0) = "POST" Then
            Dim body(length - 1) As Byte
            Dim read As Integer = 0
            While read < length
                read += stream.Read(body, read, length - read)
            End While
            Dim entry As String = requestPath & " " & Encoding.UTF8.GetString(body)
            Console.WriteLine("POST " & entry)
            File.AppendAllText(Path.Combine(m_folder, "posts.log"), entry & Environment.NewLine)
            Reply(stream, "200 OK", Encoding.UTF8.GetBytes("OK"))
        Else
            Dim file As String = Path.Combine(m_folder, requestPath.TrimStart("/"c))
            Console.WriteLine(parts(0) & " " & requestPath)
            If System.IO.File.Exists(file) Then
                Reply(stream, "200 OK", System.IO.File.ReadAllBytes(file))
            Else
                Reply(stream, "404 Not Found", Encoding.UTF8.GetBytes("Not found: " & requestPath))
            End If
        End If
    End Sub

    Private Shared Function ReadLine(ByVal stream As NetworkStream) As String
        Dim line As New StringBuilder()
        Dim b As Integer = stream.ReadByte()
        While b >= 0 AndAlso b <> 10
            If b <> 13 Then line.Append(ChrW(b))
            b = stream.ReadByte()
        End While
        Return line.ToString()
    End Function

    Private Shared Sub Reply(ByVal stream As NetworkStream, ByVal status As String, ByVal body As Byte())
        Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/plain" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub
End Class
