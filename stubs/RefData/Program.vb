' Reference-data stand-in, written for the ZenneLin project: a console program on 127.0.0.1 that acts as
' the HTTP proxy the program's downloads go through (Mono's HttpWebRequest takes it from http_proxy).
' A request for http://<any host>/<any folder>/<NAME> is answered with the file NAME from the served
' folder (exact name), or 404 when there is none. Only GET is served.
'   mono RefData.exe --port 8080 [--dir <folder>]      (the folder defaults to "files" beside the exe)
Option Strict On
Option Infer On

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Private folder As String

    Function Main(args As String()) As Integer
        Dim port = 8080
        folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "files")
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = Integer.Parse(args(i + 1))
                Case "--dir" : folder = args(i + 1)
                Case Else
                    Console.Error.WriteLine("unknown option " & args(i))
                    Return 2
            End Select
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port & ", serving " & folder)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    ' One request per connection: read the request line and headers, answer, close.
    Private Sub Serve(client As TcpClient)
        Using client
            Try
                Dim stream = client.GetStream()
                Dim requestLine = ReadLine(stream)
                Do
                    Dim header = ReadLine(stream)
                    If header Is Nothing OrElse header = "" Then Exit Do
                Loop
                If requestLine Is Nothing Then Return
                Dim parts = requestLine.Split(" "c)
                If parts.Length < 3 Then
                    Answer(stream, 400, "Bad Request", Nothing)
                ElseIf parts(0) <> "GET" Then
                    Answer(stream, 501, "Not Implemented", Nothing)
                Else
                    ' A proxy request names the whole URL; a direct one only its path.
                    Dim target = parts(1)
                    Dim urlPath = If(target.StartsWith("/"), target, New Uri(target).AbsolutePath)
                    Dim name = Uri.UnescapeDataString(urlPath.Substring(urlPath.LastIndexOf("/"c) + 1))
                    Dim file = Path.Combine(folder, name)
                    Dim found = name <> "" AndAlso name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 AndAlso name <> ".." _
                        AndAlso Array.IndexOf(Directory.GetFiles(folder), file) >= 0
                    If found Then
                        Answer(stream, 200, "OK", IO.File.ReadAllBytes(file))
                    Else
                        Answer(stream, 404, "Not Found", Nothing)
                    End If
                    Console.WriteLine("GET " & target & " -> " & If(found, "200 " & name, "404"))
                End If
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        End Using
    End Sub

    Private Function ReadLine(stream As Stream) As String
        Dim sb As New StringBuilder()
        Do
            Dim b = stream.ReadByte()
            If b < 0 Then Return If(sb.Length = 0, Nothing, sb.ToString())
            If b = 10 Then Return sb.ToString().TrimEnd(ChrW(13))
            sb.Append(ChrW(b))
        Loop
    End Function

    Private Sub Answer(stream As Stream, code As Integer, reason As String, body As Byte())
        If body Is Nothing Then body = Encoding.ASCII.GetBytes(code & " " & reason & vbCrLf)
        Dim head = "HTTP/1.1 " & code & " " & reason & vbCrLf &
                   "Content-Type: " & If(code = 200, "application/octet-stream", "text/plain") & vbCrLf &
                   "Content-Length: " & body.Length & vbCrLf &
                   "Connection: close" & vbCrLf & vbCrLf
        Dim headBytes = Encoding.ASCII.GetBytes(head)
        stream.Write(headBytes, 0, headBytes.Length)
        stream.Write(body, 0, body.Length)
        stream.Flush()
    End Sub
End Module
