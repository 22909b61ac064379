' Stand-in for the web static-map service (maps/api/staticmap) that Map asks for its map images,
' which cannot be reached here. It answers on 127.0.0.1 as an HTTP proxy: the program's
' PictureBox.LoadAsync sends its request through the proxy named in http_proxy. A static-map
' request gets a PNG of exactly the requested size in a plain colour for its maptype; no map is
' rendered. Anything else gets 404.
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Module MapServer

    Sub Main(ByVal args() As String)
        Dim port As Integer = 8123
        If args.Length > 0 Then port = CInt(args(0))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Static map stand-in listening on 127.0.0.1:" & port)
        Serve(listener)
    End Sub

    ''' <summary>
    ''' Answers the listener's connections, one thread each, until the listener is stopped.
    ''' </summary>
    Public Sub Serve(ByVal listener As TcpListener)
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As SocketException
                Exit Sub
            Catch ex As ObjectDisposedException
                Exit Sub
            End Try
            Dim t As New Thread(Sub() Answer(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Answer(ByVal client As TcpClient)
        Using client
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                Do
                    Dim header As String = reader.ReadLine()
                    If header Is Nothing OrElse header = "" Then Exit Do
                Loop
                Dim body() As Byte = Nothing
                If requestLine IsNot Nothing Then body = StaticMap(requestLine)
                Dim status As String = If(body Is Nothing, "404 Not Found", "200 OK")
                If body Is Nothing Then body = Encoding.ASCII.GetBytes("Not found")
                Dim head As String = "HTTP/1.0 " & status & vbCrLf &
                                     "Content-Type: " & If(status = "200 OK", "image/png", "text/plain") & vbCrLf &
                                     "Content-Length: " & body.Length & vbCrLf &
                                     "Connection: close" & vbCrLf & vbCrLf
                Dim headBytes() As Byte = Encoding.ASCII.GetBytes(head)
                stream.Write(headBytes, 0, headBytes.Length)
                stream.Write(body, 0, body.Length)
            Catch ex As IOException
                ' The program went away during the answer: only this answer ends.
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The PNG for a request line "GET http://host/maps/api/staticmap?...&amp;size=WxH&amp;maptype=... HTTP/1.x",
    ''' Nothing for any other request.
    ''' </summary>
    Public Function StaticMap(ByVal requestLine As String) As Byte()
        Dim parts() As String = requestLine.Split(" "c)
        If parts.Length < 2 OrElse parts(0) <> "GET" Then Return Nothing
        Dim uri As Uri = Nothing
        If Not Uri.TryCreate(parts(1), UriKind.Absolute, uri) Then Return Nothing
        If Not uri.AbsolutePath.EndsWith("/maps/api/staticmap") Then Return Nothing
        Dim query = Web.HttpUtility.ParseQueryString(uri.Query)
        Dim size() As String = (query("size") & "").Split("x"c)
        Dim width, height As Integer
        If size.Length <> 2 OrElse Not Integer.TryParse(size(0), width) OrElse Not Integer.TryParse(size(1), height) Then Return Nothing
        If width < 1 Or height < 1 Or width > 4096 Or height > 4096 Then Return Nothing
        Using image As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(MapColor(query("maptype") & ""))
            End Using
            Using png As New MemoryStream
                image.Save(png, Imaging.ImageFormat.Png)
                Return png.ToArray
            End Using
        End Using
    End Function

    Private Function MapColor(ByVal maptype As String) As Color
        Select Case maptype
            Case "roadmap" : Return Color.FromArgb(242, 239, 233)
            Case "satellite" : Return Color.FromArgb(46, 64, 46)
            Case "terrain" : Return Color.FromArgb(223, 230, 204)
            Case Else : Return Color.FromArgb(70, 84, 70) ' hybrid
        End Select
    End Function
End Module
