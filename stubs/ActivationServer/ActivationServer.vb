' Stand-in for the vendor's activation server (CheckActivation.asp, Activate.asp and
' GetServerTime.asp), which cannot be had here. It listens on 127.0.0.1 at the port given on the
' command line and is reached as an HTTP proxy (http_proxy=http://127.0.0.1:PORT). It holds no
' licence, so it always refuses: every product key is unknown and no licence can be taken.
' GetServerTime.asp answers this machine's date.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module ActivationServer

    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("Activation server stand-in listening on 127.0.0.1:" & args(0))
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream())
                Catch ex As IOException
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(ByVal stream As NetworkStream)
        Dim reader As New StreamReader(stream, Text.Encoding.ASCII)
        ' Request line: GET http://host/man/ProductActivation/Page.asp?query HTTP/1.1
        Dim parts() As String = (reader.ReadLine() & "").Split(" "c)
        Do While reader.ReadLine() <> ""
        Loop
        Dim target As String = If(parts.Length > 1, parts(1).Split("?"c)(0), "")
        Dim page As String = target.Substring(target.LastIndexOf("/") + 1)
        Console.WriteLine("GET " & page)

        Dim status As String = "200 OK"
        Dim body As String
        Select Case page.ToLowerInvariant()
            Case "checkactivation.asp"
                body = "<QueryResult><returnValue>ProdKeyNotExist</returnValue></QueryResult>"
            Case "activate.asp"
                body = "<QueryResult><returnValue>AllLicenseTakenOrExpired</returnValue></QueryResult>"
            Case "getservertime.asp"
                Dim today As Date = Date.Today
                body = "<QueryResult><Today><Day>" & today.Day & "</Day><Month>" & today.Month &
                       "</Month><Year>" & today.Year & "</Year></Today></QueryResult>"
            Case Else
                status = "404 Not Found"
                body = "Not found"
        End Select

        Dim content() As Byte = Text.Encoding.ASCII.GetBytes(body)
        Dim header As String = "HTTP/1.1 " & status & vbCrLf & "Content-Type: text/xml" & vbCrLf &
                               "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
        Dim headerBytes() As Byte = Text.Encoding.ASCII.GetBytes(header)
        stream.Write(headerBytes, 0, headerBytes.Length)
        stream.Write(content, 0, content.Length)
    End Sub

End Module
