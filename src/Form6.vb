'フォルダー選択ダイアログ

Module FolderSelect

	''' <summary>
	''' Error number that ShowDialog1 raises when the dialog is cancelled and CancelError is True.
	''' </summary>
	Private Const errDlgCancel As Integer = -2147188749 ' カンマ省略にも注意
	Private Const errInvalidPath As Integer = -2147201027 ' 無効

	Private Const WM_USER As Integer = &H400S
	''' <summary>
	''' WM_USER + 103, so the message sent is &amp;H400 + 103 = 1127.
	''' </summary>
	Private Const BFFM_SETSELECTION As Integer = WM_USER + 103
	Private Const BFFM_INITIALIZED As Short = 1


	''' <summary>
	''' Passed ByRef to SHBrowseForFolder, so the field order must stay as declared for the
	''' structure to marshal as expected.
	''' </summary>
	Private Structure BROWSEINFO
		Public hwnd As Integer
		Public pidlRoot As Integer
		Public lpStr As String
		Public lpCStr As String
		Public uFlags As Integer
		Public bffCallBack As BrowseCallbackDelegate
		Public lParam As Integer
		Public iImage As Integer
	End Structure

	Public Delegate Function BrowseCallbackDelegate(ByVal hwnd As Integer, ByVal uMsg As Integer, ByVal lParam As Integer, ByVal lpData As Integer) As Integer

	Public Const GWL_WNDPROC As Short = - 4
	Public Const GWL_USERDATA As Short = - 21
	Private Declare Function SHGetPathFromIDList Lib "shell32" Alias "SHGetPathFromIDList" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
	Private Declare Function SHBrowseForFolder Lib "shell32" Alias "SHBrowseForFolder" (ByRef lpBrowseInfo As BROWSEINFO) As Integer

	Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
	Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer

	Private m_Delegate As BrowseCallbackDelegate

	'現在選択されているフォルダーの完全パス
	Public FolderPath As String
	'現在選択されているフォルダーの名前
	Public FolderName As String

	'フォルダー選択ダイアログのタイトル
	Public Prompt As String

	'フォルダー選択ダイアログのオーナーウィンドウハンドル
	Public hwnd As Integer
	'ｷｬﾝｾﾙボタンが押された時にエラーを発生するかどうか
	Public CancelError As Boolean


	''' <summary>
	''' Only BFFM_INITIALIZED is acted on, and only when lpData is nonzero; every message, handled
	''' or not, returns 0.
	''' </summary>
	Private Function BrowseCallbackProc(ByVal hwnd As Integer, ByVal uMsg As Integer, ByVal lParam As Integer, ByVal lpData As Integer) As Integer
		Dim bDummy As Boolean

		Select Case uMsg
			Case BFFM_INITIALIZED
				If lpData <> 0 Then
					'初期化完了(=初期設定ディレクトリの選択)
					bDummy = SendMessage(hwnd, BFFM_SETSELECTION, -1, lpData) <> 0
				End If
			Case Else
		End Select
		BrowseCallbackProc = 0
	End Function


	''' <summary>
	''' Only a FolderBrowserDialog is used here, not the shell32 declarations. On OK it returns
	''' SelectedPath without updating FolderPath or FolderName. On cancel it raises errDlgCancel
	''' when CancelError is True, and otherwise falls back to InitDir.
	''' </summary>
	Public Function ShowDialog1(ByRef hwnd As Integer, ByRef strTitle As String, ByRef InitDir As String) As String
		'フォルダー選択ダイアログ表示
		Dim dlg As FolderBrowserDialog
		'ダイアログ
		dlg = New FolderBrowserDialog

		'タイトル（ボタンの上に表示されるテキスト）
		dlg.Description = strTitle
		'ルートフォルダを[デスクトップ]に
		dlg.RootFolder = Environment.SpecialFolder.Desktop
		'初期表示ディレクトリ
		dlg.SelectedPath = InitDir
		'[フォルダーの作成]ボタンを使用可能
		dlg.ShowNewFolderButton = True

		'ダイアログボックス表示
		If dlg.ShowDialog() = DialogResult.OK Then
			'OKが押されたとき
			Return dlg.SelectedPath

		ElseIf CancelError = True Then
			'キャンセルが押されたとき
			Err.Raise(errDlgCancel, , "ｷｬﾝｾﾙﾎﾞﾀﾝが選択されました")
			Return InitDir
		Else
			'エラーで終了しない場合は初期ディレクトリを返す
			FolderName = InitDir
			' On the non-error cancel path, FolderName and FolderPath both receive the whole
			' InitDir string.
			FolderPath = InitDir
			Return InitDir
		End If
	End Function

	''' <summary>
	''' Cuts a buffer at its first null: for "C:\Temp" followed by nulls, InStr gives 8 and Left
	''' keeps 7 characters, "C:\Temp".
	''' </summary>
	Private Function TrimNull(ByRef strArg As String) As String
		Dim nPos As Integer

		'文字列中に最初の[NULL]がある位置を求める
		nPos = InStr(strArg, vbNullChar)

		If nPos > 0 Then
			'[NULL]を除いた部分を返す
			TrimNull = Left(strArg, nPos - 1)
		Else
			' A string with no null yields vbNullString, not the input unchanged.
			TrimNull = vbNullString
		End If

	End Function

End Module

Partial Class Form6
	''' <summary>
	''' InitializeComponent must run in the constructor so the designer-built controls exist before
	''' the form is used.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
End Class
