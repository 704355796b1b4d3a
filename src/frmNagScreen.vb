Option Strict On
Option Explicit On

''' <summary>
''' The Load handler reads both write-only inputs, so callers must set MyProdInfo and DaysLeft
''' before the form is shown.
''' </summary>
Public Class frmNagScreen

	Private m_DaysLeft As Integer

	Private m_MyProdInfo As clsActivation.ProdInfo

	WriteOnly Property MyProdInfo() As clsActivation.ProdInfo
		Set(ByVal ProdInfo As clsActivation.ProdInfo)
			m_MyProdInfo = ProdInfo
		End Set
	End Property

	WriteOnly Property DaysLeft() As Integer
		Set(ByVal DaysRemaining As Integer)
			m_DaysLeft = DaysRemaining
		End Set
	End Property

	Private Sub frmNagScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

		Dim MyTitle As String
		Dim NagMessage As String
		Dim DaysForm As String


		' The trimmed title is cut in two steps: first a 10-character suffix on demo builds, then
		' a trailing 4-character version.
		MyTitle = m_MyProdInfo.ProductTitle.Trim
		Dim ItsOK As Boolean
		Dim MyVersion As Short

		ItsOK = True

		'--- Strip away the version   ---- 
		Try
			' A demo title shorter than 10 characters makes Substring throw, and the Catch then
			' sets ItsOK to False, leaving the title whole.
			If m_MyProdInfo.IsDemoVersion = True Then
				'----   Strip Demo off ---
				MyTitle = MyTitle.Substring(0, MyTitle.Trim.Length - 10).Trim
			End If
			' For "Ledger 2015" the last four characters "2015" parse, so the title becomes
			' "Ledger " below; an ending such as "Pro" fails to convert and stays, though any demo
			' cut already made is kept.
			MyVersion = Convert.ToInt16(Microsoft.VisualBasic.Right(MyTitle, 4))
		Catch Any As Exception
			ItsOK = False
		End Try

		If ItsOK = True Then
			'---- Was a good version - so always strip it off ---
			MyTitle = MyTitle.Substring(0, MyTitle.Trim.Length - 4)
		End If

		Me.Text = MyTitle

		If m_MyProdInfo.IsDemoVersion = False Then
			' Licensed builds show a count only when it is above one, so 1, 0 and negative values
			' all read as "by the end of the day".
			If m_DaysLeft > 1 Then
				DaysForm = "within the next " & CStr(m_DaysLeft) & " days"
			Else
				DaysForm = "by the end of the day"
			End If
			NagMessage = "Please activate the product " & DaysForm & " if you have the product key ready." & vbCrLf & vbCrLf
			NagMessage = NagMessage & "Activation menu is located in Help/Product Activation." & vbCrLf & vbCrLf
			NagMessage = NagMessage & "Should you have any enquiries, please contact BRADANOR:" & vbCrLf & vbCrLf
			NagMessage = NagMessage & "   Web    : http://www.vendor.example/" & vbCrLf
			NagMessage = NagMessage & "   Email  : team@vendor.example" & vbCrLf
			NagMessage = NagMessage & "   Phone : 1300 000 000" & vbCrLf
			NagMessage = NagMessage & "   Fax     : (02) 5550 0100" & vbCrLf
			NagMessage = NagMessage & "   Intrn   : +61 2 5550 0101"
		Else
			' Evaluation builds treat exactly one day as ending today, and zero or fewer as
			' expired.
			If m_DaysLeft > 1 Then
				DaysForm = CStr(m_DaysLeft) & " days to evaluate"
			ElseIf m_DaysLeft = 1 Then
				DaysForm = "Evaluation period terminates today"
			Else
				DaysForm = "Evaluation period already expired"
			End If
			NagMessage = DaysForm & ". If you would like to purchase the product" & vbCrLf & vbCrLf
			NagMessage = NagMessage & "please contact BRADANOR Business Systems:" & vbCrLf & vbCrLf
			NagMessage = NagMessage & "   Web    : http://www.vendor.example/" & vbCrLf
			NagMessage = NagMessage & "   Email  : team@vendor.example" & vbCrLf
			NagMessage = NagMessage & "   Phone : 1300 000 000" & vbCrLf
			NagMessage = NagMessage & "   Fax     : (02) 5550 0100" & vbCrLf
			NagMessage = NagMessage & "   Intrn   : +61 2 5550 0101"
		End If

		Me.Label1.Text = NagMessage

	End Sub

	''' <summary>
	''' ControlBox is False in the designer, so this button is the dialog's visible way to close.
	''' </summary>
	Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
		Me.Close()
	End Sub

End Class
