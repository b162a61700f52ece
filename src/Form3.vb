' Asks the user for a destination file name, checks it and stores it in the shared dstFile before
' closing. On load the text box shows either a wildcard pattern built from srcFile's extension
' type or the current dstFile, depending on G_MODE, and cvExtName is recorded for later checks.
' G_MODE must therefore be set before the form loads. Both buttons put the wildcard pattern back
' in the text box before closing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class Form3
	Inherits System.Windows.Forms.Form
	
	'G_MODE = 1 -> 新規作成
	'G_MODE = 2 -> 上書き
	Public G_MODE As Integer = 1
	
	Private Sub Text1_Change()
		
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim fileName, dispMsg, svExtName As String
		Dim mRet As Integer
		
		If G_MODE = 2 Then
			' Both names are upper-cased, so "A.DXF" and "a.dxf" count as the same file.
			If StrConv(dstFile, VbStrConv.Uppercase) = StrConv(newFileName.Text, VbStrConv.Uppercase) Then
				mRet = MsgBox("ファイル名が同一です。" & vbNullString, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
				Exit Sub
			End If
			' In overwrite mode the existence check looks in dstPath for the typed name with dstLayName added.
			fileName = dstPath & newFileName.Text & dstLayName
			If System.IO.File.Exists(fileName) Then
				dispMsg = fileName & " は存在します。" & vbCrLf & "変換先ファイル名を変更して下さい。"
				mRet = MsgBox(dispMsg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
				Exit Sub
			End If
			' The typed name is stored only after both checks pass.
			dstFile = newFileName.Text
		Else
			' An empty result from CheckExtType is treated as an unrecognised extension and
			' reported through DispErrorMsg.
			fileName = CheckExtType(newFileName.Text)
			If fileName = "" Then
				mRet = DispErrorMsg
				Exit Sub
			End If
			If StrConv(dstFile, VbStrConv.Uppercase) = StrConv(newFileName.Text, VbStrConv.Uppercase) Then
				mRet = MsgBox("ファイル名が同一です。" & vbNullString, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
				Exit Sub
			End If
			' The last three characters are taken as the extension, so "plan.dxf" gives "dxf",
			' which must match cvExtName ignoring case.
			svExtName = VB.Right(newFileName.Text, 3)
			If StrConv(svExtName, VbStrConv.Uppercase) <> StrConv(cvExtName, VbStrConv.Uppercase) Then
				mRet = DispErrorMsg
				Exit Sub
			End If
			' A runtime error from Dir, FileOpen or Kill jumps to paramErr and is reported as an
			' invalid file name.
			On Error GoTo paramErr
			If Dir(dstPath & newFileName.Text) <> "" Then
				dispMsg = dstPath & newFileName.Text & " は存在します。" & vbCrLf & "変換先ファイル名を変更して下さい。"
				mRet = MsgBox(dispMsg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
				Exit Sub
			End If
			On Error GoTo paramErr
			' Creating and then deleting the file checks that the name can be written in dstPath
			' without leaving a file behind.
			FileOpen(1, dstPath & newFileName.Text, OpenMode.Binary, OpenAccess.Write)
			FileClose(1)
			Kill(dstPath & newFileName.Text)
			dstFile = newFileName.Text
		End If
		
		newFileName.Text = "*." & CheckExtType(srcFile)
		
		Me.Close()
		Exit Sub
paramErr: 
		dispMsg = "ファイル名が正しくありません。"
		mRet = MsgBox(dispMsg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		newFileName.Text = "*." & CheckExtType(srcFile)
		Me.Close()
	End Sub
	
	Private Sub Form3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If G_MODE = 1 Then
			newFileName.Text = "*." & CheckExtType(srcFile)
		Else
			newFileName.Text = dstFile
		End If
		' Set on each load, so the extension check compares against the current source file's
		' type.
		cvExtName = CheckExtType(srcFile)
	End Sub
End Class
