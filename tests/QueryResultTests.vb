''' <summary>
''' Checks how clsQueryResult applies server replies. Store feeds a reply into StoreServerInfo
''' against decrypted settings, and the tests then read the stored values back. A subscription reply
''' is applied first and then a copy marked not subscription-based, to show which fields are
''' cleared. A second test merges XmlDoc2 into xmlDoc and reads the merged nodes.
''' </summary>
Public Class QueryResultTests

    ''' <summary>
    ''' The reply dates are given as day, month and year: activation on 2 March 2026, expiry on 1
    ''' March 2027, and the server's today as 4 March 2026.
    ''' </summary>
    Private Const SubscriptionReply As String =
        "<QueryResult><returnValue>Activated</returnValue>" &
        "<ActivationDate><Day>2</Day><Month>3</Month><Year>2026</Year></ActivationDate>" &
        "<SubExpiryDate><Day>1</Day><Month>3</Month><Year>2027</Year></SubExpiryDate>" &
        "<SubsInfo><SubsBased>Yes</SubsBased><SubsPeriod>12</SubsPeriod><WarningPeriod>30</WarningPeriod>" &
        "<AllowToRun>Yes</AllowToRun><NoOfRuns>5</NoOfRuns><RunsTimeZone>10</RunsTimeZone><TermAfterExp>Yes</TermAfterExp>" &
        "<WarningMsg>Soon</WarningMsg><FinalWarningMsg>Today</FinalWarningMsg><SubsExpMsg>Over</SubsExpMsg></SubsInfo>" &
        "<Today><Day>4</Day><Month>3</Month><Year>2026</Year></Today></QueryResult>"

    ''' <summary>
    ''' Only the serial and e-mail are set before the call, so the other user fields are expected to
    ''' stay empty.
    ''' </summary>
    Private Shared Function Store(ByVal settings As clsPSettingsINI, ByVal reply As String) As Boolean
        Dim result As New clsQueryResult
        result.PSettingsINI = settings
        result.SerialNumbers = "PRO-LP1-2"
        result.UserEmail = "ann@example.org"
        result.xmlDoc.LoadXml(reply)
        Return result.StoreServerInfo(False)
    End Function

    <Fact>
    Public Sub SubscriptionReplyIsStoredAndNonSubscriptionReplyClearsIt()
        Using app As New TestApp()
            Dim settings As clsPSettingsINI = app.Start().PSettingsINI
            Assert.True(settings.DecryptPSINI())

            Assert.True(Store(settings, SubscriptionReply))
            Assert.Equal(New Date(2027, 3, 1), settings.SubsExpDate)
            Assert.Equal({"Yes", "30", "5", "Soon"}, {settings.SubsBased, settings.WarningPeriod, settings.NoofRuns, settings.WarningMsg})
            Assert.Equal({"PRO-LP1-2", "ann@example.org", ""}, {settings.SerialNumbers, settings.UserEmail, settings.UserFName})
            ' The last run date is expected to come from the reply's Today, not from the machine
            ' clock.
            Assert.Equal(New Date(2026, 3, 4), settings.LastRunDate)

            ' A reply with SubsBased No is expected to clear the expiry date and the subscription
            ' fields stored just before.
            Assert.True(Store(settings, SubscriptionReply.Replace("<SubsBased>Yes", "<SubsBased>No")))
            Assert.Equal("No", settings.SubsBased)
            Assert.Equal(Nothing, settings.SubsExpDate)
            Assert.Equal({"", "", ""}, {settings.WarningPeriod, settings.NoofRuns, settings.WarningMsg})
            settings.EncryptPSINI(False)
        End Using
    End Sub

    <Fact>
    Public Sub SecondReplyDatesAreMergedIntoTheFirst()
        Dim result As New clsQueryResult
        ' The first document has only a Day under ActivationDate, an empty SubExpiryDate and a
        ' SubsPeriod of 6. After the merge, the second document's values are expected to fill the
        ' gaps and also to replace values already present (Day 1 becomes 2, period 6 becomes 12).
        result.xmlDoc.LoadXml("<Q><ActivationDate><Day>1</Day></ActivationDate><SubExpiryDate/><SubsInfo><SubsPeriod>6</SubsPeriod></SubsInfo></Q>")
        result.XmlDoc2.LoadXml(SubscriptionReply)
        result.UpdateXmlDocWithXmlDoc2()

        Dim root As Xml.XmlElement = result.xmlDoc.DocumentElement
        Assert.Equal("2/3/2026", String.Join("/", root.SelectSingleNode("ActivationDate/Day").InnerText, root.SelectSingleNode("ActivationDate/Month").InnerText, root.SelectSingleNode("ActivationDate/Year").InnerText))
        Assert.Equal("1/3/2027", String.Join("/", root.SelectSingleNode("SubExpiryDate/Day").InnerText, root.SelectSingleNode("SubExpiryDate/Month").InnerText, root.SelectSingleNode("SubExpiryDate/Year").InnerText))
        Assert.Equal("12", root.SelectSingleNode("SubsInfo/SubsPeriod").InnerText)
    End Sub
End Class
