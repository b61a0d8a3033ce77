' Form that hands a drive name and a media count to ConvertFD_MultiVolume. Submitting validates
' the inputs in CheckDriveLetterAndMaisu, asks for the first medium, then converts. Each step
' reports an abort through the shared flag_Chudan, and Atoshimatsu2 then shows the status in red.
' A click flag blocks repeat submits and the menu button while a run is in progress.
Option Strict Off
Option Explicit On

Public Class FDConvMV
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set to 1 during a submit, because DoEvents lets further clicks arrive; every exit path after
	''' it is set clears it again.
	''' </summary>
	Dim flag_Multi_Submit_Clicked As Integer
	
	
	Private Sub FDConvMV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
	End Sub
	
	
	Private Sub Multi_Submit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Multi_Submit.Click
		
		Dim result As Integer
		
		If (flag_Multi_Submit_Clicked = 1) Then
			Exit Sub
		End If
		flag_Multi_Submit_Clicked = 1
		
		' Cleared first because the steps below only ever set it to 1, and a leftover 1 would
		' abort this run.
		flag_Chudan = 0
		label_statusConvMV.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
		label_statusConvMV.Text = "処理中…"
		' Repaints the label before the work below holds the UI thread.
		System.Windows.Forms.Application.DoEvents()
		
		Call CheckDriveLetterAndMaisu()
		If (flag_Chudan = 1) Then
			flag_Multi_Submit_Clicked = 0
			Call Atoshimatsu2()
			Exit Sub
		End If
		
		result = MsgBox("メディアの一枚目を入れてください。", MsgBoxStyle.OkCancel)
		If (result = MsgBoxResult.Cancel) Then
			MsgBox("処理を中断します。")
			flag_Multi_Submit_Clicked = 0
			Call Atoshimatsu2()
			Exit Sub
		End If
		' The return value is unused; an abort is seen only through flag_Chudan.
		result = ConvertFD_MultiVolume(TxtBoxDrive.Text, TxtBoxMaisu.Text)
		If (flag_Chudan = 1) Then
			flag_Multi_Submit_Clicked = 0
			Call Atoshimatsu2()
			Exit Sub
		End If
		label_statusConvMV.Text = "マルチボリューム処理が終了しました。"
		System.Windows.Forms.Application.DoEvents()
		
		flag_Multi_Submit_Clicked = 0
	End Sub
	
	
	''' <summary>
	''' Reports failure by setting flag_Chudan rather than by a return value. Val gives 0 for "" or
	''' "abc", so they fail, while "3x" gives 3 and passes.
	''' </summary>
	Public Sub CheckDriveLetterAndMaisu()
		
		Call ChangeDirToWin3()
		
		If IsDBNull(TxtBoxDrive.Text) Or Trim(TxtBoxDrive.Text) = "" Then
			MsgBox("ドライブ名が指定されていません。処理を中断します。")
			flag_Chudan = 1
			Exit Sub
		End If
		If IsDBNull(TxtBoxMaisu.Text) Then
			MsgBox("メディアの枚数が適切に指定されていません。処理を中断します。")
			flag_Chudan = 1
			Exit Sub
		End If
		If Val(TxtBoxMaisu.Text) < 1 Then
			MsgBox("メディアの枚数が適切に指定されていません。処理を中断します。")
			flag_Chudan = 1
			Exit Sub
		End If
		
	End Sub
	
	Private Sub backmenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BackMenu.Click
		Dim location1 As String
		Dim options1 As String
		
		' Ignored during a submit, so the form is not closed mid-run.
		If (flag_Multi_Submit_Clicked = 1) Then
			Exit Sub
		End If
		
		On Error GoTo Err_
		
		location1 = ""
		options1 = "FDmenu"
		
		Call CloseForm((Me.Name))
		
		Call OpenForm((options1), "", (location1), 2, "")
Exit_: 
		Exit Sub
Err_: 
		MsgBox(Err.Description)
		Resume Exit_
	End Sub
	
	
	Function Atoshimatsu2() As Integer
		label_statusConvMV.ForeColor = System.Drawing.Color.FromArgb(255, 0, 0)
		label_statusConvMV.Text = "マルチボリューム処理を中断しました。"
	End Function
End Class
