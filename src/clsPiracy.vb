' Derives machine-bound licensing codes from the serial number of the volume holding AppPath and
' from the product title. GenerateSerialCode joins title initials with that serial.
' GenerateUnlockCode turns any code into a weighted character sum, and GetSerialNumbers joins a
' version code with both. GetResetCodeFinal builds a separate reset code from AppTitle and the
' volume serial. AppPath must be set before any volume query, and AppTitle before
' GetResetCodeFinal.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System.Text
Public Class clsPiracy
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByRef nVolumeNameSize As Long, ByRef lpVolumeSerialNumber As Long, ByRef lpMaximumComponentLength As Long, ByRef lpFileSystemFlags As Long, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByRef nFileSystemNameSize As Long) As Integer
    Private Const MAX_PATH As Int32 = 256
    Private m_AppTitle As String
    Private m_AppPath As String
    Public WriteOnly Property AppTitle() As String
        Set(ByVal value As String)
            m_AppTitle = value
        End Set
    End Property
    Public WriteOnly Property AppPath() As String
        Set(ByVal value As String)
            m_AppPath = value
        End Set
    End Property
    Public Function GetVolumeSerial() As Long
        Dim x As Long
        Dim n As Long
        Dim I As Long
        Dim t As Long
        Dim serial As Long
        Dim filesys As System.Text.StringBuilder
        Dim vname As System.Text.StringBuilder
        Dim Drive As String
        Dim d As Long

        Dim b As Long
        Dim a As Long
        vname = New StringBuilder((MAX_PATH))
        filesys = New StringBuilder((MAX_PATH))
        ' The root is everything up to and including the first backslash, so "D:\Apps\Tool" gives
        ' "D:\".
        Drive = VB.Left(m_AppPath, InStr(m_AppPath, "\"))
        x = GetVolumeInformation(Drive, vname, MAX_PATH, serial, t, d, filesys, MAX_PATH)
        GetVolumeSerial = serial
    End Function
    Public Function GenerateSerialCode(ByVal ProdTitle As String) As String
        Dim TmpChar As String

        Dim x As Integer
        Dim n As Long
        Dim I As Long
        Dim t As Long
        Dim serial As Long
        Dim filesys As System.Text.StringBuilder
        Dim vname As System.Text.StringBuilder
        Dim Drive As String
        Dim d As Long
        Dim skipspace As Boolean

        Dim b As Long
        Dim a As Long
        Dim r As Long

        GenerateSerialCode = ""
        vname = New StringBuilder((MAX_PATH))
        filesys = New StringBuilder((MAX_PATH))
        ' Keeps the first character of each run of uppercase letters or digits 1 to 9. A lowercase
        ' letter, space, zero or other character ends the run, so "My App" yields "MA" and "ABC"
        ' yields only "A".
        For r = 1 To VB.Len(ProdTitle)
            TmpChar = VB.Mid(ProdTitle, r, 1)
            If TmpChar = VB.UCase(VB.Mid(ProdTitle, r, 1)) Then
                If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789", (VB.Mid(ProdTitle, r, 1))) > 0 Then
                    If VB.Mid(ProdTitle, r, 1) <> " " And skipspace = False Then
                        GenerateSerialCode = GenerateSerialCode & VB.Mid(ProdTitle, r, 1)
                        skipspace = True
                    Else
                        ' A later capital inside a run is dropped without ending the run, while a
                        ' digit 1 to 9 is dropped but ends it, so "A2B" yields "AB".
                        If InStr(LCase("ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789"), VB.Mid(ProdTitle, r, 1)) > 0 Then
                            skipspace = False
                        End If

                    End If
                Else
                    skipspace = False
                End If
            Else
                skipspace = False

            End If

        Next

        Dim Ret As Long
        ' A UNC path starting with two backslashes has no drive letter, so the serial of C:\ is
        ' used instead.
        If VB.Left(m_AppPath, 2) = "\\" Then
            Drive = "C:\"
            Ret = GetVolumeInformation(Drive, vname, MAX_PATH, serial, t, d, filesys, MAX_PATH)
        Else
            Drive = VB.Left(m_AppPath, InStr(m_AppPath, "\"))
            Ret = GetVolumeInformation(Drive, vname, MAX_PATH, serial, t, d, filesys, MAX_PATH)
        End If
        ' If the volume query fails, the whole code is empty, even when initials were collected.
        If Ret > 0 Then
            GenerateSerialCode = GenerateSerialCode & serial.ToString
        Else
            GenerateSerialCode = ""
        End If

    End Function
    Public Function GenerateSerialCode2(ByVal uniqueId As String) As String
        Dim x As Integer
        Dim n As Long
        Dim I As Long
        Dim t As Long
        Dim serial As Long
        Dim filesys As System.Text.StringBuilder
        Dim vname As System.Text.StringBuilder
        Dim Drive As String
        Dim d As Long

        Dim b As Long
        Dim a As Long
        Dim r As Long

        vname = New StringBuilder((MAX_PATH))
        filesys = New StringBuilder((MAX_PATH))

        ' Uses the same volume lookup as GenerateSerialCode, but the caller's identifier takes the
        ' place of the title initials.
        Dim Ret As Long
        If VB.Left(m_AppPath, 2) = "\\" Then
            Drive = "C:\"
            Ret = GetVolumeInformation(Drive, vname, MAX_PATH, serial, t, d, filesys, MAX_PATH)
        Else
            Drive = VB.Left(m_AppPath, InStr(m_AppPath, "\"))
            Ret = GetVolumeInformation(Drive, vname, MAX_PATH, serial, t, d, filesys, MAX_PATH)
        End If
        If Ret > 0 Then
            GenerateSerialCode2 = uniqueId & serial.ToString
        Else
            GenerateSerialCode2 = ""
        End If

    End Function
    Public Function GenerateUnlockCode(ByVal Scode As String) As String
        Dim I As Object
        Dim X As Object
        Dim sum As Object
        Dim crossproduct As Object = Nothing
        GenerateUnlockCode = ""
        sum = 0
        ' Sums each character code times its 1-based position, then multiplies by the sum of the
        ' positions. For "AB" that is (65*1 + 66*2) * (1 + 2) = 591, returned as text.
        For X = 1 To Len(Scode) Step 1
            crossproduct = crossproduct + (Asc(Mid(Scode, X, 1)) * X)
            sum = sum + X
        Next X

        GenerateUnlockCode = crossproduct * sum

    End Function
    Public Function GetSerialNumbers(ByVal VersionCode As String, ByVal ProdTitle As String) As String
        ' GenerateSerialCode runs twice here, so the volume is queried twice, and the result has
        ' the form version-serial-unlock.
        GetSerialNumbers = VersionCode & "-" & GenerateSerialCode(ProdTitle) & "-" & GenerateUnlockCode(GenerateSerialCode(ProdTitle))
    End Function
    Public Function GetResetCodeFinal() As String
        Dim TmpReset As String
        Dim x As Integer
        Dim s As String
        Dim ss As String
        Dim tmpsr As String
        Dim finalresetcode As String


        Dim y As Integer
        Try
            ' Starts with twice the title length as text, for example "12" for a six-character
            ' title.
            tmpsr = Len(m_AppTitle) * 2

            ' When the marker word appears, scanning starts four characters past its start and
            ' moves forward to the next letter A to Z. If no letter follows, Asc of an empty
            ' string throws and the fallback code is returned.
            x = InStr(UCase(m_AppTitle), "BRADANOR")
            If x > 0 Then
                y = x + 4 ' first letter after BRADANOR
                While (Asc(UCase(Mid(m_AppTitle, y, 1))) < 65 Or Asc(UCase(Mid(m_AppTitle, y, 1))) > 90)
                    y = y + 1
                End While
            Else
                y = 1
            End If
            ' Adds the uppercased characters at y and y+2, whatever they are; for "My App" these
            ' are "M" and a space.
            tmpsr = tmpsr & UCase(Mid(m_AppTitle, y, 1)) ' App First letter
            tmpsr = tmpsr & UCase(Mid(m_AppTitle, y + 2, 1)) ' Second Letter
            Dim VolSerial As Long
            VolSerial = GetVolumeSerial()
            TmpReset = Right(VolSerial.ToString, 5)
            s = Right(TmpReset, 2) ' last two digits
            ss = Left(TmpReset, 2)
            finalresetcode = tmpsr & "X" & Right(CStr(CDbl(ss) * 13), 5) & "T" & Right(s, 1) & Left(s, 1)
            ' The returned code is the first two characters of tmpsr, then "R", the first digit of
            ' s twice, the last five digits of ss*33, and "F". With serial 1234567890 and a
            ' six-character title: the last five digits are "67890", so ss 67 gives 2211 and s
            ' "90" gives "99", producing "12R992211F".
            TmpReset = Left(tmpsr, 2) & "R" & Left(s, 1) & Left(s, 1) & Right(CStr(CDbl(ss) * 33), 5) & "F"
            GetResetCodeFinal = TmpReset
        Catch ex As Exception
            ' Any exception, such as one from the letter scan, yields this fixed code.
            finalresetcode = "X3975ER"
            TmpReset = "RF4782ER"
            GetResetCodeFinal = TmpReset
        End Try

    End Function
End Class
