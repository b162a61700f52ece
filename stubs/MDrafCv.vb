' Stand-in for MDrafCv, the maker's converter engine. Converting between these CAD formats is the
' engine's work and is not rebuilt here: a conversion writes the source's bytes to the output.
' A parameter file holds KEY=VALUE lines; PAPER=1 asks for one output per layout of a DXF or DWG
' source, and OLDCNV=1 asks for the old conversion, which keeps one output.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace Global

    Public Module MDrafCv
        Private paperOutput As Boolean
        Private oldConversion As Boolean
        Private layoutNames As New List(Of String)

        Public Function CheckResource() As Boolean
            Return True
        End Function

        ''' <summary>Loads the parameter file named by the text up to the first NUL.</summary>
        Public Sub SetDXFParam(cDXFParamPath As String)
            Dim fileName As String = UpToNull(cDXFParamPath)
            paperOutput = False
            oldConversion = False
            If fileName = "" OrElse Not File.Exists(fileName) Then Exit Sub
            For Each line As String In File.ReadAllLines(fileName)
                Dim pair As String() = line.Split("="c)
                If pair.Length = 2 AndAlso pair(1).Trim() = "1" Then
                    Select Case pair(0).Trim().ToUpperInvariant()
                        Case "PAPER"
                            paperOutput = True
                        Case "OLDCNV"
                            oldConversion = True
                    End Select
                End If
            Next
        End Sub

        Public Function GetDxfPrmPaper() As Boolean
            Return paperOutput
        End Function

        Public Function GetDxfPrmOldCnv() As Boolean
            Return oldConversion
        End Function

        ''' <summary>The number of LAYOUT objects of a DXF file, 0 for a file it can't read.</summary>
        Public Function GetDxfLayoutCnt(cDxfFilePath As String) As Integer
            layoutNames = ReadLayoutNames(cDxfFilePath)
            Return layoutNames.Count
        End Function

        ''' <summary>The name of a layout that GetDxfLayoutCnt counted, ended by a NUL.</summary>
        Public Sub GetDxfLayoutName(nPos As Integer, ByRef layout As String)
            layout = layoutNames(nPos) & vbNullChar
        End Sub

        ''' <summary>
        ''' A layout's name is the last group 1 of its LAYOUT object (the one of its AcDbLayout part).
        ''' </summary>
        Private Function ReadLayoutNames(fileName As String) As List(Of String)
            Dim names As New List(Of String)
            Dim lines As String()
            Try
                lines = File.ReadAllLines(fileName, Encoding.GetEncoding("SJIS"))
            Catch ex As Exception
                Return names
            End Try
            Dim inLayout As Boolean = False
            For i As Integer = 0 To lines.Length - 2 Step 2
                Dim code As String = lines(i).Trim()
                Dim value As String = lines(i + 1).Trim()
                If code = "0" Then
                    inLayout = (value = "LAYOUT")
                    If inLayout Then names.Add("")
                ElseIf inLayout AndAlso code = "1" Then
                    names(names.Count - 1) = value
                End If
            Next
            Return names
        End Function

        ''' <summary>
        ''' Writes the output from the input's bytes: one output per layout, named
        ''' name_layout.ext, where the loaded parameters ask for paper-space output and the DXF or DWG
        ''' source has several layouts. With a log folder, a line per output goes into its convert.log.
        ''' </summary>
        Public Function CvDataMix(InputPath As String, OutputPath As String, mode As Integer, LogPath As String) As Integer
            InputPath = Path.GetFullPath(InputPath)
            OutputPath = Path.GetFullPath(OutputPath)
            Dim outputs As New List(Of String)
            Dim sourceType As String = Path.GetExtension(InputPath).ToUpperInvariant()
            Dim layouts As List(Of String) = If(paperOutput AndAlso Not oldConversion AndAlso (sourceType = ".DXF" OrElse sourceType = ".DWG"), ReadLayoutNames(InputPath), New List(Of String))
            If layouts.Count > 1 Then
                For Each layout As String In layouts
                    outputs.Add(Path.Combine(Path.GetDirectoryName(OutputPath), Path.GetFileNameWithoutExtension(OutputPath) & "_" & layout & Path.GetExtension(OutputPath)))
                Next
            Else
                outputs.Add(OutputPath)
            End If
            Dim result As Integer = 1
            Dim logLines As New StringBuilder
            For Each output As String In outputs
                Try
                    File.WriteAllBytes(output, File.ReadAllBytes(InputPath))
                    logLines.AppendLine(Path.GetFileName(output) & " : 変換は正常終了しました。")
                Catch ex As Exception
                    result = 0
                    logLines.AppendLine(Path.GetFileName(output) & " : 変換先ファイルの書込みに失敗しました。")
                End Try
            Next
            If Not String.IsNullOrEmpty(LogPath) Then AppendLog(Path.Combine(LogPath, "convert.log"), logLines.ToString())
            Return result
        End Function

        ''' <summary>
        ''' Adds the lines to the log, which is kept as UTF-16 with a byte-order mark, as the automation
        ''' route keeps it; a log without a mark is read as Shift-JIS.
        ''' </summary>
        Private Sub AppendLog(logFile As String, lines As String)
            Dim text As String = ""
            If File.Exists(logFile) Then
                Using reader As New StreamReader(logFile, Encoding.GetEncoding("SJIS"))
                    text = reader.ReadToEnd()
                End Using
            End If
            File.WriteAllText(logFile, text & lines, Encoding.Unicode)
        End Sub

        ''' <summary>The converter's parameter file dialog: a file chooser for *.pry and *.prx files.</summary>
        Public Sub DlgDxfParam(hwnd As Integer, ByRef prmPath As String, ByRef prmFile As String, bLoad As Boolean)
            Using chooser As New OpenFileDialog()
                chooser.Filter = "変換パラメータ (*.pry;*.prx)|*.pry;*.prx"
                If chooser.ShowDialog() = DialogResult.OK Then
                    prmPath = Path.GetDirectoryName(chooser.FileName) & vbNullChar
                    prmFile = Path.GetFileName(chooser.FileName) & vbNullChar
                Else
                    prmPath = ""
                    prmFile = ""
                End If
            End Using
        End Sub

        ''' <summary>The old-version save settings dialog of the engine, which the stand-in does not have.</summary>
        Public Sub DlgOldvState(hwnd As Integer, bSymb As Boolean)
            MsgBox("旧セーブ設定は変換エンジンの設定画面です。この変換エンジンの代替には設定項目がありません。", MsgBoxStyle.Information, "M-Draf データコンバータ")
        End Sub

        Private Function UpToNull(text As String) As String
            Dim nullAt As Integer = If(text, "").IndexOf(vbNullChar)
            Return If(nullAt < 0, If(text, ""), text.Substring(0, nullAt))
        End Function
    End Module
End Namespace
