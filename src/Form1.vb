' Drives a batch drawing-file converter window. The user picks a source folder, a source file type
' and an output type, then converts either the files selected in srcFileList or, in relative-path
' mode, every matching file in the folder tree. Combo1 and fileTypeList mirror each other through
' their change handlers, and the output radio buttons set CnvMode and the DXF parameter controls.
' Every conversion goes through ConvertFile, which settles the target name and the overwrite
' questions, then either drives a COM automation object or calls CvDataMix, optionally appending
' to convert.log. The hidden TestFileList and TestDirList are shared by the recursive walkers, so
' each walker re-points TestDirList at its own folder after every recursive call.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class Form1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' 1 when DXF, DWG or PiW output is chosen and 0 for PI3 output;
	''' fileTypeList_SelectedIndexChanged reads it to decide whether OldVSt is shown for MDG
	''' sources.
	''' </summary>
	Dim CnvMode As Short
	Dim SelectTypeMode As Short

    ''' <summary>
    ''' True only after the network key check in Form1_Load succeeds; cnvExit_Click and
    ''' Form1_FormClosed then call closeNetSentinelPro to release the connection.
    ''' </summary>
    Dim NetSentinelUse As Boolean
    Private Declare Function checkSentinelPro Lib "ChkSentiPro.dll" () As Integer
	''' <summary>
	''' Compared against the kind id returned by vbGetVersion in Form1_Load; kinds at or above
	''' OS_WINNT40 take the per-user settings folder.
	''' </summary>
	Const OS_WINNT351 As Short = 0
	Const OS_WIN95 As Short = 1
	Const OS_WINNT40 As Short = 4

    Private Sub Check2_Click()

	End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button is checked and when it is cleared, so only the newly
    ''' checked button acts. Assigning Combo1.SelectedIndex re-enters Combo1_SelectedIndexChanged,
    ''' which selects source type 0 and calls this handler again; that second pass assigns the index
    ''' Combo1 already holds.
    ''' </summary>
    Private Sub btnDwg_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDwg.CheckedChanged
        If eventSender.Checked Then
            dxfParam.Enabled = True
            OldVSt.Visible = False
            refCheck.Enabled = True 'DWG もOK！
            CnvMode = 1
            Combo1.SelectedIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' Same as btnDwg_CheckedChanged, but maps to Combo1 entry 0, the entry that
    ''' Combo1_SelectedIndexChanged pairs with btnDxf.
    ''' </summary>
    Private Sub btnDxf_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDxf.CheckedChanged
        If eventSender.Checked Then
            dxfParam.Enabled = True
            OldVSt.Visible = False
            refCheck.Enabled = True 'DXF もOK！
            CnvMode = 1
            Combo1.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' CnvMode 0 is what makes fileTypeList_SelectedIndexChanged show and enable OldVSt for MDG
    ''' sources. The DXF parameter and reference controls are turned off for this output.
    ''' </summary>
    Private Sub btnPi3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPi3.CheckedChanged
        If eventSender.Checked Then
            dxfParam.Enabled = False
            OldVSt.Visible = True
            refCheck.Enabled = False 'PI3 もOK！
            CnvMode = 0
            Combo1.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' PiW output keeps CnvMode 1 but disables the DXF parameter and reference controls. Combo1
    ''' entry 2 later makes ConvertFile pass outMode 0 to CvDataMix.
    ''' </summary>
    Private Sub btnPiw_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPiw.CheckedChanged
        If eventSender.Checked Then
            dxfParam.Enabled = False
            OldVSt.Visible = False
            refCheck.Enabled = False
            CnvMode = 1 'PiW もok！
            Combo1.SelectedIndex = 2
        End If

    End Sub
    ''' <summary>
    ''' Depth-first search that returns True as soon as BasePath or any folder below it holds a file
    ''' matching MskPtn, and False for a tree with no match. It shares the hidden TestFileList and
    ''' TestDirList with the other walkers, so every recursive call leaves them pointing at a
    ''' subfolder.
    ''' </summary>
    Private Function TestTargetFileExist(ByRef BasePath As String, ByRef MskPtn As String) As Boolean
        Dim ii As Object
        Dim subPath As String
        Dim i As Short

        TestFileList.Path = BasePath
        TestFileList.Pattern = MskPtn
        TestFileList.Refresh()
        If (TestFileList.Items.Count <> 0) Then
            TestTargetFileExist = True
            Exit Function
        End If

        TestDirList.Path = BasePath
        TestDirList.Refresh()
        If (TestDirList.DirListCount = 0) Then
            TestTargetFileExist = False
            Exit Function
        End If

        For ii = 0 To TestDirList.DirListCount - 1
            subPath = TestDirList.DirList(ii)
            If TestTargetFileExist(subPath, MskPtn) = True Then
                TestTargetFileExist = True
                Exit Function
            End If
            ' The recursive call re-pointed TestDirList at the subfolder, so it is reset to
            ' BasePath and refreshed before DirList(ii + 1) is read; without this the loop would
            ' walk the child's entries.
            TestDirList.Path = BasePath
            TestDirList.Refresh()
        Next ii

        TestTargetFileExist = False

    End Function

    ''' <summary>
    ''' Fills dumFileList with every file under CheckPath that matches MskPtn, each shown relative
    ''' to srcFileList.Path. CheckPath must start with that root, because the prefix is the tail of
    ''' CheckPath past the root's length, led by a dot. For root "C:\src" and CheckPath "C:\src\a\",
    ''' the tail is "\a\" and file x.MDG is listed as ".\a\x.MDG". Files in the root itself get no
    ''' prefix.
    ''' </summary>
    Private Sub SetDumFileList(ByRef CheckPath As String, ByRef MskPtn As String)

        Dim distPath As String
        Dim ii As Integer
        Dim strLen As Short
        Dim i As Integer
        Dim subPath As String

        Dim strSrcPath As String

        strSrcPath = srcFileList.Path
        TestFileList.Path = CheckPath
        TestFileList.Pattern = MskPtn
        TestFileList.Refresh()
        For ii = 0 To TestFileList.Items.Count - 1
            If (CheckPath = strSrcPath) Then
                distPath = ""
            Else
                distPath = "." & Strings.Right(CheckPath, Len(CheckPath) - Len(strSrcPath))
            End If
            distPath = distPath & TestFileList.Items(ii)
            dumFileList.Items.Add(distPath)

        Next ii

        strSrcPath = ""
        TestDirList.Path = CheckPath
        TestDirList.Refresh()
        If (TestDirList.DirListCount = 0) Then
            Exit Sub
        End If
        For ii = 0 To TestDirList.DirListCount - 1
            subPath = TestDirList.DirList(ii)
            strLen = Len(subPath) - Len(CheckPath)
            distPath = Strings.Right(subPath, strLen)
            ' A separator is appended so that the prefix built in the recursive call ends with a
            ' backslash before the file name; for example "C:\src\a" becomes "C:\src\a\".
            If (Strings.Right(subPath, 1) <> "\") Then
                subPath = subPath & "\"
            End If
            SetDumFileList(subPath, MskPtn)
            ' Restores TestDirList to this folder after the recursion moved it, so that
            ' DirList(ii) keeps indexing this level.
            TestDirList.Path = CheckPath
            TestDirList.Refresh()
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the relative-path list from scratch with the current folder and pattern of
    ''' srcFileList. It runs whenever the source folder or type changes, so dumFileList shows what
    ''' ConvRelFolder would walk.
    ''' </summary>
    Private Sub RefreshDumFileList()
        dumFileList.Items.Clear()
        SetDumFileList(Me.srcFileList.Path, Me.srcFileList.Pattern)
        dumFileList.Refresh()
    End Sub

    ''' <summary>
    ''' Switches between converting the files selected in srcFileList and converting the whole
    ''' folder tree. In tree mode the convert button is enabled at once, since no selection is
    ''' needed, and CheckMkDirAuto decides whether source subfolders are recreated under the target.
    ''' Back in list mode the button stays disabled until srcFileList_SelectedIndexChanged sees
    ''' items.
    ''' </summary>
    Private Sub ChkRelPath_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRelPath.CheckStateChanged
        If ChkRelPath.CheckState = System.Windows.Forms.CheckState.Checked Then
            Me.srcFileList.Enabled = False
            Me.CmdFlAll.Enabled = False
            Me.cnvExec.Enabled = True
            Me.srcFileList.Visible = False
            Me.dumFileList.Visible = True
            RefreshDumFileList()
            Me.CheckMkDirAuto.Enabled = True
        Else
            Me.srcFileList.Enabled = True
            Me.CmdFlAll.Enabled = True
            Me.srcFileList.Refresh()
            Me.cnvExec.Enabled = False
            Me.srcFileList.Visible = True
            Me.dumFileList.Visible = False
            Me.CheckMkDirAuto.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Marks every entry of srcFileList as selected, because ConvSrcFileList converts only selected
    ''' entries.
    ''' </summary>
    Private Sub CmdFlAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdFlAll.Click
        Dim i As Short
        Dim FlItem As Integer

        FlItem = Me.srcFileList.Items.Count
        For i = 0 To FlItem - 1
            Me.srcFileList.SetSelected(i, True)
        Next i

    End Sub

    ''' <summary>
    ''' Converts one file from strSrcPath into strDstPath. Callers pass both with a trailing
    ''' backslash because names are appended directly. It returns True when the file was converted
    ''' or the user chose to skip it, and returns False only through the SystemError handler. The
    ''' target name keeps the source name up to and including its last dot and takes the extension
    ''' returned by CheckExtType. It reads the shared dxfParamPath, dxfParamFile and pHomeDir, and
    ''' sets the shared srcFile, dstFile and dstLayName before dispChildForm is called.
    ''' </summary>
    Private Function ConvertFile(ByRef strSrcPath As String, ByRef strSrcFile As String, ByRef strDstPath As String) As Boolean

        Dim Cnv As Boolean
        Dim LogFile As String
        Dim strCnvCmd As String
        Dim strDxfFlag As String
        Dim dxfOutFlag As Short
        Dim strBuff As String
        Dim Msg As String
        Dim retv As Integer
        Dim StrOutFile As String
        Dim CnvFile As String
        Dim tmpCnvFile As String
        Dim strExtType As String

        Dim dataCnvExec As Boolean
        Dim outMode As Integer
        Dim strSrcFullPath As String

        Dim spObj As Object
        Dim actDoc As Object

        Dim res As Boolean
        Cnv = False
        Dim strExecute As String = Chr(34) & GetModulePath() & "PIW2MDG.EXE" & Chr(34) & " "

        ' With no dot in strSrcFile, InStrRev returns 0 and the kept part is empty, so the target
        ' name is only the extension from CheckExtType.
        CnvFile = Strings.Left(strSrcFile, InStrRev(strSrcFile, ".")) ' "コンバート前のファイル
        strExtType = CheckExtType(strSrcFile)
        CnvFile = CnvFile & strExtType
        ' strExtType now holds the source extension in upper case; only the last three characters
        ' are compared.
        strExtType = Strings.Right(strSrcFile, 3)
        strExtType = StrConv(strExtType, vbUpperCase)
        ' The target's last three characters are checked too, so a conversion whose output is DXF
        ' or DWG also takes the DXF-parameter command form even when the source is neither.
        tmpCnvFile = Strings.Right(CnvFile, 3)
        tmpCnvFile = StrConv(tmpCnvFile, vbUpperCase)
        If ((strExtType = "DXF") Or (strExtType = "DWG")) Then
            dataCnvExec = True
        ElseIf (tmpCnvFile = "DXF") Or (tmpCnvFile = "DWG") Then 'SYD->SYWコンバート出力が通常と逆になるため追記
            dataCnvExec = True
        Else
            dataCnvExec = False
        End If


        ' From here on, any runtime error, including .NET exceptions, jumps to SystemError, which
        ' blames the target drive or file and returns False.
        On Error GoTo SystemError

        ' Combo1 entry 3 is the PIW-source route handled by the automation object below, which
        ' does not load the DXF parameter file.
        If (Me.Combo1.SelectedIndex <> 3) Then
            SetDXFParam(dxfParamPath & dxfParamFile)
        End If

        ' Per-layout output applies only when the source is DXF or DWG, updateCheck is clear,
        ' GetDxfPrmPaper is True and GetDxfPrmOldCnv is False. Each layout then gets a target
        ' named base_layout.ext. With one layout or none, the single-target check below runs
        ' instead.
        If ((strExtType = "DXF") Or (strExtType = "DWG")) And Me.updateCheck.Checked = False And GetDxfPrmPaper() And GetDxfPrmOldCnv() = False Then
            Dim layCnt As Integer = GetDxfLayoutCnt(strSrcPath & strSrcFile)
            If layCnt > 1 Then
                Dim DstFilePath As String = ""
                For i As Integer = 0 To layCnt - 1
                    Dim layName As String = Space(1024)
                    GetDxfLayoutName(i, layName)
                    ' The layout name arrives in a 1024-space buffer and is cut at its first NUL;
                    ' without a NUL, IndexOf gives -1, Substring throws, and control goes to
                    ' SystemError. For CnvFile "plan.MDG" and layout "L1", the target becomes
                    ' "plan_L1.MDG".
                    layName = layName.Substring(0, layName.IndexOf(Chr(0)))
                    DstFilePath = strDstPath & System.IO.Path.GetFileNameWithoutExtension(CnvFile) & "_" & layName & System.IO.Path.GetExtension(CnvFile)
                    ' dstFile holds the base name whenever dispChildForm(2) is called for this
                    ' layout.
                    dstFile = System.IO.Path.GetFileNameWithoutExtension(CnvFile)
                    ' Only the first layout target that already exists raises a question. Yes ends
                    ' the loop after the rename step, No skips the whole source file, and targets
                    ' not yet present are passed over silently.
                    If System.IO.File.Exists(DstFilePath) Then
                        Msg = DstFilePath & " は存在します。" & vbCrLf & "ファイルを変換しますか？"
                        retv = MsgBox(Msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M-Draf データコンバータ")
                        If (retv = MsgBoxResult.Yes) Then
                            srcFile = strSrcFile
                            dstLayName = "_" & layName & System.IO.Path.GetExtension(CnvFile)
                            retv = dispChildForm(2)
                            If dstFile <> "" Then
                                ' A non-empty dstFile left by dispChildForm becomes the new target
                                ' name with the original extension. It is then cleared, so the
                                ' next file starts empty.
                                CnvFile = dstFile & System.IO.Path.GetExtension(CnvFile)
                                dstFile = ""
                            End If
                            Exit For
                        ElseIf (retv = MsgBoxResult.No) Then
                            ConvertFile = True
                            Exit Function
                        End If
                    End If
                Next
                ' Jumps past the single-target existence check and its probe-and-delete step.
                GoTo ExecConvert
            End If
        End If
        'レイアウト出力時に上書確認用コード追加 - END

        If ((Dir(strDstPath & CnvFile, vbNormal) <> "") And updateCheck.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            ' Reached when the target exists and updateCheck is clear. Opening the file for binary
            ' write and closing it at once proves it is neither write-protected nor locked. A
            ' failure goes to SystemError before the user is asked anything.
            FileOpen(1, strDstPath & CnvFile, OpenMode.Binary, OpenAccess.Write)
            FileClose(1)

            Msg = strDstPath & CnvFile & " は存在します。" & vbCrLf & "ファイルを変換しますか？"
            retv = MsgBox(Msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M-Draf データコンバータ")
            ' Yes hands srcFile and dstFile to dispChildForm(1), and a non-empty dstFile
            ' afterwards replaces the target name. No skips this source but still returns True, so
            ' callers treat it as done.
            If (retv = MsgBoxResult.Yes) Then
                srcFile = strSrcFile
                dstFile = CnvFile
                retv = dispChildForm(1)
                If (dstFile <> "") Then
                    CnvFile = dstFile
                    dstFile = ""
                End If 'クラリファイアンするためのルーティン　2015/10/19
            ElseIf (retv = MsgBoxResult.No) Then
                ConvertFile = True
                Exit Function
            End If

        Else

            ' Reached when the target is missing or updateCheck is set. Opening for write creates
            ' the file if needed and tests that the folder is writable. Kill then removes it, so
            ' an existing target is deleted before conversion writes it again.
            FileOpen(1, strDstPath & CnvFile, OpenMode.Binary, OpenAccess.Write)
            FileClose(1)
            Kill(strDstPath & CnvFile)

        End If

ExecConvert:
        ' Reached either from the layout loop or after the checks above, with CnvFile holding the
        ' final target name.
        strSrcFullPath = strSrcPath & strSrcFile
        ' The DXF form of the command line also carries the quoted parameter file path and
        ' Str(refCheck.CheckState), which is " 1" when checked, because Str puts a leading space
        ' before non-negative numbers.
        If (dataCnvExec) Then
            strCnvCmd = strExecute & Chr(34) & strSrcFullPath & Chr(34) & " " & Chr(34) & strDstPath & CnvFile & Chr(34) & " " & Chr(34) & dxfParamPath & dxfParamFile & Chr(34) & " " & Chr(34) & Str(refCheck.CheckState) & Chr(34)
        Else
            strCnvCmd = strExecute & Chr(34) & strSrcFullPath & Chr(34) & " " & Chr(34) & strDstPath & CnvFile & Chr(34)
            If ((strExtType = "MDG" Or strExtType = "PIW") And Cnv = False) Then
                Cnv = True
            End If
        End If

        '社員用パラメータチェック追加STR
        Dim objSavePicPos(2) As Double
        ' PIW sources (Combo1 entry 3) are converted by a hidden automation instance. The source
        ' is opened, SavePic writes the target with a zero position array, and then QuitDB and
        ' Quit are called.
        If (Me.Combo1.SelectedIndex = 3) Then
            objSavePicPos(0) = 0
            objSavePicPos(1) = 0

            ' GetObject with an empty path starts a new instance of the class rather than
            ' attaching to a running one.
            spObj = GetObject("", "MDrafWin.Application")

            spObj.Visible = False
            spObj.Enable = True
            spObj.OpenFile(strSrcFullPath)
            actDoc = spObj.ActiveDocument

            retv = actDoc.SavePic(strDstPath & CnvFile, objSavePicPos, False)

            actDoc.QuitDB(False)
            spObj.Quit()

            '念のためタスクキル
            Dim pro() As Process = Process.GetProcessesByName("MDrafSpr")
            ' Kills every process with this name after Quit, whether or not it belonged to this
            ' conversion.
            For i As Integer = 0 To pro.Length - 1
                pro(i).Kill()
            Next

            ' The log line reports success purely by whether the target file exists once the
            ' automation object has quit.
            If Me.logCheck.Checked = True Then
                LogFile = pHomeDir & "\"
                LogFile = LogFile & "convert.log"
                If ((Dir(strDstPath & CnvFile, 0) <> "")) Then
                    strBuff = strSrcFile & " : 変換は正常終了しました。"
                Else
                    strBuff = strSrcFile & " : 変換先ファイルの書込みに失敗しました。"
                End If

                ' The entry is added by reading the whole existing log and writing it back with
                ' the new line, as UTF-16; the file is replaced, not appended to in place.
                Dim sTextLog As String = ""
                If chkFileExist(LogFile) = True Then
                    Dim fpLogR As System.IO.StreamReader
                    fpLogR = New System.IO.StreamReader(LogFile, System.Text.Encoding.GetEncoding("SJIS"))
                    sTextLog = fpLogR.ReadToEnd()
                    fpLogR.Close()
                End If

                Dim fpLog As System.IO.StreamWriter
                fpLog = New System.IO.StreamWriter(LogFile, False, System.Text.Encoding.GetEncoding("UNICODE"))
                fpLog.Write(sTextLog)
                fpLog.WriteLine(strBuff)
                fpLog.Flush()
                fpLog.Close()
            End If
        Else
            'MdrfPrint
            If (Me.Combo1.SelectedIndex = 2) Then
                ' outMode is 0 for PiW output (Combo1 entry 2) and 4 for every other route that
                ' reaches CvDataMix.
                outMode = 0
            Else
                outMode = 4
            End If

            ' Errors inside CvDataMix now go to CnvDataError, which returns True, so the
            ' disk-error message is not shown for them.
            On Error GoTo CnvDataError
            If (Me.logCheck.Checked = False) Then
                ' Passing pHomeDir makes CvDataMix log into that folder, while an empty string
                ' passes none. Its result lands in res, and ConvertFile returns True either way.
                res = CvDataMix(strSrcFullPath, strDstPath & CnvFile, outMode, "")
            Else
                res = CvDataMix(strSrcFullPath, strDstPath & CnvFile, outMode, pHomeDir)
            End If

        End If
        ConvertFile = True
        Exit Function

SystemError:
        ' GetDriveType returns 1 (DRIVE_NO_ROOT_DIR) when the target's root path is invalid. Any
        ' other value is reported as a write-protected or busy file or drive, and ConvertFile
        ' returns False.
        retv = GetDriveType(strDstPath)
        If (retv = 1) Then
            Msg = "変換先ディスクが正しく動作していません。"
        Else
            Msg = "変換先ファイルまたはドライブが書込み禁止、または使用中です。" & Err.Description & " " & Err.Number.ToString
        End If
        retv = MsgBox(Msg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
        Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)

        Exit Function

CnvDataError:
        ' Errors raised inside CvDataMix end here and count as handled.
        ConvertFile = True

    End Function
    ''' <summary>
    ''' Converts in list mode. A srcFileName ending in CNV is handed as a command file to the
    ''' external converter, which is started and waited for. Any other name requires a selection in
    ''' srcFileList, and every selected entry goes through ConvertFile into the shared dstPath.
    ''' ProcBar counts selected entries only.
    ''' </summary>
    Private Sub ConvSrcFileList()
        Dim i As Integer
        Dim SelNum As Short
        Dim Msg As String
        Dim lastChar As String
        Dim srcPath As String
        Dim StrRes As Integer
        Dim strExtType As String
        Dim Cnv As Boolean

        cnvExec.Enabled = False
        ProcBar.Visible = True
        ProcBar.Value = 0
        LabelCnv.Visible = True

        'PIW2MDG.EXEストリング設定
        Dim strExecute As String = Chr(34) & GetModulePath() & "PIW2MDG.EXE" & Chr(34) & " "

        'ファイル実行ストリング設定
        lastChar = Strings.Right(Me.srcFileList.Path, 1)
        ' srcPath must end in a backslash because file names are appended to it directly.
        If (lastChar = "\") Then
            srcPath = Me.srcFileList.Path
        Else
            srcPath = Me.srcFileList.Path & "\"
        End If

        ' A name starting with "*" is a bare pattern rather than a file, and none of the branches
        ' below runs for it.
        lastChar = Strings.Left(srcFileName.Text, 1)
        If lastChar = "*" Then

        Else
            On Error GoTo SystemError
            ' The name in srcFileName must exist in the source folder, even when several entries
            ' are selected; otherwise nothing is converted.
            If (Dir(srcPath & srcFileName.Text, vbNormal) = "") Then
                Msg = srcFileName.Text & " は存在しません。"
                StrRes = MsgBox(Msg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
                Exit Sub
            End If

            lastChar = Strings.Right(srcFileName.Text, 3)
            lastChar = StrConv(lastChar, vbUpperCase)
            ' A CNV file is appended, quoted, to the converter command line, which is run through
            ' CreateProcess below.
            If lastChar = "CNV" Then
                strExecute = strExecute & Chr(34) & srcPath & srcFileName.Text & Chr(34)
            Else
                ' Nothing is converted without at least one selected entry.
                If Me.srcFileList.SelectedIndex = -1 Then Exit Sub
                lastChar = Strings.Right(Me.dstDirPath.Text, 1)
                If (lastChar = "\") Then
                    dstPath = Me.dstDirPath.Text
                Else
                    dstPath = Me.dstDirPath.Text & "\"
                End If

                ' Selected entries are counted first, so ProcBar.Max equals the number of files
                ' about to be converted; for example, 3 of 10 selected gives Max 3 and Value 3 at
                ' the end. Free space is refreshed on every pass, selected or not.
                For i = 0 To Me.srcFileList.Items.Count - 1
                    If (Me.srcFileList.GetSelected(i) = True) Then
                        SelNum = SelNum + 1
                    End If
                Next

                For i = 0 To Me.srcFileList.Items.Count - 1
                    If (Me.srcFileList.GetSelected(i) = True) Then
                        Me.ProcBar.Max = SelNum
                        Cnv = ConvertFile(srcPath, Me.srcFileList.Items(i), dstPath)
                        Me.ProcBar.Value = Me.ProcBar.Value + 1
                    End If
                    Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)

                Next
                GoTo exitLoop
            End If

            ' Lets the form repaint before the UI thread blocks waiting for the converter.
            System.Windows.Forms.Application.DoEvents()

            ' STARTF_USESHOWWINDOW makes wShowWindow take effect, so the converter window appears
            ' without taking the focus (SW_SHOWNA). STARTF_FORCEONFEEDBACK shows the busy cursor
            ' while the process starts.
            With StartUp
                .cb = Len(StartUp)
                .dwFlags = STARTF_USESHOWWINDOW Or STARTF_FORCEONFEEDBACK
                .wShowWindow = SW_SHOWNA
            End With

            ' pHomeDir is added as the last quoted argument after the CNV file path.
            strExecute = strExecute & " """ & pHomeDir & """"
            StrRes = CreateProcess(sNULL, strExecute, 0, 0, 1, 0, sNULL, sNULL, StartUp, ProcessInfo)
            ' Waits until PIW2MDG.EXE ends. The result is not checked, and the handles are closed
            ' either way.
            StrRes = WaitForSingleObject(ProcessInfo.hProcess, INFINITE)
            StrRes = CloseHandle(ProcessInfo.hThread)
            StrRes = CloseHandle(ProcessInfo.hProcess)

            Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)

            GoTo exitLoop

SystemError:

            ' Reached from any runtime error after the existence check in this branch.
            ' GetDriveType 1 means the source root path is invalid; otherwise the source file is
            ' reported as unopenable.
            StrRes = GetDriveType(srcPath)
            If (StrRes = 1) Then
                Msg = "変換元ディスクが正しく動作していません。"
            Else
                Msg = "変換元ファイルがオープンできません。"
            End If

            StrRes = MsgBox(Msg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
            Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
            Exit Sub
exitLoop:
            ' Restores the idle state set up at the start of the method.
            cnvExec.Enabled = True
            ProcBar.Visible = False
            LabelCnv.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Counts matching files in BasePath and every folder below it; for example, 2 in the root plus
    ''' 3 in one subfolder gives 5. ConvRelFolder uses the count to size ProcBar and to skip
    ''' conversion when it is 0. Like the other walkers, it re-points TestDirList after every
    ''' recursive call.
    ''' </summary>
    Private Function GetTargetFileCnt(ByRef BasePath As String, ByRef MskPtn As String) As Integer
        Dim GetFileInt As Integer
        Dim FolderNo As Short
        Dim FlCount As Integer
        Dim subPath As String

        GetFileInt = 0

        TestFileList.Path = BasePath
        TestFileList.Pattern = MskPtn
        TestFileList.Refresh()
        GetFileInt = TestFileList.Items.Count
        TestDirList.Path = BasePath
        TestDirList.Refresh()

        If (Me.TestDirList.DirListCount = 0) Then
            GetTargetFileCnt = GetFileInt
            Exit Function
        End If

        For FolderNo = 0 To Me.TestDirList.DirListCount - 1
            subPath = TestDirList.DirList(FolderNo)
            GetFileInt = GetFileInt + GetTargetFileCnt(subPath, MskPtn)
            Me.TestDirList.Path = BasePath
            Me.TestDirList.Refresh()
        Next

        GetTargetFileCnt = GetFileInt

    End Function
    ''' <summary>
    ''' Creates dirPath and every missing folder above it, one backslash at a time, and returns at
    ''' once when dirPath already exists. For a UNC path the scan starts after the server name, so
    ''' "\\srv\share\a\b" checks "\\srv\share\", creates "\\srv\share\a\" and finally
    ''' "\\srv\share\a\b". Any failure shows SubDir in a message and stops.
    ''' </summary>
    Private Sub MakeAllDir(ByRef dirPath As String)
        Dim i As Short
        Dim SetPos As Short
        Dim TopPos As Short
        Dim SubDir As String

        On Error GoTo SystemError

        If chkDirExist(dirPath) Then
            Exit Sub
        End If
        SetPos = 1

        ' SetPos moves to just after the backslash that ends the server name (position 7 in the
        ' example), because "\\srv\" on its own is not a folder that can be made.
        If (Strings.Left(dirPath, 2) = "\\") Then
            For i = 3 To Len(dirPath)
                If (Mid(dirPath, i, 1) = "\") Then
                    SetPos = i + 1
                    Exit For
                End If
            Next
        End If
        TopPos = 1
        For i = SetPos To Len(dirPath)
            If (Mid(dirPath, i, 1) = "\") Then
                SubDir = Strings.Left(dirPath, i)
                If Not chkDirExist(SubDir) Then
                    MkDir(SubDir)
                End If
                TopPos = i + 1
            End If
        Next

        ' Covers a dirPath without a trailing backslash, whose last component the loop never
        ' reaches.
        If Not chkDirExist(dirPath) Then
            MkDir(dirPath)
        End If

        Exit Sub
SystemError:
        MsgBox("Dir Make Error:" & SubDir)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Converts every matching file under BasePath and recurses into subfolders; BasePath and
    ''' dstPath must end in a backslash. With CheckMkDirAuto checked, each subfolder name is
    ''' appended to dstPath so the source tree is mirrored. With it unchecked, every file lands flat
    ''' in dstPath.
    ''' </summary>
    Private Sub CnvTargetFile(ByRef BasePath As String, ByRef MskPtn As String, ByRef dstPath As String)
        Dim CnvStat As Boolean
        Dim FileInt As Integer
        Dim FileCnt As Integer
        Dim FolderNo As Integer
        Dim FolderCnt As Integer
        Dim strOutDir As String
        Dim strLen As Short

        Dim strTmp As String
        Dim subPath As String

        TestFileList.Path = BasePath
        TestFileList.Pattern = MskPtn
        TestFileList.Refresh()
        FileCnt = TestFileList.Items.Count - 1
        ' The target folder is made only when this folder actually holds files to convert, so
        ' empty source folders leave no empty target folders.
        If ((TestFileList.Items.Count > 0) AndAlso (CheckMkDirAuto.CheckState = System.Windows.Forms.CheckState.Checked)) Then
            MakeAllDir(dstPath)
        End If

        For FileInt = 0 To FileCnt
            CnvStat = ConvertFile(BasePath, TestFileList.Items(FileInt), dstPath)
            ' Value only rises while it is below Max - 1, so it stops one short of Max; with Max 3
            ' it goes 0, 1, 2 and then holds at 2.
            If ProcBar.Max > ProcBar.Value + 1 Then
                ProcBar.Value = ProcBar.Value + 1
            End If
            DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)

        Next


        TestDirList.Path = BasePath
        TestDirList.Refresh()
        If (TestDirList.DirListCount = 0) Then
            Exit Sub
        End If

        FolderCnt = TestDirList.DirListCount - 1

        For FolderNo = 0 To FolderCnt
            subPath = TestDirList.DirList(FolderNo)
            ' The subfolder name is the part of its full path past BasePath. "C:\src\a" under
            ' "C:\src\" gives "a", so "D:\out\" becomes "D:\out\a\" once the separator is added
            ' below.
            strLen = Len(subPath) - Len(BasePath)
            strOutDir = Strings.Right(subPath, strLen)

            If (CheckMkDirAuto.CheckState = System.Windows.Forms.CheckState.Checked) Then
                strTmp = dstPath & strOutDir
            Else
                strTmp = dstPath
            End If

            If (Strings.Right(subPath, 1) <> "\") Then
                subPath = subPath & "\"
            End If
            If (Strings.Right(strTmp, 1) <> "\") Then
                strTmp = strTmp & "\"
            End If

            CnvTargetFile(subPath, MskPtn, strTmp)

            ' Re-points TestDirList at this level after the recursive call moved it.
            TestDirList.Path = BasePath
            TestDirList.Refresh()
        Next
    End Sub
    ''' <summary>
    ''' Tree-mode entry point from cnvExec_Click. It makes both roots end in a backslash and counts
    ''' the files to size ProcBar. When there are files, it creates the target root regardless of
    ''' CheckMkDirAuto before CnvTargetFile walks the tree. With zero files, nothing is shown or
    ''' created.
    ''' </summary>
    Private Sub ConvRelFolder()
        Dim lastChar As String
        Dim srcPath As String
        Dim dstPath As String
        Dim FileCnt As Integer

        'パス設定
        lastChar = Strings.Right(Me.srcFileList.Path, 1)
        If (lastChar = "\") Then
            srcPath = Me.srcFileList.Path
        Else
            srcPath = Me.srcFileList.Path & "\"
        End If

        lastChar = Strings.Right(Me.dstDirPath.Text, 1)
        If (lastChar = "\") Then
            dstPath = Me.dstDirPath.Text
        Else
            dstPath = Me.dstDirPath.Text & "\"
        End If

        FileCnt = GetTargetFileCnt(srcPath, srcFileList.Pattern)

        If FileCnt > 0 Then
            Me.ProcBar.Max = FileCnt
            Me.cnvExec.Enabled = False
            Me.ProcBar.Visible = True
            Me.ProcBar.Value = 0
            Me.LabelCnv.Visible = True
            MakeAllDir(dstPath)
            CnvTargetFile(srcPath, srcFileList.Pattern, dstPath)
            Me.cnvExec.Enabled = True
            Me.ProcBar.Visible = False
            Me.LabelCnv.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Points the drive, folder and file lists and the path box at the chosen source folder, then
    ''' rebuilds the relative list. Because of Resume Next, a failing step is skipped and the
    ''' remaining ones still run.
    ''' </summary>
    Private Sub cmdGetDriFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGetDriFile.Click
        Dim DirPath As String

        On Error GoTo SystemError

        DirPath = FolderSelect.ShowDialog1(Me.Handle.ToInt32, "変換元フォルダ", Me.srcDirPath.Text)
        Me.srcDrvList.Drive = DirPath
        Me.srcDirList.Path = DirPath
        Me.srcFileList.Path = DirPath
        Me.srcDirPath.Text = DirPath
        RefreshDumFileList()
        Exit Sub

SystemError:
        Resume Next

    End Sub

    ''' <summary>
    ''' An empty result from the folder dialog leaves the target path unchanged. Free space is
    ''' refreshed either way, and errors are skipped with Resume Next.
    ''' </summary>
    Private Sub cmdPutDriFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPutDriFile.Click
        Dim DirPath As String
        On Error GoTo SystemError

        DirPath = FolderSelect.ShowDialog1(Me.Handle.ToInt32, "変換先フォルダ", Me.dstDirPath.Text)

        If DirPath <> "" Then
            Me.dstDirPath.Text = DirPath
        End If
        Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
        Exit Sub
SystemError:
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs a conversion in whichever mode ChkRelPath selects, after checkAndMakeDir has been
    ''' called on the target path. When logging is on, it then shows convert.log in Form5. The
    ''' button is disabled for the duration and re-enabled at the end.
    ''' </summary>
    Private Sub cnvExec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnvExec.Click

        Dim wndHandle As Integer
        Dim Msg As String
        Dim logStr As String
        Dim FileText As String
        Dim Fl As System.IO.StreamReader


        ' If a window of either of the two main-application classes is open, End terminates this
        ' program at once.
        wndHandle = FindWindowA("MDSpt04MainClass", vbNullString)
        If wndHandle = 0 Then
            wndHandle = FindWindowA("MDSpt04MainClassOLE", vbNullString)
        End If
        If wndHandle Then
            MsgBox("Spiritが起動している状態で、本プログラムで変換することはできません。", MsgBoxStyle.Critical, "M-Draf データコンバータ")
            End
        End If


        Msg = dstDirPath.Text
        checkAndMakeDir(Msg)

        cnvExec.Enabled = False

        If (ChkRelPath.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            ConvSrcFileList()
        Else
            ' Tree mode first checks that at least one matching file exists anywhere under the
            ' source folder. This check uses srcDirList.Path while the walk uses srcFileList.Path;
            ' srcDirList_Change keeps the two equal.
            If (TestTargetFileExist(Me.srcDirList.Path, Me.srcFileList.Pattern) = False) Then
                MsgBox("変換対象ファイルが見つかりませんでした。変換元フォルダを確認してください。")
                cnvExec.Enabled = True
                Exit Sub
            End If
            ConvRelFolder()
        End If

        If (Me.logCheck.Checked = True) Then
			Form5.logDisplay.Text = ""
			logStr = pHomeDir & "\convert.log"
            Try
                ' StreamReader honours a byte-order mark, so the UTF-16 log written by ConvertFile
                ' is read correctly; a log without a mark is read as Shift-JIS.
                Fl = New System.IO.StreamReader(logStr, System.Text.Encoding.GetEncoding("SJIS"))
                FileText = Fl.ReadToEnd()
                Fl.Close()
                Form5.logDisplay.Text = FileText
                Form5.Show()
            Catch ex As Exception
                Msg = "変換履歴ファイルの読込みに失敗しました。" & " (" & logStr & ")"
                Dim usrSel As Integer = MsgBox(Msg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
                Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
            End Try
        End If

        cnvExec.Enabled = True
    End Sub

    ''' <summary>
    ''' Acts only while the button shows its exit caption. A network key connection taken in
    ''' Form1_Load is released before End terminates the process.
    ''' </summary>
    Private Sub cnvExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnvExit.Click
        Dim temp As Short
        Dim connectMax As Integer
        If (Me.cnvExit.Text = "終了(&E)") Then
            Me.Close()
            If (NetSentinelUse) Then
                temp = 1
                Dim rc As Short = closeNetSentinelPro(connectMax)
			End If
			End
		End If


	End Sub
    Private Sub Command3_Click()
        Dim i As Short
        Dim lPoint As String
        Dim rPoint As Short

        rPoint = Me.srcFileList.SelectedIndex
        For i = 0 To rPoint
            lPoint = srcFileList.Items(i)
        Next


	End Sub

    Private Sub Command1_Click()
        Dim Angle1 As String
        Dim Angle2 As String
        Dim tmpInt As Integer

        Angle1 = "45.0" '文字列にする
        Angle2 = New String((Chr(0)), 260)  'この方法ならＯＫ
        tmpInt = ChangeAngle(Angle1, Angle2)

    End Sub

    ''' <summary>
    ''' Combo1 and fileTypeList mirror each other. Entries 0 to 2 all map to source type 0 and also
    ''' check the btnDxf, btnDwg or btnPiw radio button respectively. Entries 3 to 10 map to the
    ''' source type two lower, so Combo1 5 gives fileTypeList 3. fileTypeList_SelectedIndexChanged
    ''' maps back, so each assignment re-enters the other handler until both hold matching indices.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Select Case Combo1.SelectedIndex
            Case 0
                Me.fileTypeList.SelectedIndex = 0
                btnDxf_CheckedChanged(Me.btnDxf, New System.EventArgs())
                Me.btnDxf.Checked = True
            Case 1
                Me.fileTypeList.SelectedIndex = 0
                Me.btnDwg_CheckedChanged(Me.btnDwg, New System.EventArgs())
                btnDwg.Checked = True
            Case 2
                Me.fileTypeList.SelectedIndex = 0
                Me.btnPiw_CheckedChanged(Me.btnPiw, New System.EventArgs())
                btnPiw.Checked = True
            Case 3
                Me.fileTypeList.SelectedIndex = 1
            Case 4
                Me.fileTypeList.SelectedIndex = 2
            Case 5
                Me.fileTypeList.SelectedIndex = 3
            Case 6
                Me.fileTypeList.SelectedIndex = 4
            Case 7
                Me.fileTypeList.SelectedIndex = 5
            Case 8
                Me.fileTypeList.SelectedIndex = 6
            Case 9
                Me.fileTypeList.SelectedIndex = 7
            Case 10
                Me.fileTypeList.SelectedIndex = 8
        End Select
    End Sub

    Private Sub dstDirPath_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dstDirPath.Leave
        Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
    End Sub

    ''' <summary>
    ''' Opens the parameter dialog and stores the chosen folder and file in the shared dxfParamPath
    ''' and dxfParamFile that ConvertFile reads. Both buffers start as 1024 NULs, and each result is
    ''' cut at its first NUL. A buffer without a NUL leaves the previous value in place.
    ''' </summary>
    Private Sub dxfParam_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dxfParam.Click
        Dim dxfprmname As String
        Dim dxfprmpath As String
        Dim strFilterName As String
        Dim tmp As Short

        strFilterName = CheckExtType(srcFileName.Text)
        '旧パラメタがリセットされるのを防止
        If (strFilterName = "MDG" Or strFilterName = "PIW") Then
            tmp = 1
        Else
            tmp = 0
        End If

        'ファイルを選択する
        dxfprmpath = New String(Chr(0), 1024)
        dxfprmname = New String(Chr(0), 1024)
        ' The last argument is True only when the current source name is classed as MDG or PIW.
        DlgDxfParam((Me.Handle.ToInt32), dxfprmpath, dxfprmname, (tmp <> 0))

        If (Len(dxfprmpath) = 0) Then
            Exit Sub
        End If

        If InStr(dxfprmpath, Chr(0)) > 0 Then
            dxfParamPath = Strings.Left(dxfprmpath, InStr(dxfprmpath, Chr(0)) - 1)
        End If
        ' The path must end in a backslash because ConvertFile appends the file name to it
        ' directly.
        If (Strings.Right(dxfParamPath, 1) <> "\") Then
            dxfParamPath = dxfParamPath & "\"
        End If
        If InStr(dxfprmname, Chr(0)) > 0 Then
            dxfParamFile = Strings.Left(dxfprmname, InStr(dxfprmname, Chr(0)) - 1)
        End If
        ' A name of five or more characters is displayed, except the temporary parameter file,
        ' which gets a fixed label. A shorter or empty result restores dxfParamFile from the name
        ' already displayed.
        If Len(dxfParamFile) >= 5 Then
            If Strings.Left(dxfParamFile, 11) = "editprm.prx" Then
                dispPrmName.Text = "一時変換ﾊﾟﾗﾒｰﾀ"
            Else
                dispPrmName.Text = dxfParamFile
            End If
        Else
            dxfParamFile = dispPrmName.Text
        End If

    End Sub

    ''' <summary>
    ''' Applies a source type: it sets the file pattern and the mirrored Combo1 entry, then enables
    ''' only the controls that type uses. MDG sources (index 0) keep the output radio buttons and
    ''' pick the Combo1 entry from whichever one is checked. Every other type disables those buttons
    ''' and enables the DXF parameter button only for DXF and DWG sources (2 and 3). The relative
    ''' list is rebuilt last so that it follows the new pattern.
    ''' </summary>
    Private Sub fileTypeList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fileTypeList.SelectedIndexChanged
        If (Me.fileTypeList.SelectedIndex = 0) Then
            Me.srcFileName.Text = "*.MDG"
            If (Me.btnDxf.Checked = True) Then
                Me.Combo1.SelectedIndex = 0
            End If
            If (Me.btnDwg.Checked = True) Then
                Me.Combo1.SelectedIndex = 1
            End If
            If (Me.btnPiw.Checked = True) Then
                Me.Combo1.SelectedIndex = 2
            End If

        ElseIf (Me.fileTypeList.SelectedIndex = 1) Then
            Me.srcFileName.Text = "*.PIW"
            Me.Combo1.SelectedIndex = 3

        ElseIf (Me.fileTypeList.SelectedIndex = 2) Then
            Me.srcFileName.Text = "*.DXF"
            Me.Combo1.SelectedIndex = 4

        ElseIf (Me.fileTypeList.SelectedIndex = 3) Then
            Me.srcFileName.Text = "*.DWG"
            Me.Combo1.SelectedIndex = 5

        ElseIf (Me.fileTypeList.SelectedIndex = 4) Then
            Me.srcFileName.Text = "*.PI3"
            Me.Combo1.SelectedIndex = 6

        ElseIf (Me.fileTypeList.SelectedIndex = 5) Then
            Me.srcFileName.Text = "*.PR3"
            Me.Combo1.SelectedIndex = 7

        ElseIf (Me.fileTypeList.SelectedIndex = 6) Then
            Me.srcFileName.Text = "*.SY3"
            Me.Combo1.SelectedIndex = 8

        ElseIf (Me.fileTypeList.SelectedIndex = 7) Then
            Me.srcFileName.Text = "*.SYW"
            Me.Combo1.SelectedIndex = 9

        ElseIf (Me.fileTypeList.SelectedIndex = 8) Then
            Me.srcFileName.Text = "*.SYD"
            Me.Combo1.SelectedIndex = 10

        End If

        dxfParam.Enabled = True

        Me.srcFileList.Pattern = srcFileName.Text

        If (Me.fileTypeList.SelectedIndex = 0) Then 'MDG変換時
            ' CnvMode 0 (PI3 output) shows and enables OldVSt in place of the DXF parameters.
            If (CnvMode = 0) Then
                OldVSt.Visible = True
                Me.OldVSt.Enabled = True
                dxfParam.Enabled = False
            Else
                If (Me.btnPiw.Checked) Then
                    OldVSt.PerformClick()
                    dxfParam.Enabled = False
                    refCheck.Enabled = False
                Else
                    OldVSt.PerformClick()
                    dxfParam.Enabled = True
                    refCheck.Enabled = True
                End If
            End If
            btnPi3.Enabled = False
            btnDxf.Enabled = True
            btnDwg.Enabled = True
            btnPiw.Enabled = True

        Else
            If Me.fileTypeList.SelectedIndex = 2 Or Me.fileTypeList.SelectedIndex = 3 Then
                dxfParam.Enabled = True
            Else
                dxfParam.Enabled = False
            End If
            btnPiw.Enabled = False
            btnPi3.Enabled = False
            btnDxf.Enabled = False
            btnDwg.Enabled = False
            OldVSt.Visible = False
            refCheck.Enabled = False

        End If
        RefreshDumFileList()


    End Sub
    ''' <summary>
    ''' Tests for a file by opening it for input under a free file number. Any open failure, not
    ''' only a missing file, gives False.
    ''' </summary>
    Function chkFileExist(ByRef chkFile As String) As Boolean

        Dim checkfile As Short

        checkfile = FreeFile()

        On Error GoTo chkFileNotExist
        FileOpen(checkfile, chkFile, OpenMode.Input)
        FileClose(checkfile)
        chkFileExist = True
        Exit Function
chkFileNotExist:
        chkFileExist = False 'ファイルが存在しない時の処理

    End Function

    ''' <summary>
    ''' Runs the start-up checks, then restores settings. A second running copy is rejected. Unless
    ''' a named global atom exists, a local hardware key or, failing that, a network key must be
    ''' found, or End stops the program. A registry value from the main application must then exist
    ''' before pHomeDir, cnvif.INI and the DXF parameter defaults are loaded.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim kndId As Short
        Dim majV As Double
        Dim rc As Integer
        Dim retv As Integer
        Dim keyHandle As Integer
        Dim keyName As String
        Dim NowDir As String
        Dim strBuff As String
        Dim cmdLen As Integer
        Dim i As Integer
        Dim cmdDelim As Boolean
        Dim strWork As String
        Dim dummyPrmPath As String

        Dim BuffW As VB6.FixedLengthString
        BuffW = New VB6.FixedLengthString(1024)

        Dim strWorkTmp As String

        Dim CheckResult As Boolean

        'リモートCNTVが起動していないかをチェック
        strWorkTmp = Process.GetCurrentProcess().ProcessName
        ' GetProcessesByName includes this process, so an upper bound above 0 means at least two
        ' copies are running.
        If Process.GetProcessesByName(strWorkTmp).GetUpperBound(0) > 0 Then
            MessageBox.Show("データコンバータはすでに起動しています")
            Me.Close()
        End If

        'Sentinel Protectionの有無によってソフトを起動できる or できない
        Dim keyname_atom As String = "MdrafSpirit20XX_MIXV2.0_OBSANIX_SYBELIX"
        Dim startATom As Short
        ' A non-zero atom means all the key checks below are skipped and NetSentinelUse stays
        ' False.
        startATom = GlobalFindAtom(keyname_atom)
        Dim KeyProtect As Boolean

        KeyProtect = startATom <> 0

        If KeyProtect = False Then
            Dim Cls As String
            Dim Ttl As String
            Cls = "MDSpt04MainClass"
            Ttl = vbNullString
            keyHandle = FindWindowA(Cls, Ttl)
            If keyHandle = 0 Then
                Cls = "MDSpt04MainClassOLE"
                Ttl = vbNullString
                keyHandle = FindWindowA(Cls, Ttl)
            End If
            If keyHandle Then
                MsgBox("Spiritが起動している状態で、本プログラムで変換することはできません。", MsgBoxStyle.Critical, "M-Draf データコンバータ")
                End
            End If

            NetSentinelUse = False

            Dim SentinelUse As Boolean = False
            Dim prosize As Integer


            Dim ErrCode As Short
            Dim wVendorId As Short
            Dim lpModuleKey As Integer
            Dim wLptNo As Short
            Dim lpNewVendorId As Short
            Dim lpSerNum As Short

            ' The packet is formatted with the fixed size 4112 and initialised before any unit is
            ' searched. An initialise code above 0 ends the program.
            prosize = 4112
            ErrCode = SuperproLib.Superpro.RNBOsproFormatPacket(SuperproLib.Superpro.packet, prosize)
            ErrCode = SuperproLib.Superpro.RNBOsproInitialize(SuperproLib.Superpro.packet)
            If ErrCode > 0 Then
                SentinelUse = True
                MsgBox("センチネルドライバが正しくインストールされていません。セットアップを再度実行してください。", MsgBoxStyle.Critical, "M-Draf Spirit 2013")
                End
            End If

            lpModuleKey = 41034
            ErrCode = SuperproLib.Superpro.RNBOsproFindFirstUnit(SuperproLib.Superpro.packet, lpModuleKey)

            ' Each found unit is read at address 8. A read error, or no further unit, leaves the
            ' loop for the network check. A value of 19799 or below 3 moves on to the next unit, 3
            ' leads to a date check, and any other value accepts the unit at once.
            Do While ErrCode = 0
                wLptNo = 8
                ErrCode = SuperproLib.Superpro.RNBOsproRead(SuperproLib.Superpro.packet, wLptNo, lpNewVendorId)
                If ErrCode Then
                    Exit Do 'out main loop
                End If
                If lpNewVendorId = 19799 Then
                    ErrCode = SuperproLib.Superpro.RNBOsproFindNextUnit(SuperproLib.Superpro.packet)
                    If ErrCode Then
                        Exit Do 'out main loop
                    End If
                ElseIf lpNewVendorId < 3 Then
                    'promark  
                    ErrCode = SuperproLib.Superpro.RNBOsproFindNextUnit(SuperproLib.Superpro.packet)
                    If ErrCode Then
                        Exit Do 'out main loop
                    End If
                ElseIf lpNewVendorId < 4 Then
                    'nbo replace deadline 2020
                    'nbo2.1 replace deadline 2024
                    wLptNo = 54
                    ' For value 3, two more words are read: address 54 gives the year and address
                    ' 55 gives month times 100 plus day. A year of 0 moves on to the next unit.
                    retv = SuperproLib.Superpro.RNBOsproRead(SuperproLib.Superpro.packet, wLptNo, lpNewVendorId)
                    Dim lpNewVendorId2 As Short
                    wLptNo = 55
                    SuperproLib.Superpro.RNBOsproRead(SuperproLib.Superpro.packet, wLptNo, lpNewVendorId2)
                    If lpNewVendorId = 0 Then
                        ErrCode = SuperproLib.Superpro.RNBOsproFindNextUnit(SuperproLib.Superpro.packet)
                        If ErrCode Then
                            Exit Do 'out main loop
                        End If

                    Else
                        Dim checkDate1 As New DateTime
                        checkDate1 = DateTime.Now
                        Dim checkYear As Integer = lpNewVendorId
                        Dim checkDay As Integer = lpNewVendorId2
                        Dim checkMonth As Integer
                        ' The Double quotient is rounded into the Integer. For any day from 1 to
                        ' 31 the fraction stays below 0.5, so 1231 gives month 12 and day 31.
                        checkMonth = checkDay / 100
                        checkDay = checkDay - (checkMonth * 100)
                        Dim checkDate2 As DateTime = New DateTime(checkYear, checkMonth, checkDay, 23, 59, 59)
                        ' The date is taken as 23:59:59 on that day. A unit whose date is 15 or
                        ' more days before today by DateDiff's day count is skipped; a later date
                        ' accepts it.
                        Dim delTimeSpan As Long = DateDiff(DateInterval.Day, checkDate2, checkDate1)

                        If delTimeSpan >= 15 Then '有効期間が短いソフトウェアに合わせる(通常6日までにする)
                            ErrCode = SuperproLib.Superpro.RNBOsproFindNextUnit(SuperproLib.Superpro.packet)
                            If ErrCode Then
                                Exit Do 'out main loop
                            End If
                        Else
                            NetSentinelUse = False
                            GoTo exitCriticalProtect
                        End If
                    End If

                Else
                    NetSentinelUse = False
                    GoTo exitCriticalProtect
                End If
            Loop

            'キー取得失敗時
            lpModuleKey = 61006
            ' Reached when no local unit was accepted. The network key must initialise and check
            ' cleanly, or End stops the program. Success sets NetSentinelUse so the connection is
            ' released on exit.
            Dim connectMax As Integer
            rc = sentiNetInit(lpModuleKey, connectMax)
            If rc < 0 Then
                SentinelUse = True
                MsgBox("サーバーアドレスが設定されていません。" & Chr(13) & "Client_Init.Exeを起動してサーバーアドレスを設定して下さい。 " & rc, MsgBoxStyle.Critical, "M-Draf Spirit 2013")
                End
            End If
            If checkNetSentinelPro(connectMax) <> 0 Then
                SentinelUse = True
                MsgBox("セキュリティが正しくありません。プログラムを終了します。", MsgBoxStyle.Critical, "M-Draf Spirit 2013")
                End
            End If
            'check_out_sentinel_PRO
            NetSentinelUse = True

        End If
exitCriticalProtect:
        Dim rkey As Object
        Dim subkey As String
        Dim temp As String
        Dim StylePath As String
        StylePath = ""

        subkey = "SOFTWARE\SYBELIX\Spirit\2013\General"
        ' Start-up stops unless the StylePath value can be read from the current user's registry
        ' key.
        If regOpenKey(HKEY_CURRENT_USER, subkey, keyHandle) Then
            keyName = "StylePath"
            If regQueryStringValue(keyHandle, keyName, StylePath) = False Then
                regCloseKey(keyHandle)
                MsgBox("現在のUSERでM-Draf Spirit 2013を一度も起動していません!" & vbLf & "一度M-Drafを起動することで適切な環境を登録します。")
                End
            Else
                regCloseKey(keyHandle)
            End If
        Else
            MsgBox("現在のUSERでM-Draf Spirit 2013を一度も起動していません!" & vbLf & "一度M-Drafを起動することで適切な環境を登録します。")
            End
        End If


        ' From here to the end of Load, errors are ignored and execution continues with the next
        ' statement.
        On Error Resume Next
        vbGetVersion(kndId, majV)
        ' Kinds at or above OS_WINNT40 get a per-user settings folder through CreateUserFolder;
        ' older kinds use the application folder as pHomeDir.
        If kndId >= OS_WINNT40 Then
            'NT4.0 以降は、ロカールユーザフォルダに設定ファイルを書き込む

            Dim smode As Integer = 0
            CreateUserFolder(smode, kndId)

        Else
            pHomeDir = My.Application.Info.DirectoryPath
        End If

        strWork = pHomeDir
        ' The position is stored in twips in cnvif.INI, with a default of 100, and converted to
        ' pixels. Form1_FormClosed writes it back the same way.
        Me.Left = VB6.TwipsToPixelsX(GetPrivateProfileInt("SYSTEM", "LEFT", 100, pHomeDir & "\cnvif.INI"))
        Me.Top = VB6.TwipsToPixelsY(GetPrivateProfileInt("SYSTEM", "TOP", 100, pHomeDir & "\cnvif.INI"))

        strBuff = ""
        BuffW.Value = ""
        ' Missing INPUT and OUTPUT entries fall back to pHomeDir. The values are written quoted on
        ' close, and GetPrivateProfileString drops enclosing quotation marks when reading.
        rc = GetPrivateProfileString("DRIVE", "INPUT", strWork, BuffW.Value, 1024, pHomeDir & "\cnvif.INI")
        strBuff = NullDelChr(BuffW.Value)

        ' The drive list is set only for a path of the form "X:...", so UNC paths leave it alone.
        If (Mid(strBuff, 2, 1) = ":") Then
            srcDrvList.Drive = Strings.Left(strBuff, 2)
            srcDrvList.Refresh()
        End If
        srcDirPath.Text = strBuff
        srcDirList.Path = Me.srcDirPath.Text
        srcDirList.Refresh()

        BuffW.Value = ""
        rc = GetPrivateProfileString("DRIVE", "OUTPUT", strWork, BuffW.Value, 1024, pHomeDir & "\cnvif.INI")
        strBuff = NullDelChr(BuffW.Value)
        dstDirPath.Text = strBuff

        ' Selecting entry 0 runs the Combo1 and fileTypeList handlers, which choose DXF output
        ' from MDG sources.
        Me.Combo1.SelectedIndex = 0

        Me.fileTypeList.Text = VB6.GetItemString(Me.fileTypeList, 0)

        ' Shows the folder the list actually holds after the assignment above, which may have
        ' failed under Resume Next.
        Me.srcDirPath.Text = Me.srcDirList.Path

        Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)

        ' dxfParamPath stays as 260 NULs unless the registry holds a parameter path containing a
        ' backslash.
        dxfParamPath = New String(Chr(0), 260)

        subkey = "SOFTWARE\SYBELIX\MdConv\2013SP\DXF"
        If regOpenKey(HKEY_CURRENT_USER, subkey, keyHandle) Then
            keyName = "UserPrmFilename"
            If regQueryStringValue(keyHandle, keyName, temp) = False Then
                regCloseKey(keyHandle)
                dxfParamFile = "A2K標準_Fit；Dxf⇒Mdrﾍﾟﾝ1.pry"
                GoTo LoadDxfPrmFilePath
            Else
                regCloseKey(keyHandle)
            End If
        Else
            dxfParamFile = "A2K標準_Fit；Dxf⇒Mdrﾍﾟﾝ1.pry"
            GoTo LoadDxfPrmFilePath
        End If
        ' Splits the stored path at its last backslash by scanning from the end. For "C:\p\a.pry",
        ' the first backslash found is at i = 5, giving folder "C:\p\" with its trailing backslash
        ' and file "a.pry".
        cmdLen = Len(temp)
        For i = 1 To cmdLen
            dummyPrmPath = Strings.Right(Strings.Left(temp, cmdLen - i), 1)
            If (dummyPrmPath = "\") Then
                dxfParamFile = Strings.Right(temp, i)
                dxfParamPath = Strings.Left(temp, cmdLen - i)
                Exit For
            End If
        Next
LoadDxfPrmFilePath:
        dispPrmName.Text = dxfParamFile


        ' Defaults after load are DXF output, the reference option on, CnvMode 1 and list mode,
        ' with the convert button disabled until srcFileList reports items.
        refCheck.CheckState = System.Windows.Forms.CheckState.Checked
        btnPi3.Checked = False
        btnDxf.Checked = True
        btnDwg.Checked = False
        btnPiw.Checked = False
        dxfParam.Enabled = True
        refCheck.Enabled = True

        CnvMode = 1
        cnvExec.Enabled = False
        ChkRelPath.CheckState = System.Windows.Forms.CheckState.Unchecked
        CheckResult = CheckResource()

    End Sub
    Private Sub Option1_Click(ByRef Index As Short)

    End Sub

    ''' <summary>
    ''' Saves the window position and both folders to cnvif.INI, releases a network key connection
    ''' if one was taken, and then ends the process.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim Cnt As Short
        Dim PosX As Integer
        Dim PosY As Integer
        Dim BuffW As VB6.FixedLengthString
        BuffW = New VB6.FixedLengthString(16)
        Dim BuffH As VB6.FixedLengthString
        BuffH = New VB6.FixedLengthString(16)
        Dim connectMax As Integer

        Dim DrvWork As New VB6.FixedLengthString(256)
        Dim DirWork As New VB6.FixedLengthString(256)
        ' Restoring the normal state first makes Left and Top describe the normal window rather
        ' than a minimized or maximized one.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        PosX = VB6.PixelsToTwipsX(Me.Left)
        PosY = VB6.PixelsToTwipsY(Me.Top)
        ' The 16-character fixed strings pad the numbers with spaces, which Trim removes before
        ' writing.
        BuffW.Value = VB6.Format(PosX)
        BuffH.Value = VB6.Format(PosY)
        WritePrivateProfileString("SYSTEM", "LEFT", Trim(BuffW.Value), pHomeDir & "\cnvif.INI")
        WritePrivateProfileString("SYSTEM", "TOP", Trim(BuffH.Value), pHomeDir & "\cnvif.INI")

        ' Paths are wrapped in quotes and held in 256-character fixed strings, which pad shorter
        ' values with spaces and cut longer ones at 256 characters.
        DrvWork.Value = (Chr(34) & srcDirList.Path & Chr(34))
        DirWork.Value = (Chr(34) & dstDirPath.Text & Chr(34))

        WritePrivateProfileString("DRIVE", "INPUT", DrvWork.Value, pHomeDir & "\cnvif.INI")
        WritePrivateProfileString("DRIVE", "OUTPUT", DirWork.Value, pHomeDir & "\cnvif.INI")


        If NetSentinelUse Then
            Cnt = 1
            Dim rc As Short = closeNetSentinelPro(connectMax)
        End If

        End
    End Sub

    ''' <summary>
    ''' Deletes convert.log after confirmation; Resume Next makes a missing log harmless.
    ''' </summary>
    Private Sub logDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles logDel.Click
        Dim usrSel As Integer
        Dim delFile As String
        Dim Msg As String

        Msg = "変換履歴ファイルを削除します。" & Chr(13) & "この操作を実行すると変換履歴の内容は全て削除されます。" & Chr(13) & "よろしいですか？"
        usrSel = MsgBox(Msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M-Draf データコンバータ")
        If usrSel = MsgBoxResult.Yes Then
            delFile = pHomeDir & "\"
            delFile = delFile & "convert.log"
            On Error Resume Next
            Kill(delFile)
        End If
    End Sub

    ''' <summary>
    ''' The dialog flag is True only for source type 5, the PR3 pattern.
    ''' </summary>
    Private Sub OldVSt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OldVSt.Click

        If (Me.fileTypeList.SelectedIndex = 5) Then
            DlgOldvState(Me.Handle.ToInt32, True)
        Else
            DlgOldvState(Me.Handle.ToInt32, False)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the file list and the path box following the folder list. Setting srcDirList.Path from
    ''' other handlers runs this too.
    ''' </summary>
    Private Sub srcDirList_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles srcDirList.Change
        Dim sListLen As Short
        Dim sList As String

        sList = Me.srcDirList.Path
        sListLen = Len(sList)
        Me.srcFileList.Path = Me.srcDirList.Path
        Me.srcDirPath.Text = Me.srcDirList.Path
    End Sub

    Private Sub srcDirPath_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles srcDirPath.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Enter validates the folder at once, through the same code that runs when the box loses
        ' focus.
        If KeyCode = System.Windows.Forms.Keys.Return Then 'Enterアクションの実行
            srcDirPath_Leave(srcDirPath, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' A missing folder is refused and the focus returned to the box. An existing one is pushed to
    ''' the drive, folder and file lists, and the relative list is rebuilt.
    ''' </summary>
    Private Sub srcDirPath_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles srcDirPath.Leave
        Dim Msg As String
        Msg = srcDirPath.Text
        Dim usrRes As Boolean = chkDirExist(Msg)
        If usrRes = False Then
            MsgBox("変換元フォルダが存在しません。再入力をお願いします。", MsgBoxStyle.Critical, "M-Draf データコンバータ")
            srcDirPath.Focus()
        Else
            srcDrvList.Drive = srcDirPath.Text
            srcDirList.Path = srcDirPath.Text
            srcFileList.Path = srcDirPath.Text
            RefreshDumFileList()
        End If

    End Sub

    Private Sub srcDrvList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles srcDrvList.SelectedIndexChanged
        Dim Msg As String
        Dim dirPath As String
        Dim drvPath As String
        On Error GoTo SystemError

        ' If the drive cannot be opened, the drive list is set back to the drive of the folder
        ' still shown.
        srcDirList.Path = Me.srcDrvList.Drive
        Exit Sub
SystemError:
        srcDrvList.Drive = Me.srcDirList.Path

    End Sub
    ''' <summary>
    ''' Copies the selected name into srcFileName, which ConvSrcFileList checks for existence and
    ''' dxfParam_Click uses to classify the source. The convert button follows whether the list has
    ''' any items, selected or not.
    ''' </summary>
    Private Sub srcFileList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles srcFileList.SelectedIndexChanged
        Dim FlIndex As Short
        Dim srcPath As String
        FlIndex = Me.srcFileList.SelectedIndex
        If FlIndex >= 0 Then srcFileName.Text = Me.srcFileList.Items(FlIndex)

        If (Me.srcFileList.Items.Count > 0) Then
            Me.cnvExec.Enabled = True
        Else
            Me.cnvExec.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Enter applies the text. A value with a backslash is split at its last one into folder and
    ''' pattern, so "C:\data\*.DXF" gives folder "C:\data" and pattern "*.DXF". A bare name becomes
    ''' the pattern only if CheckExtType recognises its extension; otherwise DispErrorMsg runs.
    ''' </summary>
    Private Sub srcFileName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles srcFileName.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Msg As String
        Dim Usr As Integer
        Dim srcFlPath As String
        Dim strExtType As String
        Dim i As Integer

        If KeyCode = System.Windows.Forms.Keys.Return Then 'Enterアクションの実行
            Usr = InStr(srcFileName.Text, "\")
            If (Usr > 0) Then
                'ファイル名にディレクトリがついている場合
                For i = Len(srcFileName.Text) To 1 Step -1
                    If Mid(srcFileName.Text, i, 1) = "\" Then
                        Exit For
                    End If
                Next
                srcFlPath = Strings.Left(srcFileName.Text, i - 1)
                Me.srcFileList.Pattern = Strings.Right(srcFileName.Text, Len(srcFileName.Text) - i)
                srcDrvList.Drive = srcFlPath
                srcDirList.Path = srcFlPath
                srcFileList.Path = srcFlPath
                srcDirPath.Text = srcFlPath
            Else
                strExtType = CheckExtType(srcFileName.Text)
                If (strExtType = "") Then
                    Usr = DispErrorMsg()
                Else
                    Me.srcFileList.Pattern = srcFileName.Text
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validation runs only while cnvExit shows a caption other than its exit caption. An
    ''' unrecognised extension then calls DispErrorMsg, and a recognised one becomes the file
    ''' pattern.
    ''' </summary>
    Private Sub srcFileName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles srcFileName.Leave
        Dim strExtType As String
        Dim Usr As Integer
        strExtType = CheckExtType(srcFileName.Text)
        If Me.cnvExit.Text = "終了(&E)" Then
            Exit Sub
        Else
            If (strExtType = "") Then
                Usr = DispErrorMsg
            Else
                Me.srcFileList.Pattern = srcFileName.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows convert.log in Form5, as cnvExec_Click does after a logged run. A read failure reports
    ''' the log path and refreshes the free-space display.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Form5.logDisplay.Text = ""
        Dim logStr As String
        logStr = pHomeDir & "\convert.log"
        Dim msg As String
        Dim temp As Integer
        Dim FileText As String
        Try
            Dim Fl As System.IO.StreamReader
            Fl = New System.IO.StreamReader(logStr, System.Text.Encoding.GetEncoding("SJIS"))

            FileText = Fl.ReadToEnd()
            Fl.Close()
            Form5.logDisplay.Text = FileText
            Form5.Show()
        Catch ex As Exception
            msg = "変換履歴ファイルの読込みに失敗しました。" & " (" & logStr & ")"
            temp = MsgBox(msg, MsgBoxStyle.Exclamation, "M-Draf データコンバータ")
            Me.DiskSpace.Text = getFreeSpaceStr(dstDirPath.Text)
        End Try

    End Sub
End Class
