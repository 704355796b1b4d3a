Imports System.IO
''' <summary>
''' Wraps one encrypted settings file. DecryptPSINI writes a plaintext copy to the temp folder, and
''' every property then reads or writes one key in that copy through INIAcc. EncryptPSINI writes the
''' copy back over the encrypted file and deletes it. Nearly every member throws unless DecryptPSINI
''' has succeeded and EncryptPSINI has not yet run, so callers must keep all access between those
''' two calls. GetSetAppInfoInINI gathers the values into a clsActivation.ProdInfo and reconciles
''' the grace period with a second file in the Windows folder.
''' </summary>
Public Class clsPSettingsINI
    ''' <summary>
    ''' Folder holding the encrypted settings file; EncryptedINIFilePath joins it to the file name
    ''' with a single backslash.
    ''' </summary>
    Private m_AppPath As String
    ''' <summary>
    ''' Name of the settings file. Besides forming the encrypted path, its name without extension is
    ''' encrypted to build the companion file's name, so changing it points the class at a different
    ''' companion record.
    ''' </summary>
    Private m_PSettingsINIFileName As String
    ''' <summary>
    ''' Optional label for progress text. When it is Nothing, GetSetAppInfoInINI skips the progress
    ''' messages and also the whole first-run grace-period block.
    ''' </summary>
    Private m_ProgLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Path of the current plaintext copy; Nothing or empty means no copy is open. DecryptPSINI
    ''' sets it, EncryptPSINI clears it, and the guard in nearly every property tests it.
    ''' </summary>
    Private m_DecryptedINIFilePath As String
    ''' <summary>
    ''' Product type that GetSetAppInfoInINI compares with "CN", ignoring case, to choose how the
    ''' version code is split and whether default grace periods apply. If it is never set, the
    ''' comparison fails and the non-CN path is taken.
    ''' </summary>
    Private _gbProdType As String
    ''' <summary>
    ''' Write-only; assign it before GetSetAppInfoInINI, because that method reads it but nothing in
    ''' this class sets it.
    ''' </summary>
    Public WriteOnly Property GbProdType() As String
        Set(ByVal value As String)
            _gbProdType = value
        End Set
    End Property
    ''' <summary>
    ''' Assign it before GetSetAppInfoInINI to get progress text and, just as important, to enable
    ''' the first-run grace handling that sits inside the label check.
    ''' </summary>
    Public WriteOnly Property ProgLabel() As System.Windows.Forms.Label
        Set(ByVal Value As System.Windows.Forms.Label)
            m_ProgLabel = Value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt from the constructor arguments on every read. DecryptPSINI reads from this path, and
    ''' EncryptPSINI and EncryptPSINI2 overwrite it.
    ''' </summary>
    Public ReadOnly Property EncryptedINIFilePath() As String
        Get
            Return m_AppPath & "\" & m_PSettingsINIFileName
        End Get
    End Property
    ''' <summary>
    ''' The only way callers see where the open plaintext copy lives; it is empty between
    ''' EncryptPSINI and the next DecryptPSINI.
    ''' </summary>
    Public ReadOnly Property DecryptedINIFilePath() As String
        Get
            Return m_DecryptedINIFilePath
        End Get
    End Property
    ''' <summary>
    ''' Name of the companion file in the Windows folder: the settings file name without extension,
    ''' DES-encrypted, hex-encoded, then given an ".ini" extension. Because it reads Evaluation it
    ''' needs the decrypted copy, and the key it picks, and so the file name, differs between
    ''' evaluation and other builds.
    ''' </summary>
    Public ReadOnly Property hdnPSettingsINIPath() As String
        Get
            ' Algorithm, encoding and key are set on Crypto before every call because the result
            ' is read back from Crypto.Content afterwards. The companion file is found again only
            ' if the same settings give the same text for the same name each time.
            Crypto.EncryptionAlgorithm = Crypto.Algorithm.DES
            Crypto.Encoding = Crypto.EncodingType.HEX
            ' ToUpper makes "yes" or "Yes" in the file select the evaluation key as well.
            If Evaluation.ToUpper = "YES" Then
                Crypto.Key = "<hidden-file-key-evaluation>"
            Else
                Crypto.Key = "<hidden-file-key>"
            End If
            ' A False result from EncryptString becomes an exception, which surfaces in whichever
            ' member asked for this path, such as the GracePeriodLeft setter or
            ' GetSetAppInfoInINI.
            If Not Crypto.EncryptString(System.IO.Path.GetFileNameWithoutExtension(m_PSettingsINIFileName)) Then
                Throw New System.Exception("Error occurred in encrypting string!")
            End If

            ' SystemRoot is read from the environment on each call, and the hex text is used
            ' directly as the file name.
            Return System.Environment.GetEnvironmentVariable("SystemRoot") & "\" & Crypto.Content & ".ini"

        End Get
    End Property
    ''' <summary>
    ''' Read-only title from "Application Info". The companion-file section name is built from it
    ''' and EditionCode, and an empty title makes GetSetAppInfoInINI fail its validation.
    ''' </summary>
    Public ReadOnly Property ProductTitle() As String
        Get
            ' This guard, repeated in nearly every property, turns access outside a
            ' DecryptPSINI/EncryptPSINI pair into an exception with a fixed message instead of a
            ' read from a missing temp path.
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Product Title", String.Empty))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Edition code from "Application Info". GetSetAppInfoInINI overwrites it from a version code
    ''' and then matches it against the four edition codes. It is also part of the companion-file
    ''' section name, so a new edition code starts a separate grace record there.
    ''' </summary>
    Public Property EditionCode() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Edition Code", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Application Info", "Edition Code", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' CN application type. Only the CN branch of GetSetAppInfoInINI writes it, storing it
    ''' upper-cased, and that method maps only the codes "NM", "TU" and "EU".
    ''' </summary>
    Public Property CNAppType() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "CNAppType", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Application Info", "CNAppType", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Professional, Enterprise, Consultant and ConsultantAuthor codes are what
    ''' GetSetAppInfoInINI compares EditionCode against. An absent key reads back as an empty string
    ''' after Trim.
    ''' </summary>
    Public ReadOnly Property Professional() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Professional", ""))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Read-only like Professional; if all four edition codes are empty, GetSetAppInfoInINI treats
    ''' the file as incomplete and returns False.
    ''' </summary>
    Public ReadOnly Property Enterprise() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Enterprise", ""))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Consultant code, compared third in GetSetAppInfoInINI, so it wins only when the Professional
    ''' and Enterprise codes do not match.
    ''' </summary>
    Public ReadOnly Property Consultant() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Consultant", ""))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Compared last; a code equal to an earlier edition's code never selects ConsultantAuthor.
    ''' </summary>
    Public ReadOnly Property ConsultantAuthor() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "ConsultantAuthor", ""))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Integer view of "Grace Period". The trimmed string goes through VB's implicit conversion, so
    ''' an empty or non-numeric value throws on read. The setter stores the number as plain decimal
    ''' text.
    ''' </summary>
    Public Property GracePeriod() As Integer
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Grace Period", String.Empty))
            End If
        End Get
        Set(ByVal value As Integer)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Application Info", "Grace Period", value.ToString)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike GracePeriod, an empty "Grace Period Left" reads as 0 instead of throwing; a
    ''' non-numeric value still throws in the implicit conversion.
    ''' </summary>
    Public Property GracePeriodLeft() As Integer
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                ' The key is read twice, once for the empty test and once for the value returned.
                If String.IsNullOrEmpty(Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Grace Period Left", String.Empty))) Then
                    Return 0
                Else
                    Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Grace Period Left", String.Empty))
                End If

            End If
        End Get
        Set(ByVal value As Integer)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                ' The setter writes the same value to the decrypted copy and to the companion
                ' file. The companion file keeps it in a section named title, underscore, edition,
                ' where GetSetAppInfoInINI reads it back on a first run.
                INIAcc.INIWrite(DecryptedINIFilePath, "Application Info", "Grace Period Left", value.ToString)
                ' Evaluating this line reads ProductTitle, EditionCode and hdnPSettingsINIPath, so
                ' it depends on the decrypted copy as well. It runs only after the copy has
                ' already received the new value.
                INIAcc.INIWrite(hdnPSettingsINIPath, ProductTitle & "_" & EditionCode, "Grace Period Left", value.ToString)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Raw "Evaluation" text. Callers compare it with "YES" after ToUpper, and hdnPSettingsINIPath
    ''' uses it to choose its key.
    ''' </summary>
    Public ReadOnly Property Evaluation() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "Evaluation", ""))
            End If
        End Get
    End Property
    ''' <summary>
    ''' True only when the trimmed value equals "Yes" ignoring case; an absent key or any other text
    ''' gives False.
    ''' </summary>
    Public ReadOnly Property PmShell() As Boolean
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                If String.Compare(Trim(INIAcc.INIRead(DecryptedINIFilePath, "Application Info", "PmShell", "")), "Yes", True) = 0 Then
                    Return True
                Else
                    Return False
                End If

            End If
        End Get
    End Property
    ''' <summary>
    ''' Product key under "Activation Info"; it is trimmed on read but written exactly as given.
    ''' </summary>
    Public Property ProductKey() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "Product Key", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "Product Key", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The activation day, month and year are written as three separate strings. This class has no
    ''' property that reads them back, so their format is whatever the caller writes.
    ''' </summary>
    Public WriteOnly Property ActivationDay() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "Activation Day", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Second part of the activation date, stored as a string under its own key.
    ''' </summary>
    Public WriteOnly Property ActivationMonth() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "Activation Month", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last part of the activation date; the three parts are written independently, so a caller
    ''' that sets only some of them leaves the others unchanged.
    ''' </summary>
    Public WriteOnly Property ActivationYear() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "Activation Year", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' First of three parts of the subscription expiry. SubsExpDate reads the parts back with CInt,
    ''' so each must be numeric text for that read to succeed.
    ''' </summary>
    Public WriteOnly Property SubsExpDay() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "Subs Exp Day", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Expiry month as text; SubsExpDate passes it to the Date constructor, so it must be between 1
    ''' and 12.
    ''' </summary>
    Public WriteOnly Property SubsExpMonth() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "Subs Exp Month", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Expiry year as text; combined with the day and month in SubsExpDate.
    ''' </summary>
    Public WriteOnly Property SubsExpYear() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "Subs Exp Year", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the expiry from three keys. When any part is empty it returns Nothing, which for
    ''' Date means the default value, so callers must compare with Nothing or Date.MinValue rather
    ''' than test for null.
    ''' </summary>
    Public ReadOnly Property SubsExpDate() As Date
        Get
            Dim strDay As String, strMonth As String, strYear As String
            Dim dteFirstRun As Date

            ' Here the guard's exception is caught below, so a missing decryption shows a message
            ' box and yields the default date instead of reaching the caller.
            Try
                If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                    Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
                Else
                    strDay = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "Subs Exp Day", ""))
                    strMonth = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "Subs Exp Month", ""))
                    strYear = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "Subs Exp Year", ""))
                    ' A date is built only when all three parts are non-empty; a partly written
                    ' date counts as absent.
                    If Not String.IsNullOrEmpty(strDay) And Not _
                    String.IsNullOrEmpty(strMonth) And _
                    Not String.IsNullOrEmpty(strYear) Then
                        ' CInt rejects non-numeric text, and the Date constructor rejects
                        ' out-of-range parts, such as month 13 or day 30 with month 2. Both
                        ' failures land in the Catch, which shows the error and returns the
                        ' default date.
                        dteFirstRun = New Date(CInt(strYear), CInt(strMonth), CInt(strDay))
                        Return dteFirstRun
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in GetSubsExpDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Serial numbers kept as one string; this class applies no separator or format to it.
    ''' </summary>
    Public Property SerialNumbers() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "SerialNumbers", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "SerialNumbers", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Write-only computer name under "Activation Info"; nothing in this class reads it back.
    ''' </summary>
    Public WriteOnly Property ComputerName() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "ComputerName", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Contact email under "Activation Info", trimmed on read.
    ''' </summary>
    Public Property UserEmail() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "User Email", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "User Email", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' First name, stored with the same trim-on-read, write-as-given handling as the other user
    ''' fields.
    ''' </summary>
    Public Property UserFName() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "User FName", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "User FName", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Surname under "Activation Info", beside UserFName.
    ''' </summary>
    Public Property UserSName() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Activation Info", "User SName", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Activation Info", "User SName", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Subscription flag stored as raw text; this class does not interpret it.
    ''' </summary>
    Public Property SubsBased() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Subs Based", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Subs Based", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Subscription length as write-only text under "Subscription Info".
    ''' </summary>
    Public WriteOnly Property SubsPeriod() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Subs Period", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Warning period as text; any conversion to a number is left to the caller.
    ''' </summary>
    Public Property WarningPeriod() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Warning Period", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Warning Period", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Run permission stored as text, with no interpretation in this class.
    ''' </summary>
    Public Property AllowtoRun() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Allow to Run", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Allow to Run", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Run limit as text. RunsUsed holds the count, also as a string, so any comparison between
    ''' them needs conversion by the caller.
    ''' </summary>
    Public Property NoofRuns() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "No of Runs", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "No of Runs", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Time-zone text for run counting, stored as given.
    ''' </summary>
    Public Property RunsTimeZone() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Runs Time Zone", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Runs Time Zone", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as text; the caller decides how it is interpreted.
    ''' </summary>
    Public Property TerminateAfterSubsExpiry() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Terminate After Subs Expiry", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Terminate After Subs Expiry", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Warning text kept in the settings file and returned trimmed.
    ''' </summary>
    Public Property WarningMsg() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Warning Msg", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Warning Msg", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Final warning text, with the same trimming as WarningMsg.
    ''' </summary>
    Public Property FinalWarningMsg() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Final Warning Msg", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Final Warning Msg", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Expiry message text under "Subscription Info".
    ''' </summary>
    Public Property SubsExpMsg() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Subscription Info", "Subs Exp Msg", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Subscription Info", "Subs Exp Msg", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date of the last update check, split across three "Update Info" keys. GetSetAppInfoInINI
    ''' hands it to its caller as LastUpdateCheckDate.
    ''' </summary>
    Public Property UpdateCheckDate() As Date
        Get
            Dim strDay As String, strMonth As String, strYear As String
            Dim dteUpdateCheck As Date

            Try
                If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                    Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
                Else
                    strDay = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Update Info", "Update Check Day", ""))
                    strMonth = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Update Info", "Update Check Month", ""))
                    strYear = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Update Info", "Update Check Year", ""))
                    If Not String.IsNullOrEmpty(strDay) And Not _
                    String.IsNullOrEmpty(strMonth) And _
                    Not String.IsNullOrEmpty(strYear) Then
                        dteUpdateCheck = New Date(CInt(strYear), CInt(strMonth), CInt(strDay))
                        Return dteUpdateCheck
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in UpdateCheckDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return Nothing
            End Try
        End Get
        Set(ByVal value As Date)
            ' Errors in the setter, including the missing-decryption guard, are shown in a message
            ' box and swallowed, so the caller cannot tell that the write failed.
            Try
                If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                    Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
                Else
                    ' Comparing with Nothing tests for the default Date, so assigning Nothing
                    ' blanks all three keys, which the getter then reads back as Nothing. Any
                    ' other value is stored as bare integers: day 5 and month 3 become "5" and
                    ' "3", which the getter's CInt reads back unchanged.
                    If value = Nothing Then
                        'clear
                        INIAcc.INIWrite(DecryptedINIFilePath, "Update Info", "Update Check Day", "")
                        INIAcc.INIWrite(DecryptedINIFilePath, "Update Info", "Update Check Month", "")
                        INIAcc.INIWrite(DecryptedINIFilePath, "Update Info", "Update Check Year", "")
                    Else
                        'set update check date
                        INIAcc.INIWrite(DecryptedINIFilePath, "Update Info", "Update Check Day", value.Day)
                        INIAcc.INIWrite(DecryptedINIFilePath, "Update Info", "Update Check Month", value.Month)
                        INIAcc.INIWrite(DecryptedINIFilePath, "Update Info", "Update Check Year", value.Year)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in UpdateCheckDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try

        End Set
    End Property
    ''' <summary>
    ''' First-run date under "Runs Info". GetSetAppInfoInINI treats the default value as a first run
    ''' and only then sets up the grace period.
    ''' </summary>
    Public Property FirstRunDate() As Date
        Get

            Dim strDay As String, strMonth As String, strYear As String
            Dim dteFirstRun As Date

            ' As with the other date getters, parse errors and the decryption guard are caught
            ' here and reported by message box, not thrown.
            Try
                If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                    Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
                Else
                    strDay = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Info", "First Run Day", ""))
                    strMonth = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Info", "First Run Month", ""))
                    strYear = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Info", "First Run Year", ""))
                    If Not String.IsNullOrEmpty(strDay) And Not _
                    String.IsNullOrEmpty(strMonth) And _
                    Not String.IsNullOrEmpty(strYear) Then
                        dteFirstRun = New Date(CInt(strYear), CInt(strMonth), CInt(strDay))
                        Return dteFirstRun
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in FirstRunDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return Nothing
            End Try

        End Get
        Set(ByVal value As Date)
            ' Clearing works as in UpdateCheckDate: a default-valued date blanks the three "First
            ' Run" keys.
            Try
                If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                    Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
                Else
                    If value = Nothing Then
                        'clear
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "First Run Day", "")
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "First Run Month", "")
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "First Run Year", "")
                    Else
                        'set date firstrun
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "First Run Day", value.Day)
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "First Run Month", value.Month)
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "First Run Year", value.Year)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in FirstRunDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try

        End Set
    End Property
    ''' <summary>
    ''' The last-run day, month and year properties write the same keys that LastRunDate writes, so
    ''' both routes store identical data.
    ''' </summary>
    Public WriteOnly Property LastRunDay() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Day", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Month part written as given; LastRunDate later needs it to be numeric text from 1 to 12.
    ''' </summary>
    Public WriteOnly Property LastRunMonth() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Month", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Year part, read back through CInt by LastRunDate.
    ''' </summary>
    Public WriteOnly Property LastRunYear() As String
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Year", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last-run date assembled from the three "Runs Info" keys. Empty parts give the default Date,
    ''' and bad parts show a message box and give the same default.
    ''' </summary>
    Public Property LastRunDate() As Date
        Get
            Dim strDay As String, strMonth As String, strYear As String
            Dim dteLastRun As Date

            Try
                If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                    Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
                Else
                    strDay = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Info", "Last Run Day", ""))
                    strMonth = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Info", "Last Run Month", ""))
                    strYear = Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Info", "Last Run Year", ""))
                    If Not String.IsNullOrEmpty(strDay) And Not _
                    String.IsNullOrEmpty(strMonth) And _
                    Not String.IsNullOrEmpty(strYear) Then
                        dteLastRun = New Date(CInt(strYear), CInt(strMonth), CInt(strDay))
                        Return dteLastRun
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in LastRunDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return Nothing
            End Try

        End Get
        Set(ByVal value As Date)
            ' The setter writes each part as an integer, so a date stored here always parses back;
            ' text written through LastRunDay and the others may not.
            Try
                If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                    Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
                Else
                    If value = Nothing Then
                        'clear
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Day", "")
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Month", "")
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Year", "")
                    Else
                        'set date lastrun
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Day", value.Day)
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Month", value.Month)
                        INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Last Run Year", value.Year)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in LastRunDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try

        End Set
    End Property
    ''' <summary>
    ''' Count of runs as a string under "Runs Info"; this class does no arithmetic on it.
    ''' </summary>
    Public Property RunsUsed() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Info", "Runs Used", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Info", "Runs Used", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' M6 down to M1 each hold a Month, Year and Runs triple under "Runs Stats", all as strings.
    ''' This class only stores them, so filling or shifting the slots is the caller's job.
    ''' </summary>
    Public Property M6Month() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M6 Month", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M6 Month", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Year for the M6 slot, read and written independently of its Month and Runs.
    ''' </summary>
    Public Property M6Year() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M6 Year", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M6 Year", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Run count for the M6 slot, kept as text.
    ''' </summary>
    Public Property M6Runs() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M6 Runs", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M6 Runs", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' M5 slot month, same layout as the M6 triple.
    ''' </summary>
    Public Property M5Month() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M5 Month", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M5 Month", value)
            End If
        End Set
    End Property
    Public Property M5Year() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M5 Year", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M5 Year", value)
            End If
        End Set
    End Property
    Public Property M5Runs() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M5 Runs", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M5 Runs", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' M4 slot month; like every slot key, it is trimmed on read.
    ''' </summary>
    Public Property M4Month() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M4 Month", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M4 Month", value)
            End If
        End Set
    End Property
    Public Property M4Year() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M4 Year", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M4 Year", value)
            End If
        End Set
    End Property
    Public Property M4Runs() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M4 Runs", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M4 Runs", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' M3 slot month, under "Runs Stats" with the other slots.
    ''' </summary>
    Public Property M3Month() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M3 Month", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M3 Month", value)
            End If
        End Set
    End Property
    Public Property M3Year() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M3 Year", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M3 Year", value)
            End If
        End Set
    End Property
    Public Property M3Runs() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M3 Runs", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M3 Runs", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' M2 slot month.
    ''' </summary>
    Public Property M2Month() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M2 Month", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M2 Month", value)
            End If
        End Set
    End Property
    Public Property M2Year() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M2 Year", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M2 Year", value)
            End If
        End Set
    End Property
    Public Property M2Runs() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M2 Runs", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M2 Runs", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' M1 slot month, last of the six triples.
    ''' </summary>
    Public Property M1Month() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M1 Month", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M1 Month", value)
            End If
        End Set
    End Property
    Public Property M1Year() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M1 Year", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M1 Year", value)
            End If
        End Set
    End Property
    Public Property M1Runs() As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "Runs Stats", "M1 Runs", String.Empty))
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "Runs Stats", "M1 Runs", value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer stored under "etc". As with GracePeriod, an empty value throws on read through the
    ''' implicit conversion.
    ''' </summary>
    Public Property DiffInDays() As Integer
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "etc", "DiffInDays", String.Empty))
            End If
        End Get
        Set(ByVal value As Integer)
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                INIAcc.INIWrite(DecryptedINIFilePath, "etc", "DiffInDays", value.ToString)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read-only text that GetSetAppInfoInINI copies into MyProdInfo.YearVersion.
    ''' </summary>
    Public ReadOnly Property YearVersion As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "etc", "Year Version", String.Empty))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Read-only text copied unchanged into MyProdInfo.ActiveProfiles.
    ''' </summary>
    Public ReadOnly Property ActiveProfiles As String
        Get
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted. DecryptPSINI method must be called first.")
            Else
                Return Trim(INIAcc.INIRead(DecryptedINIFilePath, "etc", "Active Profiles", String.Empty))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Opens a session by making a fresh plaintext copy for the other members to use. It refuses to
    ''' run while an earlier copy is still open, so every success must be followed by EncryptPSINI
    ''' before the next call.
    ''' </summary>
    Public Function DecryptPSINI() As Boolean
        ' SpecialDirectories.Temp is the current user's temp folder.
        Dim strtempFolder As String = My.Computer.FileSystem.SpecialDirectories.Temp
        Try
            If Not String.IsNullOrEmpty(DecryptedINIFilePath) Then
                ' Returning False here leaves the open copy and its path untouched, so the earlier
                ' session can still be closed.
                MessageBox.Show("The previous decrypted file has not been encrypted.", "Error in DecryptPSINI", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            Else
                ' A new GUID names each copy, so separate instances of this class never share a
                ' temp file.
                Dim strGuid As String = Guid.NewGuid.ToString
                ' The path is stored before decryption so the Catch below can find and delete a
                ' partly written file.
                m_DecryptedINIFilePath = strtempFolder & "\" & strGuid & ".ini"
                If Not clsCommonMod.DecryptFile(EncryptedINIFilePath, DecryptedINIFilePath) Then
                    Throw New System.Exception("File Decryption failed!")
                Else
                    Return True
                End If
            End If

        Catch Ex As Exception
            ' Deletes any partial copy and clears the path, returning the object to the closed
            ' state so a later DecryptPSINI can retry.
            If Not String.IsNullOrEmpty(DecryptedINIFilePath) Then
                If File.Exists(DecryptedINIFilePath) Then
                    Kill(DecryptedINIFilePath)
                End If
                m_DecryptedINIFilePath = String.Empty
            End If
            MessageBox.Show(Ex.Message, "Error in DecryptPSINI", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Closes the session. With Modified True the copy is encrypted back over the settings file;
    ''' with False the encrypted file is left as it was and writes made since DecryptPSINI are
    ''' discarded.
    ''' </summary>
    Public Sub EncryptPSINI(ByVal Modified As Boolean)
        Try
            If String.IsNullOrEmpty(DecryptedINIFilePath) Then
                Throw New System.Exception("The file has not been decrypted.")
            ElseIf Modified Then
                If Not clsCommonMod.EncryptFile(DecryptedINIFilePath, EncryptedINIFilePath) Then
                    Throw New System.Exception("File Encryption failed!")
                End If
            End If
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error in EncryptPSINI", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            ' This Finally runs in every case, so the copy is deleted and the path cleared even
            ' when encryption failed or no copy was open. After that, every guarded member throws
            ' until DecryptPSINI runs again.
            If File.Exists(DecryptedINIFilePath) Then
                Kill(DecryptedINIFilePath)
            End If
            m_DecryptedINIFilePath = String.Empty
        End Try
    End Sub
    ''' <summary>
    ''' Encrypts a caller-supplied plaintext file over the settings file, then deletes that
    ''' plaintext file. It neither reads nor clears m_DecryptedINIFilePath, so it is independent of
    ''' any DecryptPSINI session.
    ''' </summary>
    Public Sub EncryptPSINI2(ByVal DecINIFilePath As String)
        Try
            If Not clsCommonMod.EncryptFile(DecINIFilePath, EncryptedINIFilePath) Then
                Throw New System.Exception("File Encryption failed!")
            End If
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error in EncryptPSINI2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The source file is deleted even when encryption failed.
            If File.Exists(DecINIFilePath) Then
                Kill(DecINIFilePath)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Optionally stores a new version code, sets up the grace period on a first run using the
    ''' record in the companion file, then copies the settings into MyProdInfo. Returns True when
    ''' title, edition and edition codes are present. Any exception is shown in a message box and
    ''' gives False, possibly with MyProdInfo partly filled. Call it between DecryptPSINI and
    ''' EncryptPSINI(True) so that its writes persist.
    ''' </summary>
    Public Function GetSetAppInfoInINI(ByVal VCode As String, ByRef MyProdInfo As clsActivation.ProdInfo, ByRef LastUpdateCheckDate As Date) As Boolean
        Dim strOldGrace As String
        Dim strGracePeriodLeft As String
        Dim gridx As Integer
        Try
            ' The title is copied first so that the " Evaluation" suffix added later is appended
            ' to it.
            MyProdInfo.ProductTitle = ProductTitle
            ' An empty VCode keeps the EditionCode and CNAppType already in the file.
            If Not String.IsNullOrEmpty(VCode) Then
                If Not m_ProgLabel Is Nothing Then
                    m_ProgLabel.Text = " Setting Version Code..."
                    m_ProgLabel.Refresh()
                End If
                ' For CN, VCode must be an edition and an app type joined by one hyphen: "pro-tu"
                ' gives EditionCode "PRO" and CNAppType "TU". No hyphen, or more than one, throws
                ' an exception with no message, which the Catch shows.
                If String.Compare(_gbProdType, "CN", True) = 0 Then
                    Dim strEdition1() As String
                    strEdition1 = VCode.Split("-"c)
                    'Separator should be "-"
                    If strEdition1.GetLength(0) <> 2 Then
                        Throw New Exception
                    Else
                        EditionCode = strEdition1.GetValue(0).ToString.Trim.ToUpper
                        CNAppType = strEdition1.GetValue(1).ToString.Trim.ToUpper
                    End If
                Else
                    ' Other product types store the whole code upper-cased and leave CNAppType as
                    ' it is.
                    EditionCode = VCode.ToUpper
                End If
            End If

            ' CNAppType is read back from the file, so a value stored in an earlier session is
            ' mapped too. Codes other than NM, TU and EU leave MyProdInfo.CNType unchanged.
            If Not String.IsNullOrEmpty(CNAppType) Then
                Select Case CNAppType
                    Case "NM"
                        MyProdInfo.CNType = clsActivation.CNAppType.NetworkMember
                    Case "TU"
                        MyProdInfo.CNType = clsActivation.CNAppType.TrialUser
                    Case "EU"
                        MyProdInfo.CNType = clsActivation.CNAppType.EndUser

                End Select
            End If

            ' The whole first-run grace block is inside this label check, so it is skipped when
            ' ProgLabel was never set.
            If Not m_ProgLabel Is Nothing Then
                ' FirstRunDate returns the default Date when no first run is recorded, and an
                ' unreadable date shows a message box and is also treated as a first run. Nothing
                ' in this method records the first run, so the block repeats on each call until
                ' FirstRunDate is assigned.
                If FirstRunDate = Nothing Then
                    ' Default grace periods apply only to CN products with a stored app type: 7
                    ' for NM and EU, 30 for TU. Other products keep the GracePeriod already in the
                    ' file.
                    If String.Compare(_gbProdType, "CN", True) = 0 Then
                        If Not String.IsNullOrEmpty(CNAppType) Then
                            Select Case MyProdInfo.CNType
                                Case clsActivation.CNAppType.NetworkMember
                                    GracePeriod = 7
                                Case clsActivation.CNAppType.TrialUser
                                    GracePeriod = 30
                                Case clsActivation.CNAppType.EndUser
                                    GracePeriod = 7
                            End Select
                        End If
                    End If

                    ' Because it is keyed by title and edition rather than by the settings file,
                    ' the companion record shows how much grace was already used: the old original
                    ' grace minus the old grace left.
                    If File.Exists(hdnPSettingsINIPath) Then
                        strOldGrace = Trim(INIAcc.INIRead(hdnPSettingsINIPath, _
                                                    ProductTitle & "_" & EditionCode, _
                                                    "Original Grace Period", String.Empty))
                        strGracePeriodLeft = Trim(INIAcc.INIRead(hdnPSettingsINIPath, _
                                             ProductTitle & "_" & EditionCode, _
                                             "Grace Period Left", String.Empty))
                        If Not String.IsNullOrEmpty(strOldGrace) And Not String.IsNullOrEmpty(strGracePeriodLeft) Then
                            ' Example: an original of 30 and a left value of 12 give gridx 18.
                            ' CInt throws on non-numeric text, which ends the method through the
                            ' Catch.
                            gridx = CInt(strOldGrace) - CInt(strGracePeriodLeft)
                        End If
                        ' The original is overwritten with the new, unreduced GracePeriod before
                        ' the reduction below, so the next first run measures use against this
                        ' figure. The companion "Grace Period Left" is not changed here.
                        INIAcc.INIWrite(hdnPSettingsINIPath, ProductTitle & "_" & EditionCode, "Original Grace Period", GracePeriod.ToString)

                        If Not String.IsNullOrEmpty(strOldGrace) And Not String.IsNullOrEmpty(strGracePeriodLeft) Then
                            ' With gridx 18, a new grace of 30 becomes 12 and a new grace of 7
                            ' becomes 0. When either companion value is empty, gridx stays 0 and
                            ' this repeated check skips the reduction.
                            If GracePeriod > gridx Then

                                GracePeriod = GracePeriod - gridx
                            Else
                                ' The string "0" is converted to Integer by the GracePeriod
                                ' setter's parameter.
                                GracePeriod = "0"
                            End If
                        End If
                    Else
                        ' The empty file is created and its handle closed at once, so INIWrite has
                        ' a file to write into. Only the original grace is written, so a later
                        ' first run finds "Grace Period Left" empty and skips the reduction until
                        ' the GracePeriodLeft setter has run.
                        File.Create(hdnPSettingsINIPath).Close()
                        INIAcc.INIWrite(hdnPSettingsINIPath, ProductTitle & "_" & EditionCode, "Original Grace Period", GracePeriod.ToString)
                    End If

                End If
                m_ProgLabel.Text = " Initializing..."
                m_ProgLabel.Refresh()
            End If
            ' These reads run whether or not the grace block ran, and each throws if the copy is
            ' not open, which the Catch turns into a False result.
            MyProdInfo.EditionCode = EditionCode
            MyProdInfo.AllEditionCode.Professional = Professional
            MyProdInfo.AllEditionCode.Enterprise = Enterprise
            MyProdInfo.AllEditionCode.Consultant = Consultant
            MyProdInfo.AllEditionCode.ConsultantAuthor = ConsultantAuthor
            ' Evaluation builds are flagged as demo and get an " Evaluation" suffix on their
            ' title.
            If Evaluation.ToUpper = "YES" Then
                MyProdInfo.IsDemoVersion = True
                MyProdInfo.ProductTitle = MyProdInfo.ProductTitle & " Evaluation"
            Else
                MyProdInfo.IsDemoVersion = False
            End If
            MyProdInfo.PmShell = PmShell

            ' A blank title or edition, after trimming, ends the method with this message and a
            ' False result.
            If String.IsNullOrEmpty(Trim(MyProdInfo.ProductTitle)) _
            Or String.IsNullOrEmpty(Trim(MyProdInfo.EditionCode)) Then

                Throw New System.Exception("Product title or edition information has not been set.")
            ElseIf String.IsNullOrEmpty(MyProdInfo.AllEditionCode.Professional) And _
                   String.IsNullOrEmpty(MyProdInfo.AllEditionCode.Enterprise) And _
                   String.IsNullOrEmpty(MyProdInfo.AllEditionCode.Consultant) And _
                   String.IsNullOrEmpty(MyProdInfo.AllEditionCode.ConsultantAuthor) Then
                ' Reached when all four edition codes are empty; the exception has no message, so
                ' the message box shows only the default exception text.
                Throw New System.Exception()
            Else
                ' Matching ignores case on both sides, and the first match wins. An edition code
                ' that matches none leaves CurProdEdition as the caller passed it, yet the method
                ' still returns True.
                If UCase(MyProdInfo.EditionCode).ToUpper = MyProdInfo.AllEditionCode.Professional.ToUpper Then
                    MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Professional
                ElseIf UCase(MyProdInfo.EditionCode).ToUpper = MyProdInfo.AllEditionCode.Enterprise.ToUpper Then
                    MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Enterprise
                ElseIf UCase(MyProdInfo.EditionCode).ToUpper = MyProdInfo.AllEditionCode.Consultant.ToUpper Then
                    MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant
                ElseIf UCase(MyProdInfo.EditionCode).ToUpper = MyProdInfo.AllEditionCode.ConsultantAuthor.ToUpper Then
                    MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor
                End If
                ' UpdateCheckDate may show its own message box and return the default Date; that
                ' does not stop this method.
                LastUpdateCheckDate = UpdateCheckDate

                'Appli 1239
                MyProdInfo.YearVersion = YearVersion

                'Appli 1318
                MyProdInfo.ActiveProfiles = ActiveProfiles

                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetSetAppInfoInINI", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only stores the folder and file name; no file is touched until DecryptPSINI runs.
    ''' </summary>
    Sub New(ByVal AppPath As String, ByVal PSettingsINIFileName As String)
        m_AppPath = AppPath
        m_PSettingsINIFileName = PSettingsINIFileName
    End Sub
End Class
