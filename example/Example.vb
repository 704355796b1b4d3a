' The host's part: makes the encrypted settings file, or creates clsActivation and runs one job.
'   Example encrypt <plain-settings.ini> <target-file>
'   Example <app-folder> <settings-file-name> start|menu|dblcheck [product-type]
Imports System.Threading
Imports System.Windows.Forms
Imports SollaRex

Module Example

    <STAThread>
    Function Main(ByVal args As String()) As Integer
        ' Encryption is chosen only when there are exactly three arguments and the first is
        ' "encrypt"; the exit code is 0 if EncryptFile succeeds and 1 if not.
        If args.Length = 3 AndAlso args(0) = "encrypt" Then
            Return If(clsCommonMod.EncryptFile(args(1), args(2)), 0, 1)
        End If
        ' Fewer than three arguments cannot give a folder, a settings name and a job, so usage is
        ' printed and 2 is returned.
        If args.Length < 3 Then
            Console.WriteLine("usage: Example encrypt <plain-settings.ini> <target-file>")
            Console.WriteLine("       Example <app-folder> <settings-file-name> start|menu|dblcheck [product-type]")
            Return 2
        End If

        Dim activation As New clsActivation(args(0), args(1))
        If args.Length > 3 Then activation.GbProdType = args(3)
        If Not activation.InitializeProductInfo(New Label) Then
            Console.WriteLine("InitializeProductInfo failed")
            Return 1
        End If
        Console.WriteLine(activation.MyProdInfo.ProductTitle & " - " & activation.CurProdEditionName)

        ' A job word other than start, menu or dblcheck prints nothing more and still returns 0.
        Select Case args(2)
            Case "start"
                Console.WriteLine(activation.CheckActivationStatus(False).ToString)
            Case "menu"
                Console.WriteLine(activation.CheckActivationStatus(True).ToString)
            Case "dblcheck"
                ' The handler is attached before DblCheckActivationStatus, so a completion raised
                ' during that call is not missed; WaitOne has no timeout, so Main blocks until the
                ' event fires.
                Dim done As New ManualResetEvent(False)
                AddHandler activation.DblCheckActStatusComplete,
                    Sub(result As clsActivation.ActivationResultStatus, message As String)
                        Console.WriteLine(result.ToString & ": " & message)
                        done.Set()
                    End Sub
                activation.DblCheckActivationStatus()
                done.WaitOne()
        End Select
        Return 0
    End Function

End Module
