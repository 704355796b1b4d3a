''' <summary>
''' Drives clsActivation through TestApp: each test prepares a temporary app folder, starts the
''' activation, and checks the edition, grace counters, nag screen text or serial numbers it
''' produces. Before reading settings the tests call DecryptPSINI, and afterwards they call
''' EncryptPSINI. They pass True after changing a value that must be kept, and False where they only
''' read. The nag screen's Label1 text is captured while CheckActivationStatus(False) runs, and the
''' serial test compares against the statvfs fsid of the current volume.
''' </summary>
Public Class ActivationTests

    <Fact>
    Public Sub CnProductTakesEditionAndTrialFromRubbishIni()
        Using app As New TestApp()
            ' The single code "pro-tu" is expected to set both the Professional edition and the
            ' trial user type, and the file is expected to be removed once read.
            app.WriteRubbishIni("pro-tu")
            Dim activation As clsActivation = app.Start("CN")

            Assert.False(File.Exists(Path.Combine(app.Folder, "Rubbish.ini")))
            Assert.Equal("Ledger Plus", activation.MyProdInfo.ProductTitle)
            Assert.Equal("Professional", activation.CurProdEditionName)
            Assert.Equal(clsActivation.CNAppType.TrialUser, activation.MyProdInfo.CNType)
            Assert.True(activation.PSettingsINI.DecryptPSINI())
            Assert.Equal(30, activation.PSettingsINI.GracePeriod)
            Assert.Equal("TU", activation.PSettingsINI.CNAppType)
            activation.PSettingsINI.EncryptPSINI(False)
        End Using
    End Sub

    <Fact>
    Public Sub ReinstallKeepsTheGraceAlreadyUsed()
        ' The sample's grace is lowered to 10 and 4 days are marked as left; after Reinstall, the
        ' new start must report 4, not a fresh 10.
        Using app As New TestApp(TestApp.SampleSettings.Replace("Grace Period=30", "Grace Period=10"))
            Dim settings As clsPSettingsINI = app.Start().PSettingsINI
            Assert.True(settings.DecryptPSINI())
            settings.GracePeriodLeft = 4
            settings.EncryptPSINI(True)

            app.Reinstall()
            settings = app.Start().PSettingsINI
            Assert.True(settings.DecryptPSINI())
            Assert.Equal(4, settings.GracePeriod)
            settings.EncryptPSINI(False)
        End Using
    End Sub

    <Fact>
    Public Sub PoliciesManualEditionsHaveTheirOwnNames()
        Using app As New TestApp(TestApp.SampleSettings.Replace("Ledger Plus", "Policies Manual 2012"))
            For Each edition As String() In {({"ENT", "Professional Gold"}), ({"CON", "Enterprise"}), ({"CNA", "Consultant"})}
                ' The file is written again before each Start, because a start is expected to
                ' consume it.
                app.WriteRubbishIni(edition(0))
                Assert.Equal(edition(1), app.Start(withLabel:=False).CurProdEditionName)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StartInGracePeriodShowsNagScreenWithDaysLeft()
        Using app As New TestApp()
            Dim activation As clsActivation = app.Start()
            Dim nagText As String = Nothing
            ' Label1's text is captured only within this Using scope, which covers the one
            ' CheckActivationStatus call.
            Using TestApp.WhenShown(Of frmNagScreen)(Sub(nag) nagText = nag.Label1.Text)
                Assert.Equal(clsActivation.ActivationResultStatus.InGracePeriod, activation.CheckActivationStatus(False))
            End Using
            Assert.Contains("within the next 30 days", nagText)
            Assert.True(activation.PSettingsINI.DecryptPSINI())
            Assert.Equal(30, activation.PSettingsINI.GracePeriodLeft)
            ' The first start is expected to record today as the first run date and to leave the
            ' full 30 days.
            Assert.Equal(Date.Today, activation.PSettingsINI.FirstRunDate)
            activation.PSettingsINI.EncryptPSINI(False)
        End Using
    End Sub

    <Fact>
    Public Sub EvaluationPastGracePeriodIsNotActivated()
        ' A first run 40 days back is past the 30-day grace, so an evaluation copy is expected to
        ' be refused with the expiry text.
        Dim firstRun As Date = Date.Today.AddDays(-40)
        Using app As New TestApp(TestApp.SampleSettings.Replace("Evaluation=No", "Evaluation=Yes") &
                                 "[Runs Info]" & vbCrLf & "First Run Day=" & firstRun.Day & vbCrLf & "First Run Month=" & firstRun.Month & vbCrLf & "First Run Year=" & firstRun.Year & vbCrLf)
            Dim activation As clsActivation = app.Start()
            Assert.True(activation.MyProdInfo.IsDemoVersion)
            Dim nagText As String = Nothing
            Using TestApp.WhenShown(Of frmNagScreen)(Sub(nag) nagText = nag.Label1.Text)
                Assert.Equal(clsActivation.ActivationResultStatus.NonActivated, activation.CheckActivationStatus(False))
            End Using
            Assert.StartsWith("Evaluation period already expired.", nagText)
        End Using
    End Sub

    <Fact>
    Public Sub NagScreenTextsAndTitle()
        Dim info As New clsActivation.ProdInfo With {.ProductTitle = "Ledger 2015 Evaluation", .IsDemoVersion = True}
        Using nag As New frmNagScreen With {.MyProdInfo = info, .DaysLeft = 1}
            nag.Show()
            ' For a demo title, the caption is expected to keep only the text before the year,
            ' trailing space included; the non-demo case below keeps the full title.
            Assert.Equal("Ledger ", nag.Text)
            Assert.StartsWith("Evaluation period terminates today. If you would like to purchase", nag.Label1.Text)
        End Using

        info = New clsActivation.ProdInfo With {.ProductTitle = "Ledger Plus", .IsDemoVersion = False}
        Using nag As New frmNagScreen With {.MyProdInfo = info, .DaysLeft = 1}
            nag.Show()
            Assert.Equal("Ledger Plus", nag.Text)
            Assert.StartsWith("Please activate the product by the end of the day if you have", nag.Label1.Text)
            Assert.Contains("Intrn   : +61 2 5550 0101", nag.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SerialNumbersAreBuiltOnTheVolumeSerial()
        Dim fs As New Mono.Unix.Native.Statvfs
        Assert.Equal(0, Mono.Unix.Native.Syscall.statvfs(".", fs))
        ' f_fsid is unsigned; GetBytes followed by ToInt64 copies its bits, so a value above
        ' Long.MaxValue becomes negative instead of overflowing.
        Dim volumeSerial As Long = BitConverter.ToInt64(BitConverter.GetBytes(fs.f_fsid), 0)

        Dim piracy As New clsPiracy With {.AppPath = Path.GetTempPath()}
        Dim unlockCode As String = piracy.GenerateUnlockCode("LP" & volumeSerial)
        ' For a volume serial of 1234, the expected text is "PRO-LP1234-" followed by the unlock
        ' code generated from "LP1234".
        Assert.Equal("PRO-LP" & volumeSerial & "-" & unlockCode, piracy.GetSerialNumbers("PRO", "Ledger Plus"))
        Assert.Equal(volumeSerial, piracy.GetVolumeSerial())
    End Sub
End Class
