' Shared helpers for a file-conversion front end: Win32 and native-library entry points,
' module-wide state for source and destination files and process launching, and path, disk,
' version and folder utilities. CheckExtType turns a source file's three-letter extension into the
' target conversion type, and reads Form1's radio buttons only when the source is MDG. Path
' helpers shorten a path for display, expand %NAME% environment references until nothing changes,
' and create directories one segment at a time. CreateUserFolder uses the OS number from
' vbGetVersion to choose the profile layout, builds the per-user folder chain with chkDirExist and
' checkAndMakeDir, and stores the result in GLOBAL_Renamed.pHomeDir.
Option Explicit On
Imports System.Runtime.InteropServices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Module1
    Public Declare Function SuspendThread Lib "kernel32" (ByVal hThread As Integer) As Integer
    Public Declare Function ResumeThread Lib "kernel32" (ByVal hThread As Integer) As Integer
    Public Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
    ''' <summary>
    ''' The ANSI aliases write into ByVal String buffers, so a caller must pre-size each buffer, for
    ''' example with New String(vbNullChar, n), and cut the result at the first null.
    ''' </summary>
    Public Declare Function GetTempFileName Lib "kernel32" Alias "GetTempFileNameA" (ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As String) As Integer
    Public Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer
    Public Declare Function sysFilebSetDxfParams Lib "cvflbr32" (ByVal hwnd As Integer, ByVal lpPrmPath As String, ByVal lpPrmFile As String, ByVal mode As Short) As Integer
    Public Declare Function sysKrnlGetModulePathName Lib "cvsys32" (ByVal lpszRetBuf As String, ByVal cbRetBuf As Short) As Integer
    Public Declare Function sysKrnlGetDefFilePathName Lib "cvsys32" (ByVal lpszRetBuf As String, ByVal cbRetBuf As Short) As Integer
    Public Declare Function ChangeAngle Lib "dblcalc" (ByVal lpszDegBuf As String, ByVal lpszRadBuf As String) As Integer

    Public Declare Sub ClearOvLog Lib "MDrafCv" ()


    Public Const OFS_MAXPATHNAME As Short = 128

    Public Const S_CvOutV5 As Short = 0     'タックＶ５形式で変換
    Public Const S_CvOutV4 As Short = 1     'タックＶ4形式で変換
    Public Const S_CvOutV3 As Short = 2     'タックＶ3形式で変換
    Public Const S_CvV4V4 As Short = 3     'PRW Ver4 形式変換

    ''' <summary>
    ''' These are bit flags to be OR-ed into STARTUPINFO.dwFlags; each one tells process creation
    ''' which of the matching STARTUPINFO members to read.
    ''' </summary>
    Public Const STARTF_USESHOWWINDOW = &H1 'ShowWindow で表示状態を複数し，nCmdShowメンバを参照する
    Public Const STARTF_USESIZE = &H2 'ウィンドウの幅と高さを計算した点で表す
    Public Const STARTF_USEPOSITION = &H4 'ウィンドウの初期位置を計算した点を表す
    Public Const STARTF_USECOUNTCHARS = &H8 'コンソールウィンドウコマンドバッファの幅，高さを計算する
    Public Const STARTF_USEFILLATTRIBUTE = &H10  'コンソールウィンドウの前景色，背景色を表す値を計算する
    Public Const STARTF_RUNFULLSCREEN = &H20  'フルスクリーンコンソールよりも，フルスクリーンコンソールを使用する
    Public Const STARTF_FORCEONFEEDBACK = &H40  'OSが処理中のフィードバック(ブルーブールなど)
    Public Const STARTF_FORCEOFFFEEDBACK = &H80  'OSが処理中でないフィードバック(カーソルの形など)を行なう
    Public Const STARTF_USESTDHANDLES = &H100  'ハンドルを使用し，標準の入出力，エラー出力をリダイレクトする

    ''' <summary>
    ''' The SW_ values go into STARTUPINFO.wShowWindow, and process creation reads that member only
    ''' when STARTF_USESHOWWINDOW is set in dwFlags.
    ''' </summary>
    Public Const SW_HIDE As Short = 0  'ウィンドウを隠し，他のウィンドウをアクティブにする
    Public Const SW_SHOWNORMAL As Short = 1  'ウィンドウをアクティブにして表示．最大化最小化されている場合は元のサイズに戻す
    Public Const SW_NORMAL As Short = 1  'SW_SHOWNORMALと同じ
    Public Const SW_SHOWMINIMIZED As Short = 2  'ウィンドウをアクティブにして，アイコンで表示する
    Public Const SW_SHOWMAXIMIZED As Short = 3  'ウィンドウをアクティブにして，最大化表示する
    Public Const SW_MAXIMIZE As Short = 3  'SW_SHOWMAXIMIZEDと同じ
    Public Const SW_SHOWNOACTIVATE As Short = 4  'ウィンドウを直前のサイズと位置に表示する
    Public Const SW_SHOW As Short = 5  'ウィンドウをアクティブにし，現在のサイズと位置で表示
    Public Const SW_MINIMIZE As Short = 6  '全てのウィンドウをアイコンで表示する
    '                                               (Zオーダーによる)次の最上部のウィンドウをアクティブにする
    Public Const SW_SHOWMINNOACTIVE As Short = 7  'ウィンドウをアイコンで表示する
    Public Const SW_SHOWNA As Short = 8  'ウィンドウの状態を変更せず，直前のサイズと位置で表示する
    Public Const SW_RESTORE As Short = 9  'ウィンドウをアクティブにし，直前のサイズと位置に表示する
    Public Const SW_SHOWDEFAULT As Short = 10 'SW_SHOWNORMAL と同じ
    Public Const SW_MAX As Short = 10

    ''' <summary>
    ''' As a process creation flag this starts the new main thread suspended; it does not run until
    ''' ResumeThread is called on ProcessInfo.hThread.
    ''' </summary>
    Public Const CREATE_SUSPENDED = 4    '起動時に一旦スレッドの実行を中断する

    ''' <summary>
    ''' In VB.NET this hex literal is the Integer -1, the all-ones pattern that Win32 wait functions
    ''' read as "no timeout".
    ''' </summary>
    Public Const INFINITE = &HFFFFFFFF    '無限

    ''' <summary>
    ''' These module-level strings carry the source and output locations between the forms; each
    ''' starts as "" so concatenating them never meets Nothing.
    ''' </summary>
    Public srcFile As String = ""    'OverLayされたデータ
    Public dstFile As String = ""    'CONVされたデータファイル(フルパス)
    Public dstPath As String = ""    'CONVされたデータのパス
    Public dstLayName As String = ""
    ''' <summary>
    ''' The field order matches the Win32 PROCESS_INFORMATION that process creation fills in; the
    ''' handles are held as 32-bit Integers.
    ''' </summary>
    Public Structure PROCESS_INFORMATION
        Dim hProcess As Integer   '新しいプロセスのハンドル
        Dim hThread As Integer    '新しいスレッドのハンドル
        Dim dwProcessId As Integer    'プロセスID
        Dim dwThreadId As Integer     'スレッドID
    End Structure

    ''' <summary>
    ''' The field order mirrors Win32 STARTUPINFO, and cb must hold the structure's byte size before
    ''' the structure is passed to process creation.
    ''' </summary>
    Public Structure STARTUPINFO
        Dim cb As Integer     'この構造体のバイト数
        Dim lpReserved As Integer     'Windows NTでのみ使用する必要があり，他のシステも必ずNullを設定しなければならない
        Dim lpDeskTop As Integer      'プロセスが操作するシンダステム上のデスクトップ名，またはウィンドウステーション事
        Dim lpTitle As Integer        '“コマンドプレイト”ウィンドウのタイトル
        Dim dwX As Integer        'ウィンドウの横方向のオフセット値
        Dim dwY As Integer        'ウィンドウの縦方向のオフセット値
        Dim dwXSize As Integer        'ウィンドウの横幅
        Dim dwYSize As Integer        'ウィンドウの高さ
        Dim dwXCountChars As Integer      'コンソールウィンドウの水平方向のコマンドプッファの幅
        Dim dwYCountChars As Integer      'コンソールウィンドウの垂直方向のコマンドプッファの幅
        Dim dwFillAttribute As Integer    '前景色，背景色を設定する値
        Dim dwFlags As Integer        'ウィンドウの表示方法や，キャラクタタイプ，ハンドルを使用するか等のTF否を設定
        Dim wShowWindow As Short      '最初に表示されるときのウィンドウの状態を設定する
        Dim cbReserved2 As Short      '無視，"SW_～"の値を設定
        Dim lpReserved2 As Byte       '無視
        Dim hStdInput As Integer      '標準入力を使用する場合，その入力ハンドル設定
        Dim hStdOutput As Integer     '標準出力を使用する場合，その入力ハンドルを設定
        Dim hStdError As Integer      '標準エラー出力を使用する場合，その入力ハンドルを設定
    End Structure

    ''' <summary>
    ''' A single shared StartUp and ProcessInfo pair, so only one launched process is tracked at a
    ''' time.
    ''' </summary>
    Public StartUp As STARTUPINFO
    Public ProcessInfo As PROCESS_INFORMATION
    Public sNULL As String
    ''' <summary>
    ''' These values match the drive types returned by the Win32 GetDriveType call.
    ''' </summary>
    Public Const DRIVE_REMOVABLE As Short = 2
    Public Const DRIVE_FIXED As Short = 3
    Public Const DRIVE_REMOTE As Short = 4
    Public Const DRIVE_CDROM As Short = 5
    Public Const DRIVE_RAMDISK As Short = 6

    Public dxfParamFile As String   'DXFパラメータファイル名
    Public dxfParamPath As String   'DXFパラメータファイルパス
    Public cvExtName As String  '変換パラメータに合わせた出力拡張子
    ''' <summary>
    ''' The result is never assigned, so callers get Nothing; the only effect is the warning box
    ''' about an invalid extension.
    ''' </summary>
    Public Function DispErrorMsg() As Object
        Dim st As String
        Dim msgStyle As Integer
        Dim msgTitle As String
        Dim mRet As Integer

        st = "指定された拡張子が正しくありません。"
        msgStyle = vbExclamation
        msgTitle = "M-Draf データコンバータ"
        mRet = MsgBox(st, msgStyle, msgTitle)
    End Function
    '-------------------------------------------------------------------------------------------------
    '   機能　指定パス名から種類を判定する。
    '   戻り　String.Empty:エラー,　引数 : chkString
    '   備考  Nothing
    '-------------------------------------------------------------------------------------------------
    Public Function CheckExtType(ByVal chkString As String) As String
        Dim buffer As String
        Dim SynName As String       ' 変換種

        ' Only the last three characters are compared, case-folded; "C:\work\plan.piw" gives "PIW"
        ' and maps to "MDG", and a name with no dot but ending in those letters is treated the
        ' same way.
        buffer = Right(chkString, 3)
        buffer = StrConv(buffer, vbUpperCase)   'コンバートファイル種を自動設定時();
        ' MDG is the one source whose target depends on the UI; if none of the four radio buttons
        ' is checked, SynName stays unassigned and Nothing is returned rather than String.Empty.
        If buffer = "MDG" Then
            ' MDG->それ以外(検索/コンバート)
            If Form1.btnPi3.Checked = True Then
                SynName = "PI3"
            ElseIf Form1.btnPiw.Checked = True Then
                SynName = "PIW"
            ElseIf Form1.btnDxf.Checked = True Then
                SynName = "DXF"
            ElseIf Form1.btnDwg.Checked = True Then
                SynName = "DWG"
            End If
        ElseIf buffer = "PIW" Then
            SynName = "MDG"
        ElseIf buffer = "PI3" Then
            SynName = "MDG"
        ElseIf buffer = "PR3" Then         'Ver6.0以降のPRW
            SynName = "MDG"
        ElseIf buffer = "DXF" Then
            SynName = "MDG"
        ElseIf buffer = "DWG" Then
            SynName = "MDG"
        ElseIf buffer = "SYW" Then
            SynName = "SYD"
        ElseIf buffer = "SY3" Then
            SynName = "SYD"
        ElseIf buffer = "SYD" Then
            SynName = "SYW"
        ElseIf buffer = "CNV" Then
            SynName = "PIW"
        ElseIf buffer = "PRW" Then
            ' PRW maps to itself, unlike the other recognised types, which each map to a different
            ' type.
            SynName = buffer
        Else
            ' Callers treat String.Empty as "unsupported extension".
            SynName = String.Empty     'エラー
        End If

        Return SynName
    End Function
    Public Function AllSetFilePath(ByRef FullPath As String) As String
        Dim head As String
        Dim vcnt As Short
        Dim tail As String
        Dim path As String

        ' Keeps the first three characters (normally the drive root) and scans backwards for the
        ' last backslash; "C:\data\sub\plan.mdg" stops at position 12, giving tail "\plan.mdg" and
        ' the result "C:\...\plan.mdg".
        head = Left(FullPath, 3)
        vcnt = Len(FullPath)
        While vcnt >= 1
            path = Mid(FullPath, vcnt, 1)
            If path = "\" Then Exit While
            vcnt -= 1
        End While

        ' When there is no backslash, vcnt ends at 0, and Right with Len+1 returns the whole
        ' string, so the full name follows the "...".
        tail = Right(FullPath, Len(FullPath) - vcnt + 1)
        AllSetFilePath = head + "..." + tail
    End Function


    Public Function dispChildForm(ByRef formFlag As Byte) As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim SX As Integer
        Dim SY As Integer

        ' Finds Form1's centre by adding half the client size to its screen position, working in
        ' twips; the later twips-to-pixels conversion undoes this, so the centring is effectively
        ' in pixels.
        X = CInt(VB6.PixelsToTwipsX(Form1.Left) + VB6.PixelsToTwipsX(Form1.ClientRectangle.Width) / 2)
        Y = CInt(VB6.PixelsToTwipsY(Form1.Top) + VB6.PixelsToTwipsY(Form1.ClientRectangle.Height) / 2)
        ' Flag 0 shows Form2 modeless with its progress bar reset to 0 of 100; flags 1 and 2 show
        ' Form3 modally with G_MODE set to the same value; any other flag does nothing. The
        ' function result is never set, so it returns 0.
        If formFlag = 0 Then
            SX = CInt(X - VB6.PixelsToTwipsX(Form2.Width) / 2)
            SY = CInt(Y - VB6.PixelsToTwipsY(Form2.Height) / 2)
            Form2.Left = CInt(VB6.TwipsToPixelsX(SX))
            Form2.Top = CInt(VB6.TwipsToPixelsY(SY))
            Form2.ProcBar.Max = 100
            Form2.ProcBar.Value = 0
            Form2.Show()
        ElseIf formFlag = 1 Then
            SX = CInt(X - VB6.PixelsToTwipsX(Form3.Width) / 2)
            SY = CInt(Y - VB6.PixelsToTwipsY(Form3.Height) / 2)
            Form3.Left = CInt(VB6.TwipsToPixelsX(SX))
            Form3.Top = CInt(VB6.TwipsToPixelsY(SY))
            Form3.G_MODE = 1
            Form3.ShowDialog()
        ElseIf formFlag = 2 Then
            SX = CInt(X - VB6.PixelsToTwipsX(Form3.Width) / 2)
            SY = CInt(Y - VB6.PixelsToTwipsY(Form3.Height) / 2)
            Form3.Left = CInt(VB6.TwipsToPixelsX(SX))
            Form3.Top = CInt(VB6.TwipsToPixelsY(SY))
            Form3.G_MODE = 2
            Form3.ShowDialog()
        End If
    End Function

    Public Function getFreeSpaceStr(ByVal wkDrv As String) As String
        '*****************************************************************************************
        ' 機能：    指定ドライブの空きディスク容量を取得する
        ' 戻り値：  String ： その容量(ex. 200 MB)
        '*****************************************************************************************
        Dim lpBytesPerSector As Integer
        Dim lpNumberOfFreeClusters As Integer
        Dim lpSectorsPerCluster As Integer
        Dim lpTotalNumberOfClusters As Integer
        Dim ret As Integer
        Dim frSizeD As Double
        Dim frSizeI As Double
        Dim bytsPerSecI As Double
        Dim secsPerCltI As Double
        Dim freeCluI As Double
        Dim strResult As String
        Dim iValue As Integer      '最終的な値

        ' If the call fails for the path as given, it retries with the first three characters (the
        ' root, such as "D:\"); if both fail, the counts stay 0 and the result is " 0 MB".
        ret = GetDiskFreeSpace(wkDrv, lpSectorsPerCluster, lpBytesPerSector, lpNumberOfFreeClusters, lpTotalNumberOfClusters)
        If ret = 0 Then
            Dim tmpStr As String
            tmpStr = Left(wkDrv, 3)
            ret = GetDiskFreeSpace(tmpStr, lpSectorsPerCluster, lpBytesPerSector, lpNumberOfFreeClusters, lpTotalNumberOfClusters)
        End If

        freeCluI = lpNumberOfFreeClusters
        secsPerCltI = lpSectorsPerCluster
        bytsPerSecI = lpBytesPerSector
        '総空き容量を計算
        frSizeD = freeCluI * secsPerCltI * bytsPerSecI
        frSizeI = frSizeD / 1024 / 1024
        ' That example is 3906.25 MB, which is over 1024, so it is rescaled to 3.81 GB and
        ' truncated to 3. Str adds a leading sign space, giving " 3 GB".
        If frSizeI > 1024 Then
            frSizeI = frSizeD / 1024 / 1024 / 1024
            iValue = CInt(Int(frSizeI))
            strResult = Str(iValue) + " GB"
        Else
            iValue = CInt(Int(frSizeI))
            strResult = Str(iValue) + " MB"
        End If
        Return strResult
    End Function
    Public Function GetModulePath() As String
        Dim pathName As String, dummy As Object
        Dim cEnvPath As String

        pathName = New String(vbNullChar, 260)
        ' With a null module handle, GetModuleFileName returns the running executable's path into
        ' the 260-character buffer, and the text is cut at the first null.
        dummy = GetModuleFileName(0, pathName, 260)
        pathName = Left(pathName, InStr(pathName, vbNullChar) - 1)
        cEnvPath = New String(vbNullChar, 260)
        dummy = ExtractPathName(pathName, cEnvPath, 260)
        cEnvPath = Left(cEnvPath, InStr(cEnvPath, vbNullChar) - 1)
        Dim cEndChr As String
        cEndChr = Right(cEnvPath, 1)
        ' A trailing backslash is added when missing, so callers can append a file name directly.
        If cEndChr <> "\" Then
            GetModulePath = cEnvPath & "\"
        Else
            GetModulePath = cEnvPath
        End If
    End Function
    Public Function NullDelChr(ByRef Nulltext As String) As String
        Dim cLength As Short
        Dim cLastchar As String
        Dim cBuff As String
        Dim buff_RET As String

        cBuff = Nulltext
        ' Trim removes only spaces, so trailing nulls are stripped one at a time afterwards; "AB"
        ' followed by two nulls becomes "AB", and an empty string ends at once because Right("",
        ' 1) is "".
        cBuff = Trim(cBuff)
        Do
            cLength = Len(cBuff)
            cLastchar = Right(cBuff, 1)
            If cLastchar <> vbNullChar Then
                buff_RET = cBuff
                Exit Do
            Else
                cBuff = Left(cBuff, cLength - 1)
            End If
        Loop
        NullDelChr = buff_RET
    End Function
    Public Sub Main_Renamed()
        Form1.Show()
    End Sub

    Public Sub vbGetVersion(ByRef nOS As Short, ByRef dVer As Double)
        Const VER_PLATFORM_WIN32s As Short = 0
        Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
        Dim version As Integer
        Dim ver As Integer
        Dim strVer As String

        version = GetVersion()
        ' XOR with &HFFFF0000 inverts the high word, and ANDing with the original clears it,
        ' leaving the low word; the low byte is the major version and the next byte is the minor
        ' version.
        ver = version And (version Xor &HFFFF0000)
        ' For a low word of &H0106 this builds "6.1", so dVer becomes 6.1.
        strVer = CStr((ver Xor (ver And &HFF00))) & "." & CStr(((ver And &HFF00) \ 256))

        dVer = CDbl(Val(strVer))
        ' The top bit of GetVersion marks the Windows 9x family, which is reported as 1.
        If ((version And &H80000000)) Then
            nOS = VER_PLATFORM_WIN32_WINDOWS
        ElseIf dVer >= 4.0# Then
            ' CShort rounds, so 6.1 becomes 6 and 5.1 becomes 5; CreateUserFolder compares this
            ' value with 5 to choose the profile layout.
            nOS = CShort(dVer)
        Else
            nOS = VER_PLATFORM_WIN32s
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------
    '   機能　指定パス名の環境変数を実際の文字列内容へ変換する。
    '   戻り　無し　引数strTheDir：パス　他
    '   備考
    '-------------------------------------------------------------------------------------------------
    Public Sub expandEnvPath(ByRef strTheDir As String)
        Dim loopIndex As Integer
        Dim i As Integer
        Dim lenTh As Integer

        Dim strEnvName As String
        Dim strEnvTemp As String
        Dim chrSlash As String
        Dim chrInter As String
        Dim strTempRes As String
        Dim WorkStr As String

        chrSlash = Chr(92)          ' "\"
        chrInter = Chr(37)          ' "%"
        ' Whole passes repeat until one pass changes nothing, so a variable whose value itself
        ' contains %NAME% is also expanded; "%TEMP%\conv" with TEMP=C:\Tmp becomes "C:\Tmp\conv",
        ' and the second pass stops.
        Do
            strTempRes = ""
            WorkStr = strTheDir
            Do
                loopIndex = InStr(WorkStr, chrInter)
                If loopIndex <= 0 Then Exit Do
                strTempRes = strTempRes & Left(WorkStr, loopIndex - 1)
                strEnvTemp = Right(WorkStr, Len(WorkStr) - loopIndex)
                i = InStr(strEnvTemp, chrInter)
                lenTh = InStr(strEnvTemp, chrSlash)
                ' A "%" with no closing "%", or with a backslash before the closing one, is kept
                ' as literal text up to and including that backslash; "50%\x" stays "50%\x".
                If i <= 0 Or (lenTh > 0 And lenTh < i) Then
                    strTempRes = strTempRes & chrInter & Left(strEnvTemp, lenTh)
                    WorkStr = Right(strEnvTemp, Len(strEnvTemp) - lenTh)
                Else
                    strEnvName = Left(strEnvTemp, i - 1)
                    WorkStr = Environ(strEnvName)
                    If Len(WorkStr) > 0 Then
                        strTempRes = strTempRes & WorkStr
                    Else
                        ' An unset or empty variable is put back as %NAME%, so the next pass sees
                        ' the same text and the outer loop ends.
                        strTempRes = strTempRes & chrInter & strEnvName & chrInter
                    End If
                    WorkStr = Right(strEnvTemp, Len(strEnvTemp) - i)
                End If
            Loop
            strEnvTemp = strTempRes & WorkStr
            If strEnvTemp = strTheDir Then Exit Do
            strTheDir = strTempRes & WorkStr
        Loop
    End Sub
    '*****************************************************************************************
    ' 機能：    指定パスのディレクトリを作成する
    ' 引数：    String ： ディレクトリパス
    ' 戻り値：  Boolean : エラーの場合 false
    '****************************************************************************************
    Public Function buildDirectory(ByRef strTheDir As String) As Boolean
        Dim i As Short
        Dim totalLen As String
        Dim crDir As String
        Dim msgStyle As Integer
        Dim msgTitle As String
        Dim chkDirRet As Boolean
        Dim msg As String  '確認用メッセージ
        Dim ResCode As Integer

        msg = ""
        chkDirRet = False
        crDir = ""
        ' Adding a final backslash makes every segment end with a separator; "D:\out\a" is checked
        ' and created as "D:", then "D:\out", then "D:\out\a".
        totalLen = strTheDir & "\"
        Do
            i = InStr(totalLen, "\")            '\ のある場所を返す
            crDir = crDir & Left(totalLen, i - 1)  '区切られた部分文字列を代入
            totalLen = Right(totalLen, Len(totalLen) - i)

            '引数１(新しく作成するディレクトリの絶対パス)の、絶対パスの部分だけ書き込まれていた場合、その場所が、C:とかならエラー処理へ(Win95対策)
            chkDirRet = chkDirExist(crDir)  '　ディレクトリ存在チェック
            If chkDirRet = False Then   'M-FILEから呼ばれたときに、下のを行うと１回はいるのでループがもとに戻る。
                ' A missing prefix that ends in ":" is a drive that does not exist, so the user is
                ' warned and nothing is created.
                If Right(crDir, 1) = ":" Then   'M-Fileから呼ばれたとき(M-Fileはカレントディレクトリ移動でCD C:\のようにしている)、この場所はでない
                    msg = "ドライブ名異常「" & strTheDir & "」"
                    msgStyle = vbOKOnly + vbExclamation
                    msgTitle = "M-Draf データコンバータ"
                    ResCode = MsgBox(msg, msgStyle, msgTitle)
                    Return (False)
                End If
                ' A failed MkDir jumps to errFile, which returns False; directories already
                ' created by earlier passes are left in place.
                On Error GoTo errFile
                MkDir(crDir)           'ディレクトリ作成関数
                On Error GoTo 0
            End If
            ' ディレクトリが見つからない場合にエラーが発生した時点でエラー処理へ
            crDir = crDir + "\"
        Loop While (Len(totalLen) > 0)

        Return True

errFile:
        ' ディレクトリ作成でのエラーはこの処理までエラー処理せず、ここでお知らせする。
        Return False
    End Function
    Public Function chkDirExist(ByRef chkDir As String) As Boolean
        On Error GoTo LError
        Dim ret As Short
        ' GetAttr raises an error for a missing path, and the handler turns that into False; any
        ' existing path, file or directory, returns True.
        ret = GetAttr(chkDir)
        Return True
LError:
        Return False
    End Function

    '*****************************************************************************************
    ' 機能：    ユーザーのゲストフォルダを作成する
    ' 戻り値：  なし
    '****************************************************************************************
    Public Sub CreateUserFolder(ByRef pHwnd As Integer, ByRef nOS As Short)
        Dim chk As Boolean
        Dim newPath As String
        Dim ShellStr As New VB6.FixedLengthString(256 * 2)
        ' ユーザーのゲストフォルダを見つける
        newPath = Environ("USERPROFILE") 'Win7対応
        chk = chkDirExist(newPath)
        If chk = False Then
            checkAndMakeDir(newPath)
        End If
        ' Above 5 (major version 6 or later), the per-user data root is AppData\Local; otherwise
        ' it is Local Settings\Application Data.
        If nOS > 5 Then
            newPath = newPath + "\AppData"
        Else
            newPath = newPath + "\Local Settings"
        End If
        chk = chkDirExist(newPath)
        If chk = False Then
            checkAndMakeDir(newPath)
        End If
        If nOS > 5 Then
            newPath = newPath + "\Local"
        Else
            newPath = newPath + "\Application Data"
        End If
        chk = chkDirExist(newPath)
        If chk = False Then
            checkAndMakeDir(newPath)
        End If
        ' メーカーのフォルダ
        newPath = newPath + "\Sybelix"
        chk = chkDirExist(newPath)
        If chk = False Then
            checkAndMakeDir(newPath)
        End If
        ' アプリケーションのフォルダ
        newPath = newPath + "\MDCONV2013"
        chk = chkDirExist(newPath)
        If chk = False Then
            checkAndMakeDir(newPath)
        End If
        ' The final vendor and application folder path is shared through GLOBAL_Renamed.pHomeDir;
        ' it is stored even if creating it failed.
        GLOBAL_Renamed.pHomeDir = newPath
    End Sub
    ' フォルダがない場合に作るルーチン
    Sub checkAndMakeDir(ByRef path As String)
        Dim ret As Short

        ' Resume Next swallows the errors from both calls, for example when the folder already
        ' exists or cannot be created, so callers learn of failure only by checking again.
        On Error Resume Next
        ret = GetAttr(path)
        MkDir(path)
    End Sub

End Module
