' Handles choosing a parameter file through drive, directory and file list objects, and shows the
' directory path as a caption. On OK the chosen name is joined to the directory, checked for
' existence, stored in dxfParamFile and shown on Form1. Errors while checking the file select a
' message according to the drive type.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class Form4
	Inherits System.Windows.Forms.Form
	
	Private Sub Command1_Click()
		
	End Sub
	
	Private Sub Command2_Click()
		
	End Sub
	
	Private Sub Command3_Click()
		
	End Sub
	
	Private Sub Dir1_Change()
		
	End Sub
	
	Private Sub dxfPrmPath_Click()
		
	End Sub
	
	Private Sub dxfPrmFile_Change()
		Dim dxfPrmFile, KeyCode As Object
		' On Enter the typed name goes through CheckExtType, and an empty result triggers
		' DispErrorMsg.
		If KeyCode = System.Windows.Forms.Keys.Enter Then
			Dim path As String
			path = CheckExtType(dxfPrmFile.Text)
			If path = "" Then
				Dim msgStyle As Object = DispErrorMsg
			End If
		End If
	End Sub

	Private Sub Form4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim prmDirList, dxfPrmPath As Object
		' Paths longer than 20 characters go through AllSetFilePath for the caption, while shorter
		' ones are shown as they are.
		If Len(prmDirList.path) > 20 Then
			dxfPrmPath.Caption = AllSetFilePath(prmDirList.path)
		Else
			dxfPrmPath.Caption = prmDirList.path
		End If
	End Sub
	
	Private Sub Label6_Click()
		
	End Sub
	
	Private Sub prmCancel_Click()
		Me.Hide()
		Me.Close()
	End Sub
	
	Private Sub prmDirList_Change()
		Dim prmDirList, dxfPrmPath, prmFileList As Object
		' The file list follows the directory list so that it lists the newly chosen directory.
		prmFileList.path = prmDirList.path
		If Len(prmDirList.path) > 20 Then
			dxfPrmPath.Caption = AllSetFilePath(prmDirList.path)
		Else
			dxfPrmPath.Caption = prmDirList.path
		End If
	End Sub
	
	Private Sub prmDrvList_Change()
		Dim prmDirList, prmDrvList As Object
		
		' If moving the directory to the chosen drive fails, the drive is set back from the
		' current directory path.
		On Error GoTo rep
		prmDirList.path = prmDrvList.Drive
		Exit Sub
rep: 
		prmDrvList.Drive = prmDirList.path
	End Sub
	
	Private Sub prmFileList_Click()
		Dim dxfPrmFile, prmFileList As Object
		Dim index As Short
		index = prmFileList.listIndex
		dxfPrmFile.Text = prmFileList.List(index)
	End Sub

	Private Sub prmOk_Click()
		Dim dxfPrmFile, prmDirList As Object
		Dim dirPath, dispMsg As String
		Dim key As Object
		Dim rc As String
		' A backslash is added only when missing, so "C:\" stays the same and "C:\DATA" becomes
		' "C:\DATA\".
		rc = VB.Right(prmDirList.path, 1)
		If rc = "\" Then
			dirPath = prmDirList.path
		Else
			dirPath = prmDirList.path + "\"
		End If
		
		rc = VB.Left(dxfPrmFile.Text, 1)
		' A name starting with "*" is still a pattern, so OK does nothing until a real file is
		' chosen.
		If rc = "*" Then
			Exit Sub
		End If
		On Error GoTo paramErr
		If Dir(dirPath & dxfPrmFile.Text) = "" Then
			dispMsg = dxfPrmFile.Text + " は存在しません。"
			key = MsgBox(dispMsg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
			Exit Sub
		End If
		
		' The full path is stored, while Form1 shows only the file name.
		dxfParamFile = dirPath & dxfPrmFile.Text
		Me.Hide()
		Form1.dispPrmName.Text = dxfPrmFile.Text
		
		Me.Close()
		Exit Sub
paramErr: 
		' A drive type of 1 selects the disk message, and any other value selects the cannot-open
		' message.
		key = GetDriveType(dirPath)
		If key = 1 Then
			dispMsg = "ディスクが正しく動作していません。"
		Else
			dispMsg = "パラメータファイルがオープンできません。"
		End If
		key = MsgBox(dispMsg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
	End Sub
End Class
