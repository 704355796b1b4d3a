Imports System.Xml
Imports SollaRex.clsPSettingsINI

''' <summary>
''' Holds two licence-server replies and the user details, and writes them into the settings
''' object. StoreServerInfo and StoreServerTime read only the first reply.
''' UpdateXmlDocWithXmlDoc2 copies values from the second reply into the first, so merging
''' before storing makes StoreServerInfo save the merged values. PSettingsINI must be set before
''' either store method, or the first settings write throws and the method returns False.
''' </summary>
Public Class clsQueryResult
    ''' <summary>
    ''' The first reply is created empty with the object, so xmlDoc never returns Nothing. Its
    ''' DocumentElement stays Nothing until content is loaded, and every reading method fails
    ''' until then.
    ''' </summary>
    Private m_xmlDoc As XmlDocument = New XmlDocument
    ''' <summary>
    ''' The second reply is only ever read: by Process2ndQResult, and as the source in
    ''' UpdateXmlDocWithXmlDoc2.
    ''' </summary>
    Private m_XmlDoc2 As XmlDocument = New XmlDocument
    ''' <summary>
    ''' Both store methods write to this object. It has no default, so the PSettingsINI setter
    ''' must run first.
    ''' </summary>
    Private m_PSettingsINI As clsPSettingsINI
    ''' <summary>
    ''' These user and machine values never come from the XML. StoreServerInfo copies them into
    ''' the settings as they stand, and they stay Nothing until their setters are called.
    ''' </summary>
    Private m_SerialNumbers As String
    Private m_ComputerName As String
    Private m_UserEmail As String
    Private m_UserFName As String
    Private m_UserSName As String

#Region "Properties"

    ''' <summary>
    ''' The property is write-only, so the value leaves this class only through StoreServerInfo.
    ''' </summary>
    Public WriteOnly Property SerialNumbers() As String
        Set(ByVal Value As String)
            m_SerialNumbers = Value
        End Set
    End Property

    Public WriteOnly Property ComputerName() As String
        Set(ByVal Value As String)
            m_ComputerName = Value
        End Set
    End Property

    Public WriteOnly Property UserEmail() As String
        Set(ByVal Value As String)
            m_UserEmail = Value
        End Set
    End Property

    Public WriteOnly Property UserFName() As String
        Set(ByVal Value As String)
            m_UserFName = Value
        End Set
    End Property

    Public WriteOnly Property UserSName() As String
        Set(ByVal Value As String)
            m_UserSName = Value
        End Set
    End Property

    ''' <summary>
    ''' The same instance is returned on every call, so loading XML into the returned document
    ''' fills the reply that the other methods read.
    ''' </summary>
    Public ReadOnly Property xmlDoc() As XmlDocument
        Get
            Return m_xmlDoc
        End Get
    End Property

    ''' <summary>
    ''' Callers load the second reply through this property in the same way as the first.
    ''' </summary>
    Public ReadOnly Property XmlDoc2() As XmlDocument
        Get
            Return m_XmlDoc2
        End Get
    End Property

    Public WriteOnly Property PSettingsINI() As clsPSettingsINI
        Set(ByVal Value As clsPSettingsINI)
            m_PSettingsINI = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Reads the returnValue element directly under the root and returns its raw text, for
    ''' example "Accepted" for
    ''' &lt;root&gt;&lt;returnValue&gt;Accepted&lt;/returnValue&gt;&lt;/root&gt;. There is no
    ''' error handling, so an empty document or a missing returnValue throws to the caller.
    ''' </summary>
    Public Function ProcessQResult() As String
        'Process the result of a first query (Q1).
        'If our query was able to verify that the query came from a
        'legitimate source then the value in InnerText for returnValue will be "Accepted".

        Dim eRoot As XmlElement = m_xmlDoc.DocumentElement
        Dim ChildNode As XmlNode = eRoot.SelectSingleNode("returnValue")
        ' InnerText joins all descendant text, so any markup nested inside returnValue is
        ' flattened into one string.
        Return ChildNode.InnerText
    End Function

    ''' <summary>
    ''' Works like ProcessQResult, but on the second reply.
    ''' </summary>
    Public Function Process2ndQResult() As String
        'Process the result of a second query (Q2).
        'If our query was able to verify that the query came from a
        'legitimate source then the value in InnerText for returnValue will be "Accepted".

        Dim eRoot As XmlElement = m_XmlDoc2.DocumentElement
        Dim ChildNode As XmlNode = eRoot.SelectSingleNode("returnValue")
        Return ChildNode.InnerText
    End Function

    ''' <summary>
    ''' With DoesInitialize set, resets the settings and returns. Otherwise it copies the first
    ''' reply's dates and subscription terms plus the stored user details into the settings.
    ''' Every path is relative to the root element, and any missing node throws; the Catch then
    ''' shows a message and returns False. Fields written before the failing node keep their new
    ''' values, so the settings can be left partly updated.
    ''' </summary>
    Public Function StoreServerInfo(Optional ByVal DoesInitialize As Boolean = False) As Boolean
        'Do we want to go back to the local PSettingsINI parameters?  If so, initialize PSettingsINI to some preset values.
        'There is no need to store non-imaginary data on activation/expiry dates, product key, etc.  If we defaulted
        ' into the Local files that means there were problems with our connection, our SERVER, signature check, timestamp check etc.
        'Thus all these parameters, since we have defaulted to local will not be communicated (There will be no connection to our server to confirm these values)
        'Therefore preset PSettingsINI values to imaginary ones.

        Dim eRoot As XmlElement
        Dim CNode As XmlNode
        Dim strLocValue As String

        Try

            ' The reset branch returns before the XML is touched, so it works even when no
            ' reply was loaded.
            If DoesInitialize = True Then
                m_PSettingsINI.GracePeriodLeft = 0
                m_PSettingsINI.ProductKey = ""
                m_PSettingsINI.ActivationDay = ""
                m_PSettingsINI.ActivationMonth = ""
                m_PSettingsINI.ActivationYear = ""
                m_PSettingsINI.SubsExpDay = ""
                m_PSettingsINI.SubsExpMonth = ""
                m_PSettingsINI.SubsExpYear = ""
                m_PSettingsINI.SerialNumbers = ""
                m_PSettingsINI.ComputerName = ""
                m_PSettingsINI.UserEmail = ""
                m_PSettingsINI.UserFName = ""
                m_PSettingsINI.UserSName = ""
                m_PSettingsINI.SubsBased = ""
                m_PSettingsINI.SubsPeriod = ""
                m_PSettingsINI.WarningPeriod = ""
                m_PSettingsINI.AllowtoRun = ""
                m_PSettingsINI.NoofRuns = ""
                m_PSettingsINI.RunsTimeZone = ""
                m_PSettingsINI.TerminateAfterSubsExpiry = ""
                m_PSettingsINI.WarningMsg = ""
                m_PSettingsINI.FinalWarningMsg = ""
                m_PSettingsINI.SubsExpMsg = ""
                m_PSettingsINI.UpdateCheckDate = Nothing
                m_PSettingsINI.FirstRunDate = Nothing
                m_PSettingsINI.LastRunDate = Nothing
                m_PSettingsINI.RunsUsed = ""
                m_PSettingsINI.M6Month = ""
                m_PSettingsINI.M6Year = ""
                m_PSettingsINI.M6Runs = ""
                m_PSettingsINI.M5Month = ""
                m_PSettingsINI.M5Year = ""
                m_PSettingsINI.M5Runs = ""
                m_PSettingsINI.M4Month = ""
                m_PSettingsINI.M4Year = ""
                m_PSettingsINI.M4Runs = ""
                m_PSettingsINI.M3Month = ""
                m_PSettingsINI.M3Year = ""
                m_PSettingsINI.M3Runs = ""
                m_PSettingsINI.M2Month = ""
                m_PSettingsINI.M2Year = ""
                m_PSettingsINI.M2Runs = ""
                m_PSettingsINI.M1Month = ""
                m_PSettingsINI.M1Year = ""
                m_PSettingsINI.M1Runs = ""
                m_PSettingsINI.DiffInDays = Nothing
                Return True
            End If

            'Search for the root element
            eRoot = m_xmlDoc.DocumentElement

            'Extract activation day info from QUERY1's child node called ActvationDate, then day, month and year.
            CNode = eRoot.SelectSingleNode("ActivationDate/Day")
            ' Each activation part is copied as text, with no check that it forms a valid
            ' date.
            m_PSettingsINI.ActivationDay = CNode.InnerText & ""
            CNode = eRoot.SelectSingleNode("ActivationDate/Month")
            m_PSettingsINI.ActivationMonth = CNode.InnerText & ""
            CNode = eRoot.SelectSingleNode("ActivationDate/Year")
            m_PSettingsINI.ActivationYear = CNode.InnerText & ""

            'Find out if the product is subscription based
            CNode = eRoot.SelectSingleNode("SubsInfo/SubsBased")
            ' The flag is kept in strLocValue to choose the branch below. ToUpper makes the
            ' test case-insensitive, so "Yes" or "yes" take the subscription branch, while
            ' "No", "Y" or an empty value take the clearing branch.
            strLocValue = CNode.InnerText
            m_PSettingsINI.SubsBased = strLocValue & ""

            'Extract Subscriptions Expiration date from QUERY1's child node called SubExpiryDate, then day, month and year.
            'If product is subscription based...
            If strLocValue.ToUpper = "YES" Then
                ' In this branch the three SubExpiryDate children and all ten SubsInfo
                ' children must exist. One missing node aborts into the Catch after the
                ' earlier fields have been stored.
                CNode = eRoot.SelectSingleNode("SubExpiryDate/Day")
                m_PSettingsINI.SubsExpDay = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubExpiryDate/Month")
                m_PSettingsINI.SubsExpMonth = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubExpiryDate/Year")
                m_PSettingsINI.SubsExpYear = CNode.InnerText & ""

                CNode = eRoot.SelectSingleNode("SubsInfo/SubsPeriod")
                m_PSettingsINI.SubsPeriod = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/WarningPeriod")
                m_PSettingsINI.WarningPeriod = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/AllowToRun")
                m_PSettingsINI.AllowtoRun = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/NoOfRuns")
                m_PSettingsINI.NoofRuns = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/RunsTimeZone")
                m_PSettingsINI.RunsTimeZone = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/TermAfterExp")
                m_PSettingsINI.TerminateAfterSubsExpiry = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/WarningMsg")
                m_PSettingsINI.WarningMsg = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/FinalWarningMsg")
                m_PSettingsINI.FinalWarningMsg = CNode.InnerText & ""
                CNode = eRoot.SelectSingleNode("SubsInfo/SubsExpMsg")
                m_PSettingsINI.SubsExpMsg = CNode.InnerText & ""
            Else
                ' Clearing every subscription field stops terms from an earlier subscription
                ' reply from lingering once the reply says the product is not subscription
                ' based.
                m_PSettingsINI.SubsExpDay = ""
                m_PSettingsINI.SubsExpMonth = ""
                m_PSettingsINI.SubsExpYear = ""
                m_PSettingsINI.SubsPeriod = ""
                m_PSettingsINI.WarningPeriod = ""
                m_PSettingsINI.AllowtoRun = ""
                m_PSettingsINI.NoofRuns = ""
                m_PSettingsINI.RunsTimeZone = ""
                m_PSettingsINI.TerminateAfterSubsExpiry = ""
                m_PSettingsINI.WarningMsg = ""
                m_PSettingsINI.FinalWarningMsg = ""
                m_PSettingsINI.SubsExpMsg = ""
            End If

            'Get the values from the non-xml query within BRADANOR_QueryMgr

            m_PSettingsINI.SerialNumbers = m_SerialNumbers & ""
            ' These five values come from the setters, not the reply. Joining with & turns an
            ' unset (Nothing) field into an empty string.
            m_PSettingsINI.ComputerName = m_ComputerName & ""
            m_PSettingsINI.UserEmail = m_UserEmail & ""
            m_PSettingsINI.UserFName = m_UserFName & ""
            m_PSettingsINI.UserSName = m_UserSName & ""

            'Extract latest runs date from QUERY1's child node called Day, month and year.
            CNode = eRoot.SelectSingleNode("Today/Day")
            ' These are the same Today nodes that StoreServerTime reads, so a full store also
            ' refreshes the last run date. Because they are read last, a failure earlier in
            ' the method leaves the last run date unchanged.
            m_PSettingsINI.LastRunDay = CNode.InnerText & ""
            CNode = eRoot.SelectSingleNode("Today/Month")
            m_PSettingsINI.LastRunMonth = CNode.InnerText & ""
            CNode = eRoot.SelectSingleNode("Today/Year")
            m_PSettingsINI.LastRunYear = CNode.InnerText & ""

            ' Reached only when every lookup and settings write above succeeded.
            Return True
        Catch ex As Exception
            ' The error is reported here, so the caller only sees False.
            MessageBox.Show(ex.Message, "Error in StoreServerInfo", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refreshes only the last run date from the first reply's Today nodes and leaves every
    ''' other setting alone. Day is written before Month and Year, so a missing Month node
    ''' leaves the new Day stored next to the old Month and Year.
    ''' </summary>
    Public Function StoreServerTime() As Boolean
        Dim eRoot As XmlElement
        Dim CNode As XmlNode

        Try
            'Search for the root element
            eRoot = m_xmlDoc.DocumentElement


            '******************************************************************************************************
            ' This segment searches through the xml data structure to obtain the date of the latest server run

            'Extract latest runs date from QUERY1's child node called Day, month and year.

            CNode = eRoot.SelectSingleNode("Today/Day")
            m_PSettingsINI.LastRunDay = CNode.InnerText & ""
            CNode = eRoot.SelectSingleNode("Today/Month")
            m_PSettingsINI.LastRunMonth = CNode.InnerText & ""
            CNode = eRoot.SelectSingleNode("Today/Year")
            m_PSettingsINI.LastRunYear = CNode.InnerText & ""


            '******************************************************************************************************

            Return True
        Catch
            ' The bare Catch swallows every exception, including an unset settings object, and
            ' returns False without any message, unlike StoreServerInfo.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the activation date, the subscription expiry date and SubsPeriod from the second
    ''' reply into the first, and leaves the second reply unchanged. Run StoreServerInfo
    ''' afterwards to push the merged values into the settings.
    ''' </summary>
    Public Sub UpdateXmlDocWithXmlDoc2()
        Dim eRoot As XmlElement
        Dim eRoot2 As XmlElement
        Dim CNode As XmlNode
        Dim CNode2 As XmlNode
        Dim ENode As XmlElement


        Try
            'Search for the root element
            eRoot = m_xmlDoc.DocumentElement
            'Now search for the root element
            eRoot2 = m_XmlDoc2.DocumentElement

            'Searh for the new activation details

            CNode = eRoot.SelectSingleNode("ActivationDate/Day")
            ' The source node in the second reply must exist. If it is Nothing, reading its
            ' InnerText throws and stops all later copies, while the copies already made stay
            ' in the first reply.
            CNode2 = eRoot2.SelectSingleNode("ActivationDate/Day")
            ' Only a missing leaf is created. The ActivationDate parent must already exist, or
            ' AppendChild is called on Nothing and throws.
            If CNode Is Nothing Then
                'We did not find a child node
                'we need to create the node "Day" and then set its value
                ENode = m_xmlDoc.CreateElement("Day")
                ' The element comes from m_xmlDoc because a node can only be appended to the
                ' document that created it.
                CNode = eRoot.SelectSingleNode("ActivationDate")
                CNode.AppendChild(ENode)
                ' Selecting again finds the element just appended, since it is now the only
                ' Day child of ActivationDate.
                CNode = eRoot.SelectSingleNode("ActivationDate/Day")
            End If
            ' Setting InnerText replaces any existing content of the target with a single text
            ' node holding the second reply's value.
            CNode.InnerText = CNode2.InnerText

            CNode = eRoot.SelectSingleNode("ActivationDate/Month")
            CNode2 = eRoot2.SelectSingleNode("ActivationDate/Month")
            If CNode Is Nothing Then
                'We did not find a child node
                'we need to create the node "Month" and then set its value
                ENode = m_xmlDoc.CreateElement("Month")
                CNode = eRoot.SelectSingleNode("ActivationDate")
                CNode.AppendChild(ENode)
                CNode = eRoot.SelectSingleNode("ActivationDate/Month")
            End If
            CNode.InnerText = CNode2.InnerText

            CNode = eRoot.SelectSingleNode("ActivationDate/Year")
            CNode2 = eRoot2.SelectSingleNode("ActivationDate/Year")
            If CNode Is Nothing Then
                'We did not find a child node
                'we need to create the node "Year" and then set its value
                ENode = m_xmlDoc.CreateElement("Year")
                CNode = eRoot.SelectSingleNode("ActivationDate")
                CNode.AppendChild(ENode)
                CNode = eRoot.SelectSingleNode("ActivationDate/Year")
            End If
            CNode.InnerText = CNode2.InnerText

            'Searh for the new subscription details

            CNode = eRoot.SelectSingleNode("SubExpiryDate/Day")
            CNode2 = eRoot2.SelectSingleNode("SubExpiryDate/Day")
            ' The same create-if-missing pattern applies, so the first reply must contain a
            ' SubExpiryDate element even when it is not subscription based.
            If CNode Is Nothing Then
                'We did not find a child node
                'we need to create the node "Day" and then set its value
                ENode = m_xmlDoc.CreateElement("Day")
                CNode = eRoot.SelectSingleNode("SubExpiryDate")
                CNode.AppendChild(ENode)
                CNode = eRoot.SelectSingleNode("SubExpiryDate/Day")
            End If
            CNode.InnerText = CNode2.InnerText

            CNode = eRoot.SelectSingleNode("SubExpiryDate/Month")
            CNode2 = eRoot2.SelectSingleNode("SubExpiryDate/Month")
            If CNode Is Nothing Then
                'We did not find a child node
                'we need to create the node "Month" and then set its value
                ENode = m_xmlDoc.CreateElement("Month")
                CNode = eRoot.SelectSingleNode("SubExpiryDate")
                CNode.AppendChild(ENode)
                CNode = eRoot.SelectSingleNode("SubExpiryDate/Month")
            End If
            CNode.InnerText = CNode2.InnerText

            CNode = eRoot.SelectSingleNode("SubExpiryDate/Year")
            CNode2 = eRoot2.SelectSingleNode("SubExpiryDate/Year")
            If CNode Is Nothing Then
                'We did not find a child node
                'we need to create the node "Year" and then set its value
                ENode = m_xmlDoc.CreateElement("Year")
                CNode = eRoot.SelectSingleNode("SubExpiryDate")
                CNode.AppendChild(ENode)
                CNode = eRoot.SelectSingleNode("SubExpiryDate/Year")
            End If
            CNode.InnerText = CNode2.InnerText

            ' SubsPeriod has no create fallback. If the first reply lacks SubsInfo/SubsPeriod,
            ' CNode is Nothing and the assignment throws, but every date copy has already been
            ' made.
            CNode = eRoot.SelectSingleNode("SubsInfo/SubsPeriod")
            CNode2 = eRoot2.SelectSingleNode("SubsInfo/SubsPeriod")
            CNode.InnerText = CNode2.InnerText

        Catch ex As Exception

            ' Errors surface only as a message box. The Sub returns normally, so callers
            ' cannot tell a partial merge from a complete one.
            MessageBox.Show(ex.Message, "Error in UpdateXmlDocWithXmlDoc2", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)

        End Try
    End Sub

End Class
