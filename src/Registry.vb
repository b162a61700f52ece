Option Strict Off
Option Explicit On
Imports Microsoft.Win32

''' <summary>
''' Handles that regOpenKey gives out count up from 1 and are never reused, so a closed handle can't
''' reach a key opened later; a key that fails to open uses up no number.
''' </summary>
Module RegistryAccess
	' =================================================================================
	' 　機能　　：　レジストリの読込み
	' 　備考　　：　キーハンドルは開いたキーの番号
	' =================================================================================

	Public Const HKEY_CURRENT_USER As Integer = &H80000001

	''' <summary>
	''' Each entry holds a key from a successful regOpenKey until regCloseKey closes and removes it.
	''' </summary>
	Private openKeys As New Dictionary(Of Integer, RegistryKey)
	Private lastKeyHandle As Integer

	'-------------------------------------------------------------------------------------------------
	'   機能　キーを開く
	'   戻り　True:開いた　False:キーがない　引数 keyHandle : 開いたキーのハンドル
	'-------------------------------------------------------------------------------------------------
	Public Function regOpenKey(ByVal hKey As Integer, ByVal subkey As String, ByRef keyHandle As Integer) As Boolean
		Dim key As RegistryKey = Nothing
		' Only HKEY_CURRENT_USER is served: any other root leaves key Nothing, so the call returns
		' False as though the subkey were missing.
		If hKey = HKEY_CURRENT_USER Then
			key = Registry.CurrentUser.OpenSubKey(subkey)
		End If
		If key Is Nothing Then
			Return False
		End If
		lastKeyHandle = lastKeyHandle + 1
		openKeys.Add(lastKeyHandle, key)
		keyHandle = lastKeyHandle
		Return True
	End Function

	'-------------------------------------------------------------------------------------------------
	'   機能　文字列値を読む
	'   戻り　True:読込み　False:値がない　引数 value : 値
	'-------------------------------------------------------------------------------------------------
	Public Function regQueryStringValue(ByVal keyHandle As Integer, ByVal valueName As String, ByRef value As String) As Boolean
		Dim data As Object = Nothing
		' An unknown or closed handle and a missing value both give False and leave value as it
		' was.
		If openKeys.ContainsKey(keyHandle) Then
			data = openKeys(keyHandle).GetValue(valueName)
		End If
		If data Is Nothing Then
			Return False
		End If
		' A non-string value is turned into text, so a DWORD of 5 comes back as "5".
		value = CStr(data)
		Return True
	End Function

	Public Sub regCloseKey(ByVal keyHandle As Integer)
		' Closing an unknown handle, or one already closed, does nothing.
		If openKeys.ContainsKey(keyHandle) Then
			openKeys(keyHandle).Close()
			openKeys.Remove(keyHandle)
		End If
	End Sub
End Module
