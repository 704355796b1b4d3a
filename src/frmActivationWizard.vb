''' <summary>
''' Collects a product key and user details across hidden-tab pages, then activates the product
''' online, and can extend an expired trial once with a reset code. The caller sets AppPath,
''' PSettingsINI and CurProdEditionName before the form loads, because InitTabPages reads the
''' settings at once. Next moves forward and Back moves backward, both by selecting pages by title.
''' SelectionChanged then sets the buttons for the new page. Leaving the Start page arms Timer1,
''' whose tick calls CheckActivation. If the server offers several licences, the user picks one and
''' Timer2 activates it, reusing the clsQueryResult that Timer1 built. Whoever shows the form reads
''' the outcome from ActivationResult.
''' </summary>
Public Class frmActivationWizard

    ''' <summary>
    ''' Edition name shown in the header and on the key page, set through the write-only property.
    ''' </summary>
    Private m_CurProdEditionName As String
    ''' <summary>
    ''' Settings object shared with the caller: the wizard reads its starting values and writes the
    ''' key, user details and grace period back into it.
    ''' </summary>
    Private m_PSettingsINI As clsPSettingsINI
    Private m_AppPath As String
    ''' <summary>
    ''' Starts as NonActivated. Within this class, only the two timer ticks set Activated and only
    ''' ResetButton_Click sets InGracePeriod.
    ''' </summary>
    Private m_ActivationResult As clsActivation.ActivationResultStatus = clsActivation.ActivationResultStatus.NonActivated
    ''' <summary>
    ''' Created by Timer1_Tick when the server reply is non-empty. Timer2_Tick loads its second
    ''' reply into the same instance, so Timer2 depends on Timer1 having run first.
    ''' </summary>
    Private m_QueryResultInst As clsQueryResult

    ''' <summary>
    ''' Licence the user ticked on the MultiLic page, copied from the list item's Tag and passed to
    ''' ActivateTheLicense.
    ''' </summary>
    Private m_CopyLicTbl As CopyLicTblInfo
    ''' <summary>
    ''' A value type, so assigning it to a ListViewItem Tag boxes a separate copy for each item.
    ''' </summary>
    Private Structure CopyLicTblInfo
        Public CopyLicTableName As String
        Public CopyLicenseID As String
        Public LicInfoID As Integer
    End Structure

    ''' <summary>
    ''' Folder handed to clsPiracy and used as the location of QueryResultXML.xml.
    ''' </summary>
    Public WriteOnly Property AppPath() As String
        Set(ByVal Value As String)
            m_AppPath = Value
        End Set
    End Property

    Public WriteOnly Property PSettingsINI() As clsPSettingsINI
        Set(ByVal Value As clsPSettingsINI)
            m_PSettingsINI = Value
        End Set
    End Property

    ''' <summary>
    ''' Outcome exposed to the code that shows this form; it keeps its last value whichever button
    ''' closes the form.
    ''' </summary>
    Public ReadOnly Property ActivationResult() As clsActivation.ActivationResultStatus
        Get
            Return m_ActivationResult
        End Get
    End Property

    Public WriteOnly Property CurProdEditionName() As String
        Set(ByVal Value As String)
            m_CurProdEditionName = Value
        End Set
    End Property

    ''' <summary>
    ''' InitTabPages runs first so the labels and text boxes hold the stored settings before the
    ''' first page appears.
    ''' </summary>
    Private Sub frmActivationWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "BRADANOR Activation Wizard"
        InitTabPages()

        InternetRadioButton.Checked = True

        WarningLabel.Visible = False
        WarningConLabel.Visible = False
        Label20.Visible = False
        Label25.Visible = False
        Label32.Visible = False

        ' With the telephone option disabled and Internet pre-checked, the Start page leads to the
        ' Internet route.
        TelephoneRadioButton.Enabled = False

        ' Single checkbox column with no header; the 405-pixel column fits inside the
        ' 428-pixel-wide list.
        LicInfoListView.View = View.Details
        LicInfoListView.MultiSelect = False
        LicInfoListView.FullRowSelect = True
        LicInfoListView.CheckBoxes = True
        LicInfoListView.Columns.Add("", 405, HorizontalAlignment.Left)
        LicInfoListView.HeaderStyle = ColumnHeaderStyle.None

        ' Pages are looked up by the same title strings that the handlers compare against
        ' SelectedTab.Title, so a page title changed in the designer breaks navigation.
        TabControl1.SelectedTab = TabControl1.TabPages("KeyInput")

    End Sub

    ''' <summary>
    ''' Fills the header and the input pages from the shared settings and the edition name.
    ''' </summary>
    Private Sub InitTabPages()

        Dim ProdTitleTmp As String = m_PSettingsINI.ProductTitle.Trim

        ' A trailing version is recognised when the last four characters parse as an Int16. For
        ' example, "Foo Analyser 2012" ends in "2012" and becomes "Foo Analyser ", while "Foo Pro"
        ' ends in " Pro", fails to parse and is kept whole.
        Dim ProdTitleHasVerID As Boolean = True
        Try
            Dim tmpWholeInt As Short = Convert.ToInt16(Strings.Right(ProdTitleTmp, 4))
        Catch ex As Exception
            ProdTitleHasVerID = False
        End Try

        If ProdTitleHasVerID = True Then
            ProdTitleTmp = ProdTitleTmp.Substring(0, ProdTitleTmp.Trim.Length - 4)
        End If

        ' Labels treat a single & as a mnemonic marker, so doubling it makes the ampersand display
        ' literally.
        Me.ProductTitleLabel.Text = ProdTitleTmp.Replace("&", "&&") & " " & m_CurProdEditionName
        Me.ProdTitleLabel.Text = ProdTitleTmp.Replace("&", "&&")
        Me.ProductEditionLabel.Text = m_CurProdEditionName
        ' Prefilled from the settings, so a second run shows what was entered before.
        Me.ProdKeyTextBox.Text = m_PSettingsINI.ProductKey
        Me.UEmailTextBox.Text = m_PSettingsINI.UserEmail
        Me.UFNameTextBox.Text = m_PSettingsINI.UserFName
        Me.USNameTextBox.Text = m_PSettingsINI.UserSName

        Me.Label16.Visible = False

    End Sub

    ''' <summary>
    ''' Sets button states and visibility for whichever page has just become current. The navigation
    ''' handlers only change the selected page and rely on this handler for everything else. Errors
    ''' are reported in a message box.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged

        Try

            Dim selTabTitle As String = Me.TabControl1.SelectedTab.Title

            If selTabTitle = "KeyInput" Then
                BackButton.Enabled = False
                NextButton.Enabled = True
                CancellButton.Text = "Cancel"
                ProdKeyTextBox.Focus()

                ' The Reset Trial button appears on the key page only when GracePeriodLeft is 0 or
                ' negative, and is skipped when no settings object is set. Every other page hides
                ' it.
                If Not (m_PSettingsINI Is Nothing) Then
                    If m_PSettingsINI.GracePeriodLeft < 1 Then
                        ResetTrialButton.Visible = True
                    Else
                        ResetTrialButton.Visible = False
                    End If
                End If

                WarningLabel.Visible = False

            ElseIf selTabTitle = "UserDetailsInput" Then
                BackButton.Enabled = True
                NextButton.Enabled = True
                CancellButton.Text = "Cancel"
                UEmailTextBox.Focus()
                ResetTrialButton.Visible = False

            ElseIf selTabTitle = "Start" Then
                BackButton.Enabled = True
                NextButton.Enabled = True
                CancellButton.Text = "Cancel"

                ' The bar is emptied each time Start is entered, so a retry after a failure begins
                ' from 0.
                With Me.ProgressBar1
                    .Maximum = 100
                    .Style = System.Windows.Forms.ProgressBarStyle.Continuous
                    .Value = 0
                End With

                ResetTrialButton.Visible = False
            ElseIf selTabTitle = "InternetProcess" Then
                ' All three buttons are disabled while the server call runs. The Finally blocks of
                ' Timer1_Tick and Timer2_Tick re-enable Cancel.
                BackButton.Enabled = False
                NextButton.Enabled = False
                CancellButton.Enabled = False
                ResetTrialButton.Visible = False
            ElseIf selTabTitle = "TelephoneProcess" Then
                BackButton.Enabled = True
                NextButton.Enabled = True
                ResetTrialButton.Visible = False
            ElseIf selTabTitle = "End" Then
                ' After success Back is disabled, so no second attempt can be made. After failure,
                ' Back returns along the route recorded by the radio buttons.
                If m_ActivationResult = clsActivation.ActivationResultStatus.Activated Then
                    BackButton.Enabled = False
                    NextButton.Enabled = False
                Else
                    BackButton.Enabled = True
                    NextButton.Enabled = False
                End If
                CancellButton.Text = "Close"
                ResetTrialButton.Visible = False
            ElseIf selTabTitle = "MultiLic" Then
                ' Only Next is enabled here. This page is reached from InternetProcess, so Back
                ' stays disabled and Cancel is re-enabled by the Finally in Timer1_Tick.
                NextButton.Enabled = True
                With Me.ProgressBar1
                    .Maximum = 100
                    .Style = System.Windows.Forms.ProgressBarStyle.Continuous
                    .Value = 0
                End With
                ResetTrialButton.Visible = False
            ElseIf selTabTitle = "ResetTrial" Then
                ' Next is disabled because the reset is done by ResetButton. The code box and
                ' message are cleared on every entry.
                BackButton.Enabled = True
                NextButton.Enabled = False
                ResetTrialButton.Visible = False
                ResetTextBox.Text = String.Empty
                ResetTextBox.Focus()
                Label32.Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TabControl1_SelectionChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Serves as Cancel, Close and OK, depending on the caption set elsewhere. Closing leaves
    ''' m_ActivationResult as it stands.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the current page, copies its input into the shared settings, and then selects the
    ''' following page. The Start and MultiLic steps arm a timer instead of working inline.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click

        Try

            Dim currentTabTitle As String = Me.TabControl1.SelectedTab.Title

            If currentTabTitle = "KeyInput" Then
                'Check textbox
                WarningLabel.Visible = False

                If String.IsNullOrEmpty(Trim(ProdKeyTextBox.Text)) Then
                    WarningLabel.Text = "Please, type product key."
                    WarningLabel.Visible = True
                    Exit Sub
                Else
                    ' Stored trimmed and upper-cased; for example, " ab12-cd34 " becomes
                    ' "AB12-CD34". This is the value CheckActivation sends.
                    m_PSettingsINI.ProductKey = Trim(ProdKeyTextBox.Text).ToUpper
                End If

                Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("UserDetailsInput")

            ElseIf currentTabTitle = "UserDetailsInput" Then
                Label25.Visible = False

                ' Checked in the order email, first name, surname. The first blank field gets the
                ' message and focus. The values are saved only when all three are non-blank, and
                ' their content is not checked beyond that.
                If String.IsNullOrEmpty(Trim(UEmailTextBox.Text)) Then
                    Label25.Text = "Please, type email address."
                    Label25.Visible = True
                    UEmailTextBox.Focus()
                    Exit Sub
                Else
                    If String.IsNullOrEmpty(Trim(UFNameTextBox.Text)) Then
                        Label25.Text = "Please, type first name."
                        Label25.Visible = True
                        UFNameTextBox.Focus()
                        Exit Sub
                    Else
                        If String.IsNullOrEmpty(Trim(USNameTextBox.Text)) Then
                            Label25.Text = "Please, type surname."
                            Label25.Visible = True
                            USNameTextBox.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                m_PSettingsINI.UserEmail = Trim(Me.UEmailTextBox.Text)
                m_PSettingsINI.UserFName = Trim(Me.UFNameTextBox.Text)
                m_PSettingsINI.UserSName = Trim(Me.USNameTextBox.Text)

                Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("Start")
            ElseIf currentTabTitle = "Start" Then
                ' The page switches first and Timer1 is then enabled, so this handler returns and
                ' the InternetProcess page can be shown before the blocking server call runs in
                ' Timer1_Tick.
                If Me.InternetRadioButton.Checked = True Then
                    TabControl1.SelectedTab = TabControl1.TabPages("InternetProcess")
                    Timer1.Enabled = True
                ElseIf Me.TelephoneRadioButton.Checked = True Then
                    ' The quote number comes from clsPiracy, built from the product title, and is
                    ' shown in a read-only box.
                    Dim piracy As New clsPiracy
                    piracy.AppPath = m_AppPath
                    QuoteNoTextBox.Text = piracy.GenerateSerialCode(m_PSettingsINI.ProductTitle)
                    Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("TelephoneProcess")
                End If
            ElseIf currentTabTitle = "MultiLic" Then
                Label20.Visible = False

                ' Two separate messages: one for an empty list and one for nothing ticked.
                ' ItemCheck keeps at most one item ticked, so CheckedItems(0) is the choice.
                If LicInfoListView.Items.Count = 0 Then
                    Label20.Text = "No licese is available."
                    Label20.Visible = True
                    Exit Sub
                End If

                If LicInfoListView.CheckedItems.Count = 0 Then
                    Label20.Text = "Please, choose one of licenses in the above."
                    Label20.Visible = True
                    Exit Sub
                End If

                Dim lvi As ListViewItem = LicInfoListView.CheckedItems(0)
                ' Unboxes a copy of the CopyLicTblInfo that PopulateLicInfoListView stored on the
                ' item.
                Me.m_CopyLicTbl = CType(lvi.Tag, CopyLicTblInfo)

                TabControl1.SelectedTab = TabControl1.TabPages("InternetProcess")
                Timer2.Enabled = True
            ElseIf currentTabTitle = "TelephoneProcess" Then

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NextButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses the forward path by page title. Pages without a branch here leave the selection
    ''' unchanged.
    ''' </summary>
    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click

        Dim currentTabTitle As String = Me.TabControl1.SelectedTab.Title

        If currentTabTitle = "UserDetailsInput" Then
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("KeyInput")
        ElseIf currentTabTitle = "Start" Then
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("UserDetailsInput")
        ElseIf currentTabTitle = "TelephoneProcess" Then
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("Start")
        ElseIf currentTabTitle = "End" Then
            ' The Internet route returns to Start rather than InternetProcess, so a retry passes
            ' through Next again and re-arms Timer1.
            If Me.InternetRadioButton.Checked = True Then
                Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("Start")
            ElseIf Me.TelephoneRadioButton.Checked = True Then
                Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("TelephoneProcess")
            End If
        ElseIf currentTabTitle = "ResetTrial" Then
            ' Returning to KeyInput makes SelectionChanged re-evaluate GracePeriodLeft for the
            ' Reset Trial button.
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages("KeyInput")
        End If

    End Sub

    ''' <summary>
    ''' Runs the first activation query against the server, interprets the status string, and ends
    ''' on either the End page or the MultiLic page.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Try

            ' Disabling the timer first makes it one-shot: each Next on the Start page runs
            ' exactly one check.
            Timer1.Enabled = False
            Dim onlineActClient As New clsOnlineActivationClient
            onlineActClient.ProgressBar1 = ProgressBar1
            Dim piracy As New clsPiracy
            piracy.AppPath = m_AppPath

            ' The same serial numbers are sent to the server and kept on the clsQueryResult
            ' instance.
            Dim SerialNumbers As String = piracy.GetSerialNumbers(m_PSettingsINI.EditionCode, m_PSettingsINI.ProductTitle)

            ' Progress milestones: 30 after the serials are gathered, 60 after the server answers,
            ' 80 after the reply is saved, and 100 before the pause and the page switch.
            ProgressBar1.Value = 30

            ' A False return skips all reply handling and ends with the generic failure message.
            If onlineActClient.CheckActivation( _
                m_PSettingsINI.ProductKey, _
                m_PSettingsINI.ProductTitle, _
                m_PSettingsINI.EditionCode, _
                SerialNumbers, _
                m_PSettingsINI.UserEmail, _
                m_PSettingsINI.UserFName, _
                m_PSettingsINI.UserSName, _
                False, _
                "" _
                ) = True Then

                ProgressBar1.Value = 60

                ' A True return with an empty reply is also treated as a failure.
                If String.IsNullOrEmpty(onlineActClient.QueryResultXML) = False Then

                    ' A fresh instance replaces any earlier one. It carries the serials, computer
                    ' name, user details and settings for ProcessQResult and StoreServerInfo.
                    m_QueryResultInst = New clsQueryResult
                    m_QueryResultInst.SerialNumbers = SerialNumbers
                    m_QueryResultInst.ComputerName = My.Computer.Name
                    m_QueryResultInst.UserEmail = m_PSettingsINI.UserEmail
                    m_QueryResultInst.UserFName = m_PSettingsINI.UserFName
                    m_QueryResultInst.UserSName = m_PSettingsINI.UserSName
                    m_QueryResultInst.PSettingsINI = m_PSettingsINI

                    m_QueryResultInst.xmlDoc.LoadXml(onlineActClient.QueryResultXML)

                    ' Each known status string maps to its own message. Any unrecognised string
                    ' falls through to "Failed to activate!".
                    Dim Result As String = m_QueryResultInst.ProcessQResult()
                    If Result = "ProdKeyNotExist" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "Product key is not valid!"
                    ElseIf Result = "ProdEditionNotMatch" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "Either product title or product edition does not match the license information bound to this product key."
                    ElseIf Result = "Activated" Then

                        ' For evaluation settings the last 10 characters are dropped before the
                        ' version check. For example, "Foo 2012 Evaluation" trims to "Foo 2012",
                        ' then "2012" parses, so the message names "Foo ". Because both steps
                        ' share one Catch, a failure in the first step also skips the version
                        ' strip.
                        Dim ProdTitleTmp As String = m_PSettingsINI.ProductTitle.Trim

                        Dim ProdTitleHasVerID As Boolean = True

                        Try
                            If m_PSettingsINI.Evaluation.Trim.ToLower = "yes" Then
                                ProdTitleTmp = ProdTitleTmp.Substring(0, ProdTitleTmp.Trim.Length - 10).Trim
                            End If

                            Dim tmpWholeInt As Short = Convert.ToInt16(Strings.Right(ProdTitleTmp, 4))
                        Catch ex As Exception
                            ProdTitleHasVerID = False
                        End Try

                        If ProdTitleHasVerID = True Then
                            ProdTitleTmp = ProdTitleTmp.Substring(0, ProdTitleTmp.Trim.Length - 4)
                        End If

                        ' Activated is recorded before StoreServerInfo runs. A False return from
                        ' it throws into the Catch below, which skips the switch to the End page.
                        m_ActivationResult = clsActivation.ActivationResultStatus.Activated
                        ResultLabel.Text = "Congratulations!" & vbCrLf & vbCrLf & "Your copy of " & ProdTitleTmp & " is activated."
                        If m_QueryResultInst.StoreServerInfo(False) = False Then
                            Throw New System.Exception("Failed to store server information.")
                        End If
                    ElseIf Result = "AllLicenseTakenOrExpired" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "All the numbers of the license are in use or have expired!"
                    ElseIf Result = "LicNotAssigned" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "No license has been assigned to this product key!"
                    ElseIf Result = "OutOfDateRange" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "No license is available!"
                    ElseIf Result = "SubsExpired" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "Subscription has already expired!"
                    ElseIf Result = "MultiLicGroup" Then
                        ' The several-licence case saves the reply, fills the list and moves to
                        ' MultiLic. Exit Sub bypasses the End page, while the Finally still
                        ' re-enables Cancel.
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ' The file is overwritten on every query and is also loaded into
                        ' WebBrowser1.
                        m_QueryResultInst.xmlDoc.Save(m_AppPath & "\QueryResultXML.xml")
                        Me.WebBrowser1.Navigate(m_AppPath & "\QueryResultXML.xml")
                        ProgressBar1.Value = 80
                        PopulateLicInfoListView(m_QueryResultInst.xmlDoc)
                        ProgressBar1.Value = 100
                        ' Holds the UI thread for two seconds with the bar full before the page
                        ' changes.
                        Threading.Thread.Sleep(2000)
                        TabControl1.SelectedTab = TabControl1.TabPages("MultiLic")
                        Exit Sub
                    Else
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "Failed to activate!"
                    End If

                    ' Every status other than MultiLicGroup saves the reply here.
                    m_QueryResultInst.xmlDoc.Save(m_AppPath & "\QueryResultXML.xml")
                    Me.WebBrowser1.Navigate(m_AppPath & "\QueryResultXML.xml")
                    ProgressBar1.Value = 80

                Else
                    m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                    ResultLabel.Text = "Failed to activate!"
                    ProgressBar1.Value = 80
                End If

            Else
                ProgressBar1.Value = 60
                m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                ResultLabel.Text = "Failed to activate!"
            End If

            ProgressBar1.Value = 100
            Threading.Thread.Sleep(2000)
            TabControl1.SelectedTab = TabControl1.TabPages("End")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            CancellButton.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the licence list from the LicenseInfo elements directly under the reply's root.
    ''' Each item shows a purchase-to-expiry range in the current culture's short date format. A
    ''' missing element makes SelectSingleNode return Nothing, and a non-numeric or impossible date
    ''' throws. Either exception propagates to the Catch in Timer1_Tick.
    ''' </summary>
    Private Sub PopulateLicInfoListView(ByVal XmlDoc As Xml.XmlDocument)

        Dim lvi As ListViewItem

        Dim rootNode As Xml.XmlElement = XmlDoc.DocumentElement
        Dim LicInfoNodes As Xml.XmlNodeList = rootNode.SelectNodes("LicenseInfo")

        ' Cleared so that repeated queries do not stack duplicate rows.
        LicInfoListView.Items.Clear()

        Dim node As Xml.XmlNode

        Dim dayStr As String
        Dim monthStr As String
        Dim yearStr As String
        Dim purchasingDate As Date
        Dim subsExpiDate As Date

        ' One local is reused for every row. Each Tag assignment boxes its own copy, so the rows
        ' never share values.
        Dim LicInfo As CopyLicTblInfo

        For i As Integer = 0 To LicInfoNodes.Count - 1
            node = LicInfoNodes.Item(i)

            LicInfo.CopyLicTableName = node.SelectSingleNode("CopyLicTableName").InnerText
            LicInfo.CopyLicenseID = node.SelectSingleNode("CopyLicenseID").InnerText
            LicInfo.LicInfoID = CInt(node.SelectSingleNode("LicInfoID").InnerText)

            'Purchasing Date
            dayStr = node.SelectSingleNode("PurchasingDate/Day").InnerText
            monthStr = node.SelectSingleNode("PurchasingDate/Month").InnerText
            yearStr = node.SelectSingleNode("PurchasingDate/Year").InnerText
            purchasingDate = New Date(CInt(yearStr), CInt(monthStr), CInt(dayStr))

            'Subscription Expiry Date
            dayStr = node.SelectSingleNode("SubsExpiryDate/Day").InnerText
            monthStr = node.SelectSingleNode("SubsExpiryDate/Month").InnerText
            yearStr = node.SelectSingleNode("SubsExpiryDate/Year").InnerText
            subsExpiDate = New Date(CInt(yearStr), CInt(monthStr), CInt(dayStr))

            lvi = LicInfoListView.Items.Add(purchasingDate.ToShortDateString & " - " & subsExpiDate.ToShortDateString, 6)
            lvi.Tag = LicInfo
            lvi.Checked = False
        Next

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the new state applies, so the item being ticked is not yet in
    ''' CheckedItems. Unticking everything that is listed there leaves the new item as the only
    ''' tick. For example, with A ticked and the user ticking B, A is unticked, which raises an
    ''' Unchecked event that does nothing here, and then B becomes ticked.
    ''' </summary>
    Private Sub LicInfoListView_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LicInfoListView.ItemCheck

        If e.NewValue = CheckState.Checked Then
            Dim lvi As ListViewItem
            For i As Integer = 0 To LicInfoListView.CheckedItems.Count - 1
                lvi = LicInfoListView.CheckedItems(i)
                lvi.Checked = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Clears any row selection as soon as it happens, so the choice is made only through the
    ''' checkboxes.
    ''' </summary>
    Private Sub LicInfoListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicInfoListView.SelectedIndexChanged

        For i As Integer = 0 To LicInfoListView.SelectedItems.Count - 1
            LicInfoListView.SelectedItems(i).Selected = False
        Next

    End Sub

    ''' <summary>
    ''' Second phase: activates the licence the user ticked and reuses m_QueryResultInst from
    ''' Timer1_Tick for the second reply. Its progress and page flow match Timer1_Tick.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Try

            Timer2.Enabled = False
            Dim onlineActClient As New clsOnlineActivationClient
            onlineActClient.ProgressBar1 = ProgressBar1
            Dim piracy As New clsPiracy
            piracy.AppPath = m_AppPath

            Dim SerialNumbers As String = piracy.GetSerialNumbers(m_PSettingsINI.EditionCode, m_PSettingsINI.ProductTitle)

            ProgressBar1.Value = 30

            If onlineActClient.ActivateTheLicense( _
                m_CopyLicTbl.CopyLicTableName, _
                m_CopyLicTbl.CopyLicenseID, _
                m_CopyLicTbl.LicInfoID, _
                SerialNumbers, _
                m_PSettingsINI.UserEmail, _
                m_PSettingsINI.UserFName, _
                m_PSettingsINI.UserSName _
                ) = True Then

                ProgressBar1.Value = 60

                If String.IsNullOrEmpty(onlineActClient.QueryResultXML) = False Then

                    ' The reply goes into XmlDoc2, leaving the first reply in xmlDoc untouched
                    ' until the merge below.
                    m_QueryResultInst.XmlDoc2.LoadXml(onlineActClient.QueryResultXML)

                    Dim Result As String = m_QueryResultInst.Process2ndQResult()
                    If Result = "Activated" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.Activated
                        ' Unlike Timer1_Tick, this message uses the full ProductTitle without
                        ' removing the version or evaluation suffix.
                        ResultLabel.Text = "Congratulations!" & vbCrLf & vbCrLf & "Your copy of " & m_PSettingsINI.ProductTitle & " is activated."
                        ' UpdateXmlDocWithXmlDoc2 runs before StoreServerInfo, and the file saved
                        ' below is xmlDoc.
                        m_QueryResultInst.UpdateXmlDocWithXmlDoc2()
                        If m_QueryResultInst.StoreServerInfo(False) = False Then
                            Throw New System.Exception("Failed to store server information.")
                        End If
                    ElseIf Result = "AllLicenseTakenOrExpired" Then
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "All the number of license are in use or expired!"
                    Else
                        m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                        ResultLabel.Text = "Failed to activate!"
                    End If

                    m_QueryResultInst.xmlDoc.Save(m_AppPath & "\QueryResultXML.xml")
                    Me.WebBrowser1.Navigate(m_AppPath & "\QueryResultXML.xml")
                    ProgressBar1.Value = 80

                Else
                    m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                    ResultLabel.Text = "Failed to activate!"
                    ProgressBar1.Value = 80
                End If

            Else
                ProgressBar1.Value = 60
                m_ActivationResult = clsActivation.ActivationResultStatus.NonActivated
                ResultLabel.Text = "Failed to activate!"
            End If

            ProgressBar1.Value = 100
            Threading.Thread.Sleep(2000)
            TabControl1.SelectedTab = TabControl1.TabPages("End")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Timer2_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            CancellButton.Enabled = True
        End Try

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' Shows the last five characters of the volume serial's text, which the user quotes to obtain
    ''' a reset code. For example, "1234567890" gives "67890", and a shorter value is shown whole.
    ''' </summary>
    Private Sub ResetTrialButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetTrialButton.Click

        Dim piracy As New clsPiracy
        piracy.AppPath = m_AppPath

        UniqueKeyTextBox.Text = Strings.Right(piracy.GetVolumeSerial().ToString, 5)

        TabControl1.SelectedTab = TabControl1.TabPages("ResetTrial")

    End Sub

    ''' <summary>
    ''' Compares the typed code with the one clsPiracy computes locally. It permits one reset,
    ''' recorded as "Grace Period Reset" in the settings INI section named
    ''' "&lt;ProductTitle&gt;_&lt;EditionCode&gt;".
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click

        Try
            Label32.Visible = False

            Dim sResetCodeInput As String = Trim(ResetTextBox.Text)
            Dim sResetCode As String

            If String.IsNullOrEmpty(sResetCodeInput) Then
                ResetTextBox.Text = String.Empty
                ResetTextBox.Focus()
                Label32.Text = "Please, type reset code."
                Label32.Visible = True
                Exit Sub
            End If

            Dim piracy As New clsPiracy
            ' AppTitle and AppPath are both set before GetResetCodeFinal is called.
            piracy.AppTitle = m_PSettingsINI.ProductTitle
            piracy.AppPath = m_AppPath
            sResetCode = piracy.GetResetCodeFinal

            ' The comparison ignores case, because both sides are upper-cased.
            If sResetCodeInput.ToUpper = sResetCode.ToUpper Then
                ' Any stored value that trims and upper-cases to "YES" blocks a second reset. A
                ' missing key reads as the String.Empty default, so the reset is allowed.
                If Trim(INIAcc.INIRead(m_PSettingsINI.hdnPSettingsINIPath, m_PSettingsINI.ProductTitle & "_" & m_PSettingsINI.EditionCode, "Grace Period Reset", String.Empty)).ToUpper = "YES" Then
                    ResetTextBox.Text = String.Empty
                    ResetTextBox.Focus()
                    Label32.Text = "Trial Period has already been reset once before." & vbCrLf & vbCrLf & _
                        "If you would like to purchase the product" & vbCrLf & "please contact BRADANOR."
                    Label32.Visible = True
                    Exit Sub
                Else
                    ' Both grace values come from "Original Grace Period". If that key is empty,
                    ' CInt throws before the flag is written below, so a failed read leaves the
                    ' reset unused.
                    m_PSettingsINI.GracePeriod = CInt(Trim(INIAcc.INIRead(m_PSettingsINI.hdnPSettingsINIPath, m_PSettingsINI.ProductTitle & "_" & m_PSettingsINI.EditionCode, "Original Grace Period", String.Empty)))
                    m_PSettingsINI.GracePeriodLeft = CInt(Trim(INIAcc.INIRead(m_PSettingsINI.hdnPSettingsINIPath, m_PSettingsINI.ProductTitle & "_" & m_PSettingsINI.EditionCode, "Original Grace Period", String.Empty)))
                    ' The first-run date is set to the current time, alongside the restored grace
                    ' period values.
                    m_PSettingsINI.FirstRunDate = Date.Now
                    INIAcc.INIWrite(m_PSettingsINI.hdnPSettingsINIPath, m_PSettingsINI.ProductTitle & "_" & m_PSettingsINI.EditionCode, "Grace Period Reset", "Yes")

                    ' Lets the caller distinguish a restored trial from an activation.
                    m_ActivationResult = clsActivation.ActivationResultStatus.InGracePeriod

                    Label32.Text = "Congratulations!" & vbCrLf & vbCrLf & _
                        "Trial Period reset successfully."
                    Label32.Visible = True
                    ' Locks the page after success so that the reset cannot be repeated in this
                    ' session. Cancel, relabelled OK, is the only way out.
                    ResetTextBox.ReadOnly = True
                    ResetButton.Enabled = False
                    BackButton.Visible = False
                    NextButton.Visible = False
                    CancellButton.Text = "OK"
                End If
            Else
                ' A wrong code stays in the box so it can be corrected.
                ResetTextBox.Focus()
                Label32.Text = "Incorrect Reset Code."
                Label32.Visible = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ResetButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
End Class
