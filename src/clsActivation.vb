' Handles product licensing for the application: it loads product and edition details from an
' encrypted settings file, decides whether this copy is activated, still in its trial grace period
' or has an expired subscription, and shows a nag screen or the activation wizard when needed.
' InitializeProductInfo must run first, because it fills the product info and the locally computed
' serial numbers that the later checks compare against. CheckActivationStatus runs on the UI
' thread. DblCheckActivationStatus repeats the check on a background thread against the online
' activation service and reports through an event. Each check decrypts the settings file, works on
' it, and encrypts it again.
Imports System.Threading
Imports System.IO
Imports System.Windows.Forms

Partial Public Class clsActivation


#Region "Events"

    ''' <summary>
    ''' Raised from the worker thread started by DblCheckActivationStatus, so WinForms handlers must
    ''' marshal to the UI thread before touching controls. It reports Activated when the settings
    ''' cannot be decrypted or an exception occurs. The message text is shown to the user and may be
    ''' empty.
    ''' </summary>
    Public Event DblCheckActStatusComplete(ByVal ActivationResult As ActivationResultStatus, ByVal rtnMsg As String)

#End Region

#Region "Structures"

    ''' <summary>
    ''' InitializeProductInfo turns these member names into display text with Enum.GetName, so
    ''' renaming a member changes the edition name shown to the user.
    ''' </summary>
    Public Enum ProductEdition
        Professional
        Enterprise
        Consultant
        ConsultantAuthor
    End Enum

    Public Structure EditionCodeInfo
        Public Professional As String
        Public Enterprise As String
        Public Consultant As String
        Public ConsultantAuthor As String
    End Structure


    Public Enum CNAppType
        NetworkMember
        TrialUser
        EndUser
    End Enum

    Public Structure ProdInfo
        Public ProductTitle As String
        Public EditionCode As String
        Public AllEditionCode As EditionCodeInfo
        Public CurProdEdition As ProductEdition
        Public YearVersion As String
        Public IsDemoVersion As Boolean
        Public ActiveProfiles As String
        Public PmShell As Boolean
        Public CNType As CNAppType
    End Structure

    Private Structure MonthStats
        Dim StatsDate As Date
        Dim Runs As Integer
    End Structure


#End Region

#Region "Enums"

    ''' <summary>
    ''' Activated means activation happened during this check. AlreadyActivated means the stored
    ''' serial already matched. InGracePeriod and SubsExpired come from the trial and subscription
    ''' rules below.
    ''' </summary>
    Public Enum ActivationResultStatus
        Activated
        AlreadyActivated
        NonActivated

        InGracePeriod

        SubsExpired
    End Enum


#End Region

    ''' <summary>
    ''' Public so callers can join or inspect the background double check. It is replaced each time
    ''' DblCheckActivationStatus runs.
    ''' </summary>
    Public DblCheckActStatusThread As System.Threading.Thread
    Private m_AppPath As String
    Private m_MyProdInfo As ProdInfo
    Private m_CurProdEditionName As String
    Private m_PSettingsINI As clsPSettingsINI
    Private m_LastUpdateCheckDate As Date
    Private m_Piracy As clsPiracy
    ''' <summary>
    ''' Computed locally from the edition code and product title in InitializeProductInfo. A copy
    ''' counts as activated only when the serial stored in the settings matches this value, ignoring
    ''' case.
    ''' </summary>
    Private m_GenSerialNumbers As String
    ''' <summary>
    ''' Passed on to the settings object before it decrypts, so it must be set before
    ''' InitializeProductInfo is called.
    ''' </summary>
    Private _gbProdType As String

    Public WriteOnly Property GbProdType() As String
        Set(ByVal value As String)
            _gbProdType = value
        End Set
    End Property

    Private _curActivationStatus As ActivationResultStatus
    Public ReadOnly Property CurActivationStatus() As ActivationResultStatus
        Get
            CurActivationStatus = _curActivationStatus
        End Get
    End Property

    Public ReadOnly Property PSettingsINI() As clsPSettingsINI
        Get
            PSettingsINI = m_PSettingsINI
        End Get
    End Property

    Public ReadOnly Property LastUpdateCheckDate() As Date
        Get
            LastUpdateCheckDate = m_LastUpdateCheckDate
        End Get
    End Property

    Public ReadOnly Property CurProdEditionName() As String
        Get
            CurProdEditionName = m_CurProdEditionName
        End Get
    End Property

    Public ReadOnly Property MyProdInfo() As ProdInfo
        Get
            MyProdInfo = m_MyProdInfo
        End Get
    End Property

    ''' <summary>
    ''' The optional label receives progress text during startup. Returns False when the settings
    ''' cannot be decrypted, when the application info cannot be read, or when an exception occurs;
    ''' exceptions are also shown in a message box.
    ''' </summary>
    Public Function InitializeProductInfo(Optional ByVal ProgLabel As Label = Nothing) As Boolean
        Dim VersionCode As String
        Dim tmpStr As String

        VersionCode = String.Empty

        Try
            ' A one-shot handoff file: when it exists, its version code is read and the file is
            ' deleted, so the code is applied only on the first start after it appears.
            If File.Exists(m_AppPath & "\Rubbish.ini") Then
                If ProgLabel IsNot Nothing Then
                    ProgLabel.Text = " Obtaining Version Code..."
                    ProgLabel.Refresh()
                End If
                VersionCode = Trim(INIAcc.INIRead(m_AppPath & "\Rubbish.ini", "Application", "VersionCode", ""))
                Kill(m_AppPath & "\Rubbish.ini")
            End If

            m_PSettingsINI.ProgLabel = ProgLabel
            m_PSettingsINI.GbProdType = _gbProdType
            ' Order matters: the settings are decrypted, the product info and last update date are
            ' exchanged with the INI, serial numbers are generated from the loaded edition code
            ' and title, and only then is the file encrypted again.
            If m_PSettingsINI.DecryptPSINI Then
                If (m_PSettingsINI.GetSetAppInfoInINI(VersionCode, m_MyProdInfo, m_LastUpdateCheckDate) = False) Then
                    InitializeProductInfo = False

                    Exit Function
                End If

                m_Piracy = New clsPiracy
                m_Piracy.AppPath = m_AppPath

                m_GenSerialNumbers = m_Piracy.GetSerialNumbers(MyProdInfo.EditionCode, MyProdInfo.ProductTitle)

                m_PSettingsINI.EncryptPSINI(True)
            Else
                InitializeProductInfo = False

                Exit Function
            End If

            m_CurProdEditionName = [Enum].GetName(GetType(ProductEdition), m_MyProdInfo.CurProdEdition)

            tmpStr = "Policies Manual"
            ' For products whose title contains the phrase (compared in upper case) or that run as
            ' the PM shell, each edition is shown one tier lower. For example, the Enterprise
            ' member is shown as "Professional Gold" and ConsultantAuthor as "Consultant". Any
            ' other name becomes "No edition set".
            If InStr(m_MyProdInfo.ProductTitle.ToUpper, tmpStr.ToUpper) > 0 Or m_MyProdInfo.PmShell = True Then
                If String.Compare(m_CurProdEditionName, "Professional", True) = 0 Then
                    m_CurProdEditionName = "Professional"
                ElseIf String.Compare(m_CurProdEditionName, "Enterprise", True) = 0 Then
                    m_CurProdEditionName = "Professional Gold"
                ElseIf String.Compare(m_CurProdEditionName, "Consultant", True) = 0 Then
                    m_CurProdEditionName = "Enterprise"
                ElseIf String.Compare(m_CurProdEditionName, "ConsultantAuthor", True) = 0 Then
                    m_CurProdEditionName = "Consultant"
                Else
                    m_CurProdEditionName = "No edition set"
                End If
            End If

            InitializeProductInfo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitializeProductInfo", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            InitializeProductInfo = False
        End Try
    End Function

    ''' <summary>
    ''' With IsFromMenu True, the wizard always opens unless the copy is already activated.
    ''' Otherwise, an unactivated copy gets the nag screen during its grace period, or the wizard
    ''' once the period is over. If InitializeProductInfo has not run, m_GenSerialNumbers is
    ''' Nothing, the comparison throws, and the result is NonActivated.
    ''' </summary>
    Public Function CheckActivationStatus(ByVal IsFromMenu As Boolean) As ActivationResultStatus
        Dim frmActivationWizard As frmActivationWizard
        Dim CurrentDate As Date
        Dim diff As Integer
        Dim FirstRunDate As Date
        Dim GracePeriod As Integer
        Dim LastRunDate1 As Date
        Dim frmNagScreen As frmNagScreen
        Dim rtnValue As ActivationResultStatus
        Dim RunDateTime As Date
        Dim strSerial As String
        Dim curDblCheckActStatus As clsOnlineActivationClient
        Dim curQResult As clsQueryResult

        Try
            If m_PSettingsINI.DecryptPSINI = False Then
                CheckActivationStatus = ActivationResultStatus.NonActivated
                _curActivationStatus = CheckActivationStatus

                Exit Function
            End If

            ' Only the date part is kept, so all day differences below count whole calendar days.
            CurrentDate = New Date(Now.Year, Now.Month, Now.Day)

            strSerial = m_PSettingsINI.SerialNumbers
            ' A matching serial skips every grace-period and clock check and goes straight to the
            ' server-time step.
            If (strSerial.ToUpper = m_GenSerialNumbers.ToUpper) = True Then
                rtnValue = ActivationResultStatus.AlreadyActivated
                _curActivationStatus = rtnValue
            Else
                GracePeriod = m_PSettingsINI.GracePeriod
                FirstRunDate = m_PSettingsINI.FirstRunDate
                ' An unset (default) date means this is the first run, so today is stored as the
                ' start of the grace period.
                If FirstRunDate = Nothing Then
                    m_PSettingsINI.FirstRunDate = CurrentDate
                    FirstRunDate = m_PSettingsINI.FirstRunDate
                End If

                LastRunDate1 = m_PSettingsINI.LastRunDate
                If LastRunDate1 = Nothing Then
                    m_PSettingsINI.LastRunDate = CurrentDate
                    LastRunDate1 = m_PSettingsINI.LastRunDate
                End If

                ' The stored last run date may never be later than today. If it is, the thrown
                ' message is shown by the Catch below, which returns NonActivated.
                If CurrentDate < LastRunDate1 Then
                    Throw New Exception("There has been an adjustment to the clock in the computer." & vbCrLf & "Please, change the clock back to what it was or uninstall/reinstall the product.")
                End If

                ' Recorded before any dialog opens, so the clock check on the next run uses today
                ' even if the user cancels the wizard.
                m_PSettingsINI.LastRunDate = CurrentDate

                If IsFromMenu = True Then
                    frmActivationWizard = New frmActivationWizard
                    frmActivationWizard.AppPath = m_AppPath
                    frmActivationWizard.CurProdEditionName = CurProdEditionName

                    frmActivationWizard.PSettingsINI = m_PSettingsINI

                    frmActivationWizard.ShowDialog()

                    rtnValue = frmActivationWizard.ActivationResult
                    ' Only a successful activation from the menu changes the cached status; a
                    ' cancelled wizard leaves the previous status in place.
                    If rtnValue = ActivationResultStatus.Activated Then _curActivationStatus = ActivationResultStatus.Activated
                Else
                    ' Days since the first run. For example, with a 30-day grace period first used
                    ' 12 days ago, diff is 12 and the nag screen shows 18 days left with
                    ' InGracePeriod. At 30 days or more this branch no longer applies.
                    diff = Math.Abs(DateDiff(DateInterval.Day, CurrentDate, FirstRunDate))
                    If GracePeriod > diff Then
                        m_PSettingsINI.GracePeriodLeft = GracePeriod - diff


                        frmNagScreen = New frmNagScreen
                        frmNagScreen.MyProdInfo = MyProdInfo
                        frmNagScreen.DaysLeft = CInt(GracePeriod - diff)
                        frmNagScreen.ShowDialog()
                        rtnValue = ActivationResultStatus.InGracePeriod
                    Else
                        ' A demo build never opens the wizard after the grace period. It keeps
                        ' showing the nag with zero or negative days left and returns
                        ' NonActivated.
                        If m_MyProdInfo.IsDemoVersion = True Then
                            m_PSettingsINI.GracePeriodLeft = GracePeriod - diff
                            frmNagScreen = New frmNagScreen
                            frmNagScreen.MyProdInfo = MyProdInfo
                            frmNagScreen.DaysLeft = CInt(GracePeriod - diff)
                            frmNagScreen.ShowDialog()
                            rtnValue = ActivationResultStatus.NonActivated
                        Else
                            m_PSettingsINI.GracePeriodLeft = 0

                            frmActivationWizard = New frmActivationWizard
                            frmActivationWizard.AppPath = m_AppPath
                            frmActivationWizard.CurProdEditionName = CurProdEditionName

                            frmActivationWizard.PSettingsINI = m_PSettingsINI

                            frmActivationWizard.ShowDialog()

                            rtnValue = frmActivationWizard.ActivationResult
                        End If
                    End If

                    _curActivationStatus = rtnValue
                End If
            End If

            ' Only activated copies fetch the server time and record a run, so trial runs are not
            ' counted in the monthly statistics.
            If rtnValue = ActivationResultStatus.Activated Or rtnValue = ActivationResultStatus.AlreadyActivated Then
                curDblCheckActStatus = New clsOnlineActivationClient
                If curDblCheckActStatus.GetServerTime() = True Then
                    If String.IsNullOrEmpty(curDblCheckActStatus.QueryResultXML) = False Then
                        curQResult = New clsQueryResult
                        curQResult.PSettingsINI = m_PSettingsINI

                        ' The raw server reply is written next to the application on every
                        ' successful fetch, overwriting the previous copy.
                        Using curSwtr As New StreamWriter(Path.Combine(m_AppPath, "ServerTimeXml.txt"))
                            curSwtr.Write(curDblCheckActStatus.QueryResultXML)
                        End Using

                        curQResult.xmlDoc.LoadXml(curDblCheckActStatus.QueryResultXML)
                        ' When the server time is stored, the run is recorded under the settings'
                        ' LastRunDate instead of the local date. Any failure along this path falls
                        ' back to the local date.
                        If curQResult.StoreServerTime() = True Then
                            RunDateTime = m_PSettingsINI.LastRunDate
                        Else
                            RunDateTime = CurrentDate
                        End If
                    Else
                        RunDateTime = CurrentDate
                    End If
                Else
                    RunDateTime = CurrentDate
                End If

                RecordProgramRunStats(RunDateTime)
            End If

            ' Re-encrypts the settings on the normal path after all dates, grace values and run
            ' statistics have been written.
            m_PSettingsINI.EncryptPSINI(True)

            CheckActivationStatus = rtnValue
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProductActivated", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CheckActivationStatus = ActivationResultStatus.NonActivated
        End Try

    End Function

#Region "CheckActStatus"
    ''' <summary>
    ''' Returns right away; the result arrives later through DblCheckActStatusComplete.
    ''' </summary>
    Public Function DblCheckActivationStatus() As ActivationResultStatus

        DblCheckActStatusThread = New System.Threading.Thread(AddressOf RunDblCheckActStatus)
        DblCheckActStatusThread.Start()
    End Function

    Public Sub RunDblCheckActStatus()
        Dim rtnMsg As String = String.Empty
        Dim rtnresult As ActivationResultStatus


        Try
            If m_PSettingsINI.DecryptPSINI() = False Then
                RaiseEvent DblCheckActStatusComplete(ActivationResultStatus.Activated, rtnMsg)

                Exit Sub
            End If

            ' DownloadAndSetSvrInfo runs first, as an argument, and its success decides how the
            ' next call treats dates. Both share rtnMsg by reference, so a message from the
            ' license check can replace one set by the download.
            rtnresult = CheckWiththeUpdatedLicInfo(rtnMsg, DownloadAndSetSvrInfo(rtnMsg))

            m_PSettingsINI.EncryptPSINI(True)


            RaiseEvent DblCheckActStatusComplete(rtnresult, rtnMsg)
        Catch ex As Exception
            RaiseEvent DblCheckActStatusComplete(ActivationResultStatus.Activated, rtnMsg)
        End Try

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Reads the whole file into one string and closes the reader afterwards.
    ''' </summary>
    Private Function ReadEntireFile(ByVal FileName As String) As String
        Dim objReader As New StreamReader(FileName)

        ReadEntireFile = objReader.ReadToEnd
        objReader.Close()

    End Function

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Creates the INI helper used by InitializeProductInfo and builds the encrypted settings
    ''' wrapper for the given piracy INI file name in the application folder.
    ''' </summary>
    Public Sub New(ByVal AppPath As String, ByVal PiracyIniFileName As String)
        INIAcc = New INIAccess
        m_AppPath = AppPath
        m_PSettingsINI = New clsPSettingsINI(m_AppPath, PiracyIniFileName)
    End Sub

    ''' <summary>
    ''' Sends the product key, title, edition code, local serials and monthly run statistics to the
    ''' activation service. Returns True only when the service answers with non-empty XML that is
    ''' processed without error; otherwise it returns False and the license check falls back to
    ''' local dates.
    ''' </summary>
    Private Function DownloadAndSetSvrInfo(ByRef rtnMsg As String) As Boolean
        Dim OnlineActivate As clsOnlineActivationClient
        Dim CurrentProduct As String
        Dim CurProdEditionCode As String
        Dim rtnAction As String
        Dim CurQResult As clsQueryResult

        Dim CurProdKey As String
        Dim CurUserEmail As String
        Dim CurUserFName As String
        Dim CurUserSName As String


        Try
            OnlineActivate = New clsOnlineActivationClient

            CurrentProduct = m_PSettingsINI.ProductTitle
            CurProdEditionCode = m_PSettingsINI.EditionCode

            CurProdKey = m_PSettingsINI.ProductKey
            CurUserEmail = m_PSettingsINI.UserEmail
            CurUserFName = m_PSettingsINI.UserFName
            CurUserSName = m_PSettingsINI.UserSName

            If OnlineActivate.CheckActivation(CurProdKey, CurrentProduct, CurProdEditionCode, m_GenSerialNumbers, "", "", "", True, GetProgramRunStats()) = True Then
                If String.IsNullOrEmpty(OnlineActivate.QueryResultXML) = False Then
                    CurQResult = New clsQueryResult
                    CurQResult.SerialNumbers = m_GenSerialNumbers
                    CurQResult.ComputerName = My.Computer.Name
                    CurQResult.UserEmail = CurUserEmail
                    CurQResult.UserFName = CurUserFName
                    CurQResult.UserSName = CurUserSName
                    CurQResult.PSettingsINI = m_PSettingsINI

                    CurQResult.xmlDoc.LoadXml(OnlineActivate.QueryResultXML)

                    rtnAction = CurQResult.ProcessQResult()
                    ' The Boolean passed to StoreServerInfo is False for an activated reply and
                    ' True for any other reply. Both cases update the stored license information
                    ' before the matching user message is chosen.
                    If rtnAction = "Activated" Then
                        If CurQResult.StoreServerInfo(False) = False Then
                            Throw New Exception("Failed to store server information.")
                        End If
                    Else
                        If CurQResult.StoreServerInfo(True) = False Then
                            Throw New Exception("Failed to store server information.")
                        Else
                            ' An action outside these four stores the server info but leaves
                            ' rtnMsg unchanged.
                            Select Case rtnAction
                                Case "ProdKeyNotExist"
                                    rtnMsg = "The product key no longer exists in BRADANOR Product Registration Server."
                                Case "ProdEditionNotMatch"
                                    rtnMsg = "Either product title or product edition no longer matches the license information under this product key."
                                Case "LicNotAssigned"
                                    rtnMsg = "The license information under this product key no longer exists in BRADANOR Product Registration Server."
                                Case "NonActivated"
                                    rtnMsg = "The license information under this product key no longer exists in BRADANOR Product Registration Server."
                            End Select
                        End If
                    End If

                    ' Keeps the last processed reply in the application folder, overwriting the
                    ' previous one.
                    CurQResult.xmlDoc.Save(m_AppPath & "\QueryResultXML.xml")

                    DownloadAndSetSvrInfo = True
                Else
                    DownloadAndSetSvrInfo = False
                End If
            Else
                DownloadAndSetSvrInfo = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DownloadAndSetSvrInfo", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            DownloadAndSetSvrInfo = False
        End Try
    End Function


    ''' <summary>
    ''' Decides the subscription status for an activated copy. Copies that are not subscription
    ''' based are always Activated, a serial mismatch gives NonActivated, and an expired
    ''' subscription may still allow a limited number of runs within a set number of days.
    ''' </summary>
    Private Function CheckWiththeUpdatedLicInfo(ByRef rtnMsg As String, ByVal DnSetSvrInfoSucceeded As Boolean) As ActivationResultStatus
        Dim CurrentDate As Date
        Dim diff As Integer
        Dim LastRunDate As Date
        Dim NoofRuns As Integer
        Dim RunsTimeZone As Integer
        Dim WarningPeriod As Integer
        Dim RunsUsed As Integer
        Dim strSerial As String
        Dim SubsBased As String
        Dim SubsExpDate As Date

        Try
            strSerial = m_PSettingsINI.SerialNumbers
            If (strSerial.ToUpper = m_GenSerialNumbers.ToUpper) = True Then
                SubsBased = m_PSettingsINI.SubsBased

                CurrentDate = New Date(Now.Year, Now.Month, Now.Day)
                LastRunDate = m_PSettingsINI.LastRunDate
                ' DateDiff returns LastRunDate minus today in days, so a positive value means the
                ' stored date is ahead of the local clock.
                diff = DateDiff(DateInterval.Day, CurrentDate, LastRunDate)


                If SubsBased.ToUpper = "NO" Then
                    CheckWiththeUpdatedLicInfo = ActivationResultStatus.Activated

                    Exit Function
                End If


                ' After a successful download, the gap between local and stored date is saved as
                ' DiffInDays, and the stored date is used as "today".
                If DnSetSvrInfoSucceeded = True Then
                    m_PSettingsINI.DiffInDays = diff
                    CurrentDate = LastRunDate
                Else
                    ' When offline, a stored date more than one day ahead of the local clock is
                    ' treated as the clock being set back. A one-day gap is tolerated.
                    If CurrentDate < LastRunDate AndAlso diff > 1 Then
                        m_PSettingsINI.DiffInDays = 0
                        rtnMsg = "There has been an adjustment to the clock in the computer." & vbCrLf & "Please, correct the time on the local clock and try again."
                        CheckWiththeUpdatedLicInfo = ActivationResultStatus.NonActivated

                        Exit Function
                    End If

                    m_PSettingsINI.LastRunDate = CurrentDate
                    ' Offline, the last offset saved from the server is applied to local time. For
                    ' example, with DiffInDays 2, local today is treated as two days later.
                    CurrentDate = CurrentDate.AddDays(m_PSettingsINI.DiffInDays)
                End If


                SubsExpDate = m_PSettingsINI.SubsExpDate
                ' A subscription with no expiry date counts as permanently active.
                If SubsExpDate = Nothing Then
                    CheckWiththeUpdatedLicInfo = ActivationResultStatus.Activated



                    Exit Function
                End If

                If CurrentDate > SubsExpDate Then
                    If m_PSettingsINI.TerminateAfterSubsExpiry.ToUpper = "YES" Then
                        If m_PSettingsINI.AllowtoRun.ToUpper = "YES" Then
                            RunsTimeZone = CInt(m_PSettingsINI.RunsTimeZone)

                            ' Days past expiry. If the number of runs is still allowed but this is
                            ' more than RunsTimeZone days, the program must terminate whatever
                            ' runs remain.
                            diff = Math.Abs(DateDiff(DateInterval.Day, CurrentDate, SubsExpDate))
                            If diff > RunsTimeZone Then
                                rtnMsg = "Your subscription has expired." & vbCrLf & vbCrLf & "The program will terminate."

                                CheckWiththeUpdatedLicInfo = ActivationResultStatus.SubsExpired


                                Exit Function
                            Else
                                NoofRuns = CInt(m_PSettingsINI.NoofRuns)
                                If String.IsNullOrEmpty(m_PSettingsINI.RunsUsed) = True Then
                                    RunsUsed = 0
                                Else
                                    RunsUsed = CInt(m_PSettingsINI.RunsUsed)
                                End If

                                ' Each allowed run is counted right away. For example, with
                                ' NoofRuns 3 and RunsUsed 1, RunsUsed becomes 2 and the message
                                ' says 1 more run. With RunsUsed already 3, the result is
                                ' SubsExpired.
                                If NoofRuns > RunsUsed Then
                                    RunsUsed = RunsUsed + 1
                                    m_PSettingsINI.RunsUsed = CStr(RunsUsed)

                                    If NoofRuns - RunsUsed > 0 Then
                                        rtnMsg = "Your subscription has expired." & vbCrLf & vbCrLf & "You have " & CStr(NoofRuns - RunsUsed) & " more runs after this use."
                                    Else
                                        rtnMsg = "Your subscription has expired." & vbCrLf & vbCrLf & "You have no more runs after this use."
                                    End If

                                    CheckWiththeUpdatedLicInfo = ActivationResultStatus.Activated


                                    Exit Function
                                Else
                                    rtnMsg = "Your subscription has expired." & vbCrLf & vbCrLf & "You have already reached the limited number of runs after subscription expired." & vbCrLf & "The program will terminate."
                                    CheckWiththeUpdatedLicInfo = ActivationResultStatus.SubsExpired

                                    Exit Function
                                End If
                            End If
                        Else
                            rtnMsg = "Your subscription has expired." & vbCrLf & vbCrLf & "The program will terminate."
                            CheckWiththeUpdatedLicInfo = ActivationResultStatus.SubsExpired

                            Exit Function
                        End If
                    Else
                        ' When the settings do not ask for termination after expiry, an expired
                        ' subscription is still reported as Activated, with no message.
                        CheckWiththeUpdatedLicInfo = ActivationResultStatus.Activated


                        Exit Function
                    End If
                End If


                ' The subscription has not expired here, so this is the number of days left until
                ' expiry.
                diff = Math.Abs(DateDiff(DateInterval.Day, CurrentDate, SubsExpDate))


                WarningPeriod = CInt(m_PSettingsINI.WarningPeriod)
                ' For example, with a 14-day warning period, 5 days left gives the normal warning
                ' and 0 days gives the final warning. With 20 days left, rtnMsg is not changed.
                If diff <= WarningPeriod And diff > 0 Then
                    rtnMsg = m_PSettingsINI.WarningMsg
                ElseIf diff < 1 Then
                    rtnMsg = m_PSettingsINI.FinalWarningMsg
                End If

                CheckWiththeUpdatedLicInfo = ActivationResultStatus.Activated
            Else
                CheckWiththeUpdatedLicInfo = ActivationResultStatus.NonActivated
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckWiththeUpdatedLicInfo", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    ''' <summary>
    ''' Builds six month entries, M6 first and M1 last, each as month/year/runs, joined by
    ''' underscores, e.g. "m/y/r_m/y/r_...". The result is sent with the online activation check.
    ''' </summary>
    Private Function GetProgramRunStats() As String
        Dim strRunStats As String

        strRunStats = m_PSettingsINI.M6Month & "/" & m_PSettingsINI.M6Year & "/" & m_PSettingsINI.M6Runs & "_" & m_PSettingsINI.M5Month & "/" & m_PSettingsINI.M5Year & "/" & m_PSettingsINI.M5Runs & "_" & m_PSettingsINI.M4Month & "/" & m_PSettingsINI.M4Year & "/" & m_PSettingsINI.M4Runs & "_" & m_PSettingsINI.M3Month & "/" & m_PSettingsINI.M3Year & "/" & m_PSettingsINI.M3Runs & "_" & m_PSettingsINI.M2Month & "/" & m_PSettingsINI.M2Year & "/" & m_PSettingsINI.M2Runs & "_" & m_PSettingsINI.M1Month & "/" & m_PSettingsINI.M1Year & "/" & m_PSettingsINI.M1Runs

        GetProgramRunStats = strRunStats
    End Function

#End Region
End Class
