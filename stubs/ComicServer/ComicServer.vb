' Stand-in for the comic site that Get Image downloads from, which can't be reached here.
' It listens on 127.0.0.1 only and is reached as an HTTP proxy (http_proxy), so it takes the path
' from the request line whatever host is named. GET /images/comics/comic_<name> answers with a
' JPEG it draws itself for the numbers 1 to the count, named as the program names them (05.jpg,
' 42.jpg, 123.jpg); anything else gets 404, as the site does past its last comic.
' Usage: mono ComicServer.exe <count> <port>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Module ComicServer

   Public Sub Main(args As String())
      Start(CInt(args(0)), CInt(args(1)))
      Console.WriteLine("Serving comics 1 to " & args(0) & " on 127.0.0.1:" & args(1))
      Thread.Sleep(Timeout.Infinite)
   End Sub

   ''' <summary>
   ''' Starts serving comics 1 to count on 127.0.0.1 at port (0 picks a free one) in the
   ''' background and returns the listener.
   ''' </summary>
   Public Function Start(count As Integer, port As Integer) As TcpListener
      Dim listener As New TcpListener(IPAddress.Loopback, port)
      listener.Start()
      Dim acceptLoop As New Thread(
         Sub()
            Do
               Dim client As TcpClient = listener.AcceptTcpClient()
               ThreadPool.QueueUserWorkItem(Sub() Answer(client, count))
            Loop
         End Sub)
      acceptLoop.IsBackground = True
      acceptLoop.Start()
      Return listener
   End Function

   Private Sub Answer(client As TcpClient, count As Integer)
      Using client
         Dim stream As NetworkStream = client.GetStream()
         Dim reader As New StreamReader(stream, Encoding.ASCII)
         Dim requestLine As String = reader.ReadLine()
         Do
            Dim header As String = reader.ReadLine()
            If String.IsNullOrEmpty(header) Then Exit Do
         Loop
         Dim body As Byte() = Nothing
         Dim parts As String() = If(requestLine, "").Split(" "c)
         If parts.Length >= 2 AndAlso parts(0) = "GET" Then
            Dim path As String = parts(1)
            If path.StartsWith("http://") Then
               Dim slash As Integer = path.IndexOf("/"c, "http://".Length)
               path = If(slash < 0, "/", path.Substring(slash))
            End If
            Dim n As Integer = ComicNumber(path)
            If n >= 1 AndAlso n <= count Then body = DrawComic(n)
         End If
         Dim head As String
         If body Is Nothing Then
            body = Encoding.ASCII.GetBytes("Not Found")
            head = "HTTP/1.1 404 Not Found" & vbCrLf & "Content-Type: text/plain" & vbCrLf
         Else
            head = "HTTP/1.1 200 OK" & vbCrLf & "Content-Type: image/jpeg" & vbCrLf
         End If
         head &= "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
         Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
         stream.Write(headBytes, 0, headBytes.Length)
         stream.Write(body, 0, body.Length)
         stream.Flush()
      End Using
   End Sub

   ''' <summary>
   ''' The number in /images/comics/comic_&lt;name&gt;, or 0 where the path names no comic the way
   ''' the program names them (two digits at least).
   ''' </summary>
   Private Function ComicNumber(path As String) As Integer
      Const prefix As String = "/images/comics/comic_"
      If Not path.StartsWith(prefix) OrElse Not path.EndsWith(".jpg") Then Return 0
      Dim digits As String = path.Substring(prefix.Length, path.Length - prefix.Length - ".jpg".Length)
      Dim n As Integer
      If Not Integer.TryParse(digits, Globalization.NumberStyles.None, Nothing, n) Then Return 0
      If digits <> n.ToString("00") Then Return 0
      Return n
   End Function

   Private Function DrawComic(n As Integer) As Byte()
      Using page As New Bitmap(300, 420), g As Graphics = Graphics.FromImage(page),
            font As New Font(FontFamily.GenericSansSerif, 48), output As New MemoryStream()
         g.Clear(Color.White)
         g.DrawString(n.ToString, font, Brushes.Black, 40, 160)
         page.Save(output, Imaging.ImageFormat.Jpeg)
         Return output.ToArray()
      End Using
   End Function

End Module
