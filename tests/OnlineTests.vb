' These reach the activation server stand-in through http_proxy, as the README's test command sets it.
Public Class OnlineTests

    <Fact>
    Public Sub ActivationServerStandInRefusesTheKey()
        Dim client As New clsOnlineActivationClient
        Assert.True(client.CheckActivation("AB12-CD34", "Ledger Plus", "PRO", "PRO-LP1-2", "", "", "", True))
        Dim result As New clsQueryResult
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
            Assert.True(done.WaitOne(30000))

            Assert.Equal(clsActivation.ActivationResultStatus.NonActivated, result)
            Assert.Equal("The product key no longer exists in BRADANOR Product Registration Server.", message)
            Assert.True(activation.PSettingsINI.DecryptPSINI())
            Assert.Equal({"", "", ""}, {activation.PSettingsINI.ProductKey, activation.PSettingsINI.UserEmail, activation.PSettingsINI.SerialNumbers})
            activation.PSettingsINI.EncryptPSINI(False)
        End Using
    End Sub
End Class
