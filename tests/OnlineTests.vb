' The first two reach the activation server stand-in through http_proxy, as the README's test command sets it;
' the third puts its own capturing proxy in its place.
Public Class OnlineTests

    <Fact>
    Public Sub ActivationServerStandInRefusesTheKey()
        Dim client As New clsOnlineActivationClient
        Assert.True(client.CheckActivation("AB12-CD34", "Ledger Plus", "PRO", "PRO-LP1-2", "", "", "", True))
        Dim result As New clsQueryResult
        ' The raw reply is loaded into a fresh clsQueryResult's xmlDoc before ProcessQResult reads
        ' its return value.
        result.xmlDoc.LoadXml(client.QueryResultXML)
        Assert.Equal("ProdKeyNotExist", result.ProcessQResult())
    End Sub

    <Fact>
    Public Sub DoubleCheckOfAnUnknownKeyClearsTheLicence()
        Using app As New TestApp(TestApp.SampleSettings & "[Activation Info]" & vbCrLf & "Product Key=AB12-CD34" & vbCrLf &
                                 "User Email=ann@example.org" & vbCrLf & "SerialNumbers=PRO-LP1-2" & vbCrLf)
            Dim activation As clsActivation = app.Start()
            Dim done As New Threading.ManualResetEvent(False)
            Dim result As clsActivation.ActivationResultStatus
            Dim message As String = Nothing
            AddHandler activation.DblCheckActStatusComplete,
                Sub(r, m)
                    result = r
                    message = m
                    done.Set()
                End Sub
            activation.DblCheckActivationStatus()
            ' The 30-second limit makes a missing completion event fail the test instead of
            ' hanging it.
            Assert.True(done.WaitOne(30000))

            Assert.Equal(clsActivation.ActivationResultStatus.NonActivated, result)
            Assert.Equal("The product key no longer exists in BRADANOR Product Registration Server.", message)
            Assert.True(activation.PSettingsINI.DecryptPSINI())
            Assert.Equal({"", "", ""}, {activation.PSettingsINI.ProductKey, activation.PSettingsINI.UserEmail, activation.PSettingsINI.SerialNumbers})
            activation.PSettingsINI.EncryptPSINI(False)
        End Using
    End Sub

    <Fact>
    Public Sub UserDetailsReachTheServerAsTyped()
        ' Port 0 lets the system pick a free port, which is read back from LocalEndpoint when the
        ' proxy is set.
        Dim proxy As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        proxy.Start()
        Dim queries As New List(Of String)
        Dim serving As Threading.Tasks.Task = Threading.Tasks.Task.Run(
            Sub()
                ' Exactly two connections are accepted, one for CheckActivation and one for
                ' ActivateTheLicense; if fewer arrive, serving.Wait returns False after 10
                ' seconds.
                For n As Integer = 1 To 2
                    Using connection As Net.Sockets.TcpClient = proxy.AcceptTcpClient(), stream As Net.Sockets.NetworkStream = connection.GetStream()
                        Dim reader As New StreamReader(stream)
                        ' A proxied request line carries the absolute URI, so the text after "?"
                        ' is the query string exactly as the client sent it.
                        queries.Add(reader.ReadLine().Split(" "c)(1).Split("?"c)(1))
                        Do While reader.ReadLine() <> ""
                        Loop
                        ' The fixed four-byte body matches the Content-Length of 4.
                        Dim reply() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 4" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & "<r/>")
                        stream.Write(reply, 0, reply.Length)
                    End Using
                Next
            End Sub)
        Dim saved As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        ' The client's requests go to this listener only while the default proxy is replaced;
        ' Finally restores it even when an assertion fails.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & CType(proxy.LocalEndpoint, Net.IPEndPoint).Port)
        Try
            Dim client As New clsOnlineActivationClient With {.ProgressBar1 = New ProgressBar}
            Assert.True(client.CheckActivation("AB12-CD34", "Ledger Plus", "PRO", "PRO-LP1-2", "ann+licences@example.org", "Ann", "Lee & Co", False))
            Assert.True(client.ActivateTheLicense("Copies", "7", 3, "PRO-LP1-2", "ann+licences@example.org", "Ann", "Lee & Co"))
            Assert.True(serving.Wait(10000))
        Finally
            Net.WebRequest.DefaultWebProxy = saved
            proxy.Stop()
        End Try

        ' Decoded as the server reads a query string.
        For Each query As String In queries
            Dim fields As New Dictionary(Of String, String)
            For Each pair As String In query.Split("&"c)
                fields(pair.Split("="c)(0)) = Net.WebUtility.UrlDecode(pair.Substring(pair.IndexOf("=") + 1))
            Next
            Assert.Equal({"ann+licences@example.org", "Ann", "Lee & Co"}, {fields("UserEmail"), fields("UserFName"), fields("UserSName")})
        Next
    End Sub
End Class
