' Update-server stand-in: not the real update server. It serves the files of a folder over HTTP on
' 127.0.0.1, so that AutoUpdate, started with http_proxy=http://127.0.0.1:PORT, downloads its
' archives here. Usage: UpdateServer.exe FOLDER PORT
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module UpdateServer

    Sub Main(ByVal args() As String)
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        Listener.Start()
        Serve(Listener, args(0))
    End Sub

    ''' <summary>
    ''' Answers each request with the file at its path below Folder, or 404, one request at a time.
    ''' </summary>
    Public Sub Serve(ByVal Listener As TcpListener, ByVal Folder As String)
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient(), Stream As NetworkStream = Client.GetStream()
                Dim Reader As New StreamReader(Stream, Encoding.ASCII)
                ' A proxy client sends an absolute URL, others the path alone; the base Uri takes both.
                Dim Target As String = Reader.ReadLine().Split(" "c)(1)
                Do While Reader.ReadLine() <> ""
                Loop
                Dim FilePath As String = Path.Combine(Folder, Uri.UnescapeDataString(New Uri(New Uri("http://localhost/"), Target).AbsolutePath.TrimStart("/"c)))
                Dim Found As Boolean = File.Exists(FilePath)
                Dim Body() As Byte = If(Found, File.ReadAllBytes(FilePath), New Byte() {})
                Dim Status As String = If(Found, "200 OK", "404 Not Found")
                Dim Head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & vbCrLf & "Content-Length: " & Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                Stream.Write(Head, 0, Head.Length)
                Stream.Write(Body, 0, Body.Length)
            End Using
        Loop
    End Sub

End Module
