Imports System.Text

''' <summary>J14 PIW→MDG by automation, J15 conversion log, J16 .CNV list.</summary>
Public Class LogTests

    ''' <summary>
    ''' Returns the nonblank lines of the log window's text. When no log window is open, LogWindow
    ''' gives Nothing and this call throws.
    ''' </summary>
    Private Shared Function LogLines() As String()
        Return LogWindow().logDisplay.Lines.Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>
    ''' SingleOrDefault gives Nothing when no log window is open and throws if two are open.
    ''' </summary>
    Private Shared Function LogWindow() As cnvif.Form5
        Return Application.OpenForms.OfType(Of cnvif.Form5)().SingleOrDefault()
    End Function

    <Fact>
    Public Sub J14_PiwToMdgGoesThroughTheHostAutomationAndIsLogged()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "p.PIW", "q.PIW")
        Dim destination As String = Path.Combine(user, "dst")
        SetFolders(user, source, destination)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' Index 3 converts .PIW to .MDG. Clicking logCheck makes the log window
                       ' open after the run.
                       main.Combo1.SelectedIndex = 3
                       Click(main.logCheck)
                       ' Index 1 is q.PIW, so only that file is converted and logged, under its
                       ' source name.
                       main.srcFileList.SetSelected(1, True)
                       main.cnvExec.PerformClick()
                       Assert.Equal("drawing q.PIW", File.ReadAllText(Path.Combine(destination, "q.MDG")))
                       Assert.Equal({"q.PIW : 変換は正常終了しました。"}, LogLines())
                   End Sub)
    End Sub

    <Fact>
    Public Sub J14_ALogWrittenWithoutByteOrderMarkKeepsItsLinesWhenRewritten()
        Dim user As String = NewUser()
        SetFolders(user, MakeFiles(Path.Combine(user, "src"), "p.PIW"), user)
        ' The old log is Shift JIS with no byte order mark. Its Japanese line must come back
        ' unchanged after two runs have added to the file.
        File.WriteAllText(Path.Combine(HomeDir(user), "convert.log"), "前.PIW : 変換は正常終了しました。" & vbCrLf, Encoding.GetEncoding("SJIS"))
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       main.Combo1.SelectedIndex = 3
                       Click(main.logCheck)
                       main.srcFileList.SetSelected(0, True)
                       main.cnvExec.PerformClick()
                       ' The first run made p.MDG in the destination, so updateCheck lets the
                       ' second run replace it without a prompt.
                       Click(main.updateCheck)
                       main.cnvExec.PerformClick()
                       Assert.Equal({"前.PIW : 変換は正常終了しました。", "p.PIW : 変換は正常終了しました。", "p.PIW : 変換は正常終了しました。"}, LogLines())
                   End Sub)
    End Sub

    <Fact>
    Public Sub J15_LogWindowShowsEveryConversionClosesAndTheLogIsDeletedOnYes()
        Dim user As String = NewUser()
        Dim log As String = Path.Combine(HomeDir(user), "convert.log")
        SetFolders(user, MakeFiles(Path.Combine(user, "src"), "a.MDG"), Path.Combine(user, "dst"))
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       Click(main.logCheck)
                       main.srcFileList.SetSelected(0, True)
                       main.cnvExec.PerformClick()
                       Assert.Equal({"a.DXF : 変換は正常終了しました。"}, LogLines())
                       ' Button1 closes the log window.
                       LogWindow().Button1.PerformClick()
                       Assert.Null(LogWindow())
                       Click(main.updateCheck)
                       main.cnvExec.PerformClick()
                       ' The reopened window shows both runs, so the log grows across runs.
                       Assert.Equal(2, LogLines().Length)
                       ' The first delete prompt is answered No and keeps the file; the second is
                       ' answered Yes and deletes it.
                       Using answers As New Dialogs("No", "Yes")
                           main.logDel.PerformClick()
                           Assert.True(File.Exists(log))
                           main.logDel.PerformClick()
                           Assert.False(File.Exists(log))
                           Assert.Equal(2, answers.Messages.Count)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub J15_NoLogAfterConvertingGivesItsMessage()
        Dim user As String = NewUser()
        SetFolders(user, MakeFiles(Path.Combine(user, "src"), "a.MDG"), user)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       Click(main.logCheck)
                       main.srcFileList.SetSelected(0, True)
                       ' The pattern is entered again after the selection. The run that follows is
                       ' expected to leave no log to read.
                       TypeAndEnter(main.srcFileName, "*.MDG")
                       Using answers As New Dialogs()
                           main.cnvExec.PerformClick()
                           ' HomeDir joins its parts with the platform separator, while the
                           ' message gives the fixed tail with backslashes, so the expectation
                           ' swaps them in.
                           Assert.Equal({"変換履歴ファイルの読込みに失敗しました。 (" & HomeDir(user).Replace("/AppData/Local/Sybelix/MDCONV2013", "\AppData\Local\Sybelix\MDCONV2013") & "\convert.log)"}, answers.Messages)
                       End Using
                       Assert.Null(LogWindow())
                   End Sub)
    End Sub

    <Fact>
    Public Sub J16_CnvListIsHandedToPiw2MdgWhichConvertsEachFile()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "p.PIW", "q.PIW")
        File.WriteAllLines(Path.Combine(source, "list.CNV"), {"p.PIW", "q.PIW"})
        SetFolders(user, source, user)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' Listing *.CNV files and selecting one puts its name in srcFileName.
                       TypeAndEnter(main.srcFileName, "*.CNV")
                       main.srcFileList.SetSelected(0, True)
                       Assert.Equal("list.CNV", main.srcFileName.Text)
                       main.cnvExec.PerformClick()
                       ' The files named in the list are converted into the source folder, not the
                       ' destination.
                       Assert.Equal("drawing q.PIW", File.ReadAllText(Path.Combine(source, "q.MDG")))
                       ' Here the log names the output files, unlike J14, which logs source names.
                       Assert.Equal({"p.MDG : 変換は正常終了しました。", "q.MDG : 変換は正常終了しました。"}, File.ReadAllLines(Path.Combine(HomeDir(user), "convert.log")))
                   End Sub)
    End Sub
End Class
