''' <summary>
''' Tests that drive the activation wizard page by page, the way a user would, by filling its text
''' boxes and clicking its buttons, then checking which page is selected and what the labels say.
''' ShowWizard builds the form from a started clsActivation and its decrypted settings, so each test
''' begins on the first page a host would show. Every test gets its own TestApp temporary folder,
''' and the Using block disposes the wizard and the folder together.
''' </summary>
Public Class WizardTests

    ''' <summary>Shows the wizard as CheckActivationStatus(True) sets it up, without the modal loop.</summary>
    Private Shared Function ShowWizard(ByVal app As TestApp) As frmActivationWizard
        ' Start runs InitializeProductInfo with a label, so the first-run set-up has already
        ' happened. DecryptPSINI must then succeed before the same settings object is handed to
        ' the wizard, and the assertion stops the test here if it fails.
        Dim activation As clsActivation = app.Start()
        Assert.True(activation.PSettingsINI.DecryptPSINI())
        Dim wizard As New frmActivationWizard With {.AppPath = app.Folder, .CurProdEditionName = activation.CurProdEditionName, .PSettingsINI = activation.PSettingsINI}
        ' Show is used rather than a modal dialog so the test keeps control of the thread.
        ' DoEvents lets pending messages, such as the form's Load, run before the pages are
        ' inspected.
        wizard.Show()
        Application.DoEvents()
        Return wizard
    End Function

    Private Shared Function Page(ByVal wizard As frmActivationWizard) As String
        ' Pages are identified by the selected tab's Title, which is what every assertion
        ' compares.
        Return wizard.TabControl1.SelectedTab.Title
    End Function

    Private Shared Sub EnterUserDetails(ByVal wizard As frmActivationWizard, ByVal email As String, ByVal first As String, ByVal surname As String)
        wizard.UEmailTextBox.Text = email
        wizard.UFNameTextBox.Text = first
        wizard.USNameTextBox.Text = surname
        ' All three fields are set before the click, so the wizard's own Next validation sees them
        ' exactly as a user would leave them.
        wizard.NextButton.PerformClick()
    End Sub

    <Fact>
    Public Sub WizardOpensOnKeyInputAndAsksForTheKey()
        Using app As New TestApp(), wizard As frmActivationWizard = ShowWizard(app)
            Assert.Equal("KeyInput", Page(wizard))
            Assert.True(wizard.TabControl1.TabPages("KeyInput").Visible)
            Assert.False(wizard.TabControl1.TabPages("Start").Visible)
            Assert.False(wizard.BackButton.Enabled)
            Assert.NotNull(wizard.PictureBox1.Image)

            ' With an empty key, Next does not advance: the warning appears and the page stays on
            ' KeyInput.
            wizard.NextButton.PerformClick()
            Assert.Equal("Please, type product key.", wizard.WarningLabel.Text)
            Assert.True(wizard.WarningLabel.Visible)
            Assert.Equal("KeyInput", Page(wizard))
        End Using
    End Sub

    <Fact>
    Public Sub UserDetailsAreCheckedInOrderAndBackReturnsFromEachPage()
        Using app As New TestApp(), wizard As frmActivationWizard = ShowWizard(app)
            ' The key has spaces around it. The test only requires that Next accepts it and moves
            ' on to UserDetailsInput.
            wizard.ProdKeyTextBox.Text = " ab12-cd34 "
            wizard.NextButton.PerformClick()
            Assert.Equal("UserDetailsInput", Page(wizard))
            wizard.BackButton.PerformClick()
            Assert.Equal("KeyInput", Page(wizard))
            wizard.NextButton.PerformClick()

            ' Each call fills one more field, and a lone space counts as empty. The message
            ' therefore steps through email, first name and surname in that order, and the page
            ' changes only when all three are set.
            EnterUserDetails(wizard, " ", "", "")
            Assert.Equal("Please, type email address.", wizard.Label25.Text)
            EnterUserDetails(wizard, "ann@example.org", " ", "")
            Assert.Equal("Please, type first name.", wizard.Label25.Text)
            EnterUserDetails(wizard, "ann@example.org", "Ann", "")
            Assert.Equal("Please, type surname.", wizard.Label25.Text)
            Assert.Equal("UserDetailsInput", Page(wizard))
            EnterUserDetails(wizard, "ann@example.org", "Ann", "Lee")
            Assert.Equal("Start", Page(wizard))
            wizard.BackButton.PerformClick()
            Assert.Equal("UserDetailsInput", Page(wizard))
        End Using
    End Sub

    <Fact>
    Public Sub InternetActivationWithAnUnknownKeyEndsOnItsMessage()
        Using app As New TestApp(), wizard As frmActivationWizard = ShowWizard(app)
            wizard.ProdKeyTextBox.Text = " ab12-cd34 "
            wizard.NextButton.PerformClick()
            EnterUserDetails(wizard, "ann@example.org", "Ann", "Lee")
            ' Next on Start begins the internet activation. The test pumps messages for up to 20
            ' seconds until the End page appears, instead of asserting at once.
            wizard.NextButton.PerformClick()
            Assert.True(TestApp.WaitFor(Function() Page(wizard) = "End"))

            Assert.Equal("Product key is not valid!", wizard.ResultLabel.Text)
            Assert.Equal(clsActivation.ActivationResultStatus.NonActivated, wizard.ActivationResult)
            Assert.Equal("Close", wizard.CancellButton.Text)
            ' The query result file is written into the app folder, which is deleted when TestApp
            ' is disposed.
            Assert.True(File.Exists(Path.Combine(app.Folder, "QueryResultXML.xml")))
            wizard.BackButton.PerformClick()
            Assert.Equal("Start", Page(wizard))
        End Using
    End Sub

    <Fact>
    Public Sub ResetTrialShowsUniqueKeyAndRefusesEmptyOrWrongCodes()
        ' With the grace period set to 0 in the settings, the test expects the reset-trial button
        ' to be shown.
        Using app As New TestApp(TestApp.SampleSettings.Replace("Grace Period=30", "Grace Period=0")),
              wizard As frmActivationWizard = ShowWizard(app)
            Assert.True(wizard.ResetTrialButton.Visible)
            wizard.ResetTrialButton.PerformClick()
            Assert.Equal("ResetTrial", Page(wizard))
            ' The expected unique key is the last five characters of the volume serial for the
            ' same folder. For example, a serial of 1234567890 gives 67890.
            Dim serial As String = New clsPiracy With {.AppPath = app.Folder}.GetVolumeSerial().ToString
            Assert.Equal(Strings.Right(serial, 5), wizard.UniqueKeyTextBox.Text)

            ' An empty reset code and a wrong one each get their own message, and neither changes
            ' ActivationResult from NonActivated.
            wizard.ResetButton.PerformClick()
            Assert.Equal("Please, type reset code.", wizard.Label32.Text)
            wizard.ResetTextBox.Text = "WRONG"
            wizard.ResetButton.PerformClick()
            Assert.Equal("Incorrect Reset Code.", wizard.Label32.Text)
            Assert.Equal(clsActivation.ActivationResultStatus.NonActivated, wizard.ActivationResult)

            ' Back from ResetTrial returns to KeyInput, not to Start.
            wizard.BackButton.PerformClick()
            Assert.Equal("KeyInput", Page(wizard))
        End Using
    End Sub
End Class
