' A temporary installation: an app folder holding the encrypted settings file, and a folder that
' stands for the Windows folder (SystemRoot) where the companion grace-period file is kept.
Public Class TestApp
    Implements IDisposable

    Public Const SettingsName As String = "settings.dat"
    Public Const SampleSettings As String =
        "[Application Info]" & vbCrLf &
        "Product Title=Ledger Plus" & vbCrLf &
        "Edition Code=PRO" & vbCrLf &
        "Professional=PRO" & vbCrLf &
        "Enterprise=ENT" & vbCrLf &
        "Consultant=CON" & vbCrLf &
        "ConsultantAuthor=CNA" & vbCrLf &
        "Grace Period=30" & vbCrLf &
        "Evaluation=No" & vbCrLf &
        "PmShell=No" & vbCrLf &
        "[etc]" & vbCrLf &
        "DiffInDays=0" & vbCrLf &
        "Year Version=2015" & vbCrLf &
        "Active Profiles=1" & vbCrLf

    Public ReadOnly Folder As String
    Private ReadOnly m_Plain As String

    ''' <summary>Installs the settings given in plain text (the sample when none).</summary>
    Public Sub New(Optional ByVal plainSettings As String = SampleSettings)
        Folder = Path.Combine(Path.GetTempPath(), "sollarex-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "Windows"))
        Environment.SetEnvironmentVariable("SystemRoot", Path.Combine(Folder, "Windows"))
        m_Plain = plainSettings
        Reinstall()
    End Sub

    ''' <summary>Writes the encrypted settings file anew, as the installer does.</summary>
    Public Sub Reinstall()
        Dim plainPath As String = Path.Combine(Folder, "plain.ini")
        File.WriteAllText(plainPath, m_Plain)
        Assert.True(clsCommonMod.EncryptFile(plainPath, Path.Combine(Folder, SettingsName)))
        File.Delete(plainPath)
    End Sub

    ''' <summary>A started clsActivation, as a host creates it; a label runs the first-run set-up.</summary>
    Public Function Start(Optional ByVal prodType As String = "", Optional ByVal withLabel As Boolean = True) As clsActivation
        Dim activation As New clsActivation(Folder, SettingsName)
        activation.GbProdType = prodType
        Assert.True(activation.InitializeProductInfo(If(withLabel, New Label, Nothing)))
        Return activation
    End Function

    Public Sub WriteRubbishIni(ByVal versionCode As String)
        File.WriteAllText(Path.Combine(Folder, "Rubbish.ini"), "[Application]" & vbCrLf & "VersionCode=" & versionCode & vbCrLf)
    End Sub

    ''' <summary>Runs the action on the first form of type T that shows, then closes that form.</summary>
    Public Shared Function WhenShown(Of T As Form)(ByVal action As Action(Of T)) As Timer
        Dim poll As New Timer With {.Interval = 100}
        AddHandler poll.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is T AndAlso f.Visible Then
                        poll.Stop()
                        action(CType(f, T))
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        poll.Start()
        Return poll
    End Function

    ''' <summary>Pumps the message loop until the condition holds or the time runs out.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
