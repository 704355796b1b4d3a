''' <summary>
''' Covers the settings layer without a full start. Properties are written, saved and read back from
''' the encrypted settings. INIAccess edits are checked line by line and its reads checked against
''' defaults. The file encryption round trip and its failure cases are checked, and so is the
''' month-by-month shifting of run counts. Each test works in a TestApp folder that is disposed at
''' the end.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsWrittenThroughPropertiesReadBack()
        Using app As New TestApp()
            ' clsActivation is created here only to reach its PSettingsINI; InitializeProductInfo
            ' is not called.
            Dim settings As clsPSettingsINI = New clsActivation(app.Folder, TestApp.SettingsName).PSettingsINI
            Assert.True(settings.DecryptPSINI())
            settings.GracePeriod = 12
            settings.LastRunDate = New Date(2026, 3, 5)
            settings.EncryptPSINI(True)

            Assert.True(settings.DecryptPSINI())
            Assert.Equal(12, settings.GracePeriod)
            Assert.Equal(New Date(2026, 3, 5), settings.LastRunDate)
            ' Keys that were never written are expected to read as "" for text and Nothing for
            ' dates.
            Assert.Equal("", settings.ProductKey)
            Assert.Equal(Nothing, settings.FirstRunDate)
            settings.EncryptPSINI(False)
        End Using
    End Sub

    <Fact>
    Public Sub IniWriteKeepsOtherLinesAndAddsWhatIsMissing()
        Using app As New TestApp()
            Dim file As String = Path.Combine(app.Folder, "a.ini")
            Dim ini As New INIAccess
            ' The integer 1 is converted to the text "1" when it is passed as the value.
            ini.INIWrite(file, "One", "A", 1)
            Assert.Equal("[One]|A=1", String.Join("|", IO.File.ReadAllLines(file)))

            IO.File.WriteAllText(file, "; note" & vbCrLf & "[One]" & vbCrLf & "A=1" & vbCrLf & vbCrLf & "[Two]" & vbCrLf & "B = ""x y"" " & vbCrLf)
            ' "one"/"a" matches [One] A=1 regardless of case, and the line becomes "a=2" with the
            ' casing passed. C=3 is inserted after it, before the blank line. [Three] D=4 is added
            ' at the end, and the comment and [Two] lines stay untouched.
            ini.INIWrite(file, "one", "a", "2")
            ini.INIWrite(file, "ONE", "C", "3")
            ini.INIWrite(file, "Three", "D", "4")
            Assert.Equal("; note|[One]|a=2|C=3||[Two]|B = ""x y"" |[Three]|D=4", String.Join("|", IO.File.ReadAllLines(file)))
            ' The surrounding spaces and one pair of quotes are removed: ` "x y" ` reads as x y.
            Assert.Equal("x y", ini.INIRead(file, "two", "b", "none"))
            Assert.Equal("none", ini.INIRead(file, "Two", "A", "none"))
            Assert.Equal("none", ini.INIRead(file, "Four", "A", "none"))
            Assert.Equal("none", ini.INIRead(Path.Combine(app.Folder, "missing.ini"), "One", "A", "none"))
        End Using
    End Sub

    <Fact>
    Public Sub EncryptedSettingsDecryptToTheSameBytes()
        Using app As New TestApp()
            Dim plain As String = Path.Combine(app.Folder, "plain.ini")
            Dim encrypted As String = Path.Combine(app.Folder, "enc.dat")
            Dim decrypted As String = Path.Combine(app.Folder, "dec.ini")
            File.WriteAllText(plain, TestApp.SampleSettings)

            Assert.True(clsCommonMod.EncryptFile(plain, encrypted))
            Dim cipher As String = File.ReadAllText(encrypted)
            ' The ciphertext is expected to be uppercase hex only, with no plain text showing
            ' through.
            Assert.Matches("^[0-9A-F]+$", cipher)
            Assert.DoesNotContain("Ledger", cipher)
            Assert.True(clsCommonMod.DecryptFile(encrypted, decrypted))
            Assert.Equal(File.ReadAllBytes(plain), File.ReadAllBytes(decrypted))

            ' A plain INI file is not hex ciphertext, so decrypting it must fail.
            Assert.False(clsCommonMod.DecryptFile(plain, decrypted))
            ' The last 32 hex digits, which are the last 16 bytes, are replaced, and decrypting is
            ' expected to fail.
            File.WriteAllText(encrypted, cipher.Substring(0, cipher.Length - 32) & "00112233445566778899AABBCCDDEEFF")
            Assert.False(clsCommonMod.DecryptFile(encrypted, decrypted))
        End Using
    End Sub

    <Fact>
    Public Sub RunsAreCountedPerMonthAndShifted()
        Using app As New TestApp()
            Dim activation As New clsActivation(app.Folder, TestApp.SettingsName)
            Dim settings As clsPSettingsINI = activation.PSettingsINI
            Assert.True(settings.DecryptPSINI())
            ' Starting from empty slots: 5 Dec 2026 shifts and sets M1 to 12/2026 with 1 run, and
            ' 20 Dec raises that to 2. Then 3 Jan 2027 shifts again, giving M2 = 12/2026 with 2
            ' runs, M1 = 1/2027 with 1 run, and M3 the empty slot moved down.
            activation.RecordProgramRunStats(New Date(2026, 12, 5))
            activation.RecordProgramRunStats(New Date(2026, 12, 20))
            activation.RecordProgramRunStats(New Date(2027, 1, 3))

            Assert.Equal({"1", "2027", "1"}, {settings.M1Month, settings.M1Year, settings.M1Runs})
            Assert.Equal({"12", "2026", "2"}, {settings.M2Month, settings.M2Year, settings.M2Runs})
            Assert.Equal({"", "", ""}, {settings.M3Month, settings.M3Year, settings.M3Runs})
            settings.EncryptPSINI(False)
        End Using
    End Sub
End Class
