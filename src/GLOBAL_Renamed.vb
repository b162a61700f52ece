' Module-level public fields give the whole program one shared copy of each value without any
' instance, and Option Strict Off allows late-bound use of the Object-typed ones.
Option Strict Off
Option Explicit On
Module GLOBAL_Renamed
	
	' =================================================================================
	' 　クラス名：　GLOBAL
	' 　機能　　：　プログラム中の変数を定義
	' 　備考　　：　
	' =================================================================================
	
	Public datum As Object
	Public oPass1 As Object
	Public XreadD As Object
	Public wPass As Object
	Public oPass2 As Object
	Public dID As Object
	Public aCode As Integer
	Public XreadAcc As Integer
	Public Data As Integer
	Public valid As String
	Public nl As String
	Public pHomeDir As String
End Module
