' Talks to a remote activation service over HTTP GET. Each public method builds a query string
' from its arguments, downloads the reply with a new WebClient, and stores it as trimmed ASCII
' text that callers then read through QueryResultXML. A True result only means a reply arrived.
' Any exception, including a network or HTTP failure, returns False and leaves the previous reply
' in place. CheckActivation (when IsDblCheck is False) and ActivateTheLicense also move the
' progress bar to 40 and then 50, so ProgressBar1 must be set before they run, or the Nothing
' field throws and they return False.
Imports System.Windows.Forms
Public Class clsOnlineActivationClient

    ''' <summary>
    ''' There are three endpoints: the activation check, the activation itself, and the server time,
    ''' each used by one public method.
    ''' </summary>
    Private Const ActivationURL As String = "http://www.activation-server.example/man/ProductActivation/CheckActivation.asp"
    Private Const ActivationURL2 As String = "http://www.activation-server.example/man/ProductActivation/Activate.asp"
    Private Const ActivationURL3 As String = "http://www.activation-server.example/man/ProductActivation/GetServerTime.asp"
    Private wClient As System.Net.WebClient
    ''' <summary>
    ''' Holds the raw reply of the most recent successful call. All three methods share it, so it
    ''' must be read before the next call overwrites it.
    ''' </summary>
    Private m_QueryResultXML As String
    Private m_ProgressBar1 As ProgressBar

    Public WriteOnly Property ProgressBar1() As ProgressBar
        Set(ByVal value As ProgressBar)
            m_ProgressBar1 = value
        End Set
    End Property
    Public ReadOnly Property QueryResultXML() As String
        Get
            QueryResultXML = m_QueryResultXML
        End Get
    End Property
    Public Function CheckActivation(ByVal ProdKey As String, ByVal ProdTitle As String, ByVal EditionCode As String, ByVal SerialNumbers As String, _
                                    ByVal UserEmail As String, ByVal UserFName As String, ByVal UserSName As String, ByVal IsDblCheck As Boolean, Optional ByVal PastMonths As String = "") As Boolean
        Dim Res As Byte()
        Dim utf8Str As String
        Dim actURL As String
        Try
            actURL = ActivationURL
            wClient = New System.Net.WebClient
            ' An ampersand in the title becomes an underscore before encoding, so the server
            ' receives "_" rather than an encoded ampersand.
            ProdTitle = ProdTitle.Replace("&", "_")
            ' The local machine name is sent as ComputerName, and IsDblCheck is sent unencoded as
            ' its Boolean text.
            Res = wClient.DownloadData(actURL & "?ProdKey=" & Net.WebUtility.UrlEncode(ProdKey) & "&ProdTitle=" & Net.WebUtility.UrlEncode(ProdTitle) & "&EditionCode=" & Net.WebUtility.UrlEncode(EditionCode) & "&SerialNumbers=" & Net.WebUtility.UrlEncode(SerialNumbers) & "&UserEmail=" & Net.WebUtility.UrlEncode(UserEmail) & "&UserFName=" & Net.WebUtility.UrlEncode(UserFName) & "&UserSName=" & Net.WebUtility.UrlEncode(UserSName) & "&ComputerName=" & Net.WebUtility.UrlEncode(My.Computer.Name) & "&IsDblCheck=" & IsDblCheck.ToString & "&PastMonths=" & Net.WebUtility.UrlEncode(PastMonths))
            ' A double check skips the progress bar, so it can run with no bar assigned.
            If IsDblCheck = False Then m_ProgressBar1.Value = 40
            m_QueryResultXML = Trim(System.Text.Encoding.ASCII.GetString(Res))
            If IsDblCheck = False Then m_ProgressBar1.Value = 50

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function ActivateTheLicense(ByVal TblName As String, ByVal CopyLicenseID As String, ByVal LicInfoID As Integer, ByVal SerialNumbers As String, _
        ByVal UserEmail As String, ByVal UserFName As String, ByVal UserSName As String) As Boolean
        Dim Res As Byte()
        Dim utf8Str As String
        Dim actURL As String
        Try
            actURL = ActivationURL2
            wClient = New System.Net.WebClient
            Res = wClient.DownloadData(actURL & "?TblName=" & Net.WebUtility.UrlEncode(TblName) & "&CopyLicenseID=" & Net.WebUtility.UrlEncode(CopyLicenseID) & "&LicInfoID=" & LicInfoID & "&SerialNumbers=" & _
                                           Net.WebUtility.UrlEncode(SerialNumbers) & "&UserEmail=" & Net.WebUtility.UrlEncode(UserEmail) & "&UserFName=" & Net.WebUtility.UrlEncode(UserFName) & "&UserSName=" & Net.WebUtility.UrlEncode(UserSName) & "&ComputerName=" & Net.WebUtility.UrlEncode(My.Computer.Name))
            m_ProgressBar1.Value = 40
            m_QueryResultXML = Trim(System.Text.Encoding.ASCII.GetString(Res))
            m_ProgressBar1.Value = 50

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function GetServerTime() As Boolean
        Dim Res As Byte()
        Dim actURL As String
        Try
            actURL = ActivationURL3
            wClient = New System.Net.WebClient
            ' No parameters are sent, and the reply lands in QueryResultXML like the other calls.
            Res = wClient.DownloadData(actURL)
            m_QueryResultXML = Trim(System.Text.Encoding.ASCII.GetString(Res))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
