''' <summary>J9 to J13: converting selected files, existing targets, subfolders, layouts, parameter file.</summary>
Public Class ConvertTests

    ''' <summary>
    ''' Lists every file below folder, at any depth, as a path relative to it. The folder's length
    ''' plus one separator is cut off, so folder must not end in a separator. Ordinal sorting puts
    ''' capitals first, e.g. "B/C/y.DXF", "B/x.DXF", "a.DXF". A folder that does not exist makes
    ''' GetFiles throw, so a conversion that never made its destination fails the test here.
    ''' </summary>
    Private Shared Function Names(folder As String) As String()
        Return Directory.GetFiles(folder, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(folder.Length + 1)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub J9_SelectedFilesOfTwoTypesAreConverted()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "a.MDG", "b.MDG", "c.MDG", "d.DXF")
        Dim destination As String = Path.Combine(user, "dst")
        SetFolders(user, source, destination)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' The list shows only the *.MDG files at start, so indices 0 and 2 are
                       ' a.MDG and c.MDG, and d.DXF is not listed at all.
                       main.srcFileList.SetSelected(0, True)
                       main.srcFileList.SetSelected(2, True)
                       ' Cleared so that the pattern check below proves the conversion refreshed
                       ' the free-space text.
                       main.DiskSpace.Text = ""
                       main.cnvExec.PerformClick()
                       Assert.Equal({"a.DXF", "c.DXF"}, Names(destination))
                       ' Each source holds "drawing " plus its own name, so a target's content
                       ' shows which source it came from.
                       Assert.Equal("drawing a.MDG", File.ReadAllText(Path.Combine(destination, "a.DXF")))
                       ' Two files are selected, so the bar ends at 2.
                       Assert.Equal(2, main.ProcBar.Value)
                       Assert.Matches("^ \d+ [GM]B$", main.DiskSpace.Text)
                       ' Index 4 lists .DXF files and converts them to .MDG, as J12 and J13 also
                       ' show. Selecting all then picks d.DXF alone, and the first two outputs
                       ' stay in place.
                       main.Combo1.SelectedIndex = 4
                       main.CmdFlAll.PerformClick()
                       main.cnvExec.PerformClick()
                       Assert.Equal({"a.DXF", "c.DXF", "d.MDG"}, Names(destination))
                   End Sub)
    End Sub

    <Fact>
    Public Sub J9_UnusableDestinationAndVanishedSourceGiveTheirMessages()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "a.MDG")
        ' The destination is a file named blocked, not a folder, so no target can be written
        ' there.
        MakeFiles(user, "blocked")
        SetFolders(user, source, Path.Combine(user, "blocked"))
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       main.srcFileList.SetSelected(0, True)
                       ' With no answers queued, each message box is recorded and closed with its
                       ' first button. Single demands exactly one message.
                       Using answers As New Dialogs()
                           main.cnvExec.PerformClick()
                           Assert.StartsWith("変換先ファイルまたはドライブが書込み禁止、または使用中です。", answers.Messages.Single())
                       End Using
                       ' The file stays selected in the list after it is deleted, so the next run
                       ' reports it by name.
                       File.Delete(Path.Combine(source, "a.MDG"))
                       Using answers As New Dialogs()
                           main.cnvExec.PerformClick()
                           Assert.Equal({"a.MDG は存在しません。"}, answers.Messages)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub J10_ExistingTargetIsRenamedOverwrittenOrSkipped()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "a.MDG")
        Dim destination As String = MakeFiles(Path.Combine(user, "dst"), "a.DXF", "e.DXF")
        Dim target As String = Path.Combine(destination, "a.DXF")
        SetFolders(user, source, destination)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       main.srcFileList.SetSelected(0, True)
                       ' The answers are used in order: Yes to convert over the existing a.DXF,
                       ' then names typed into the rename dialog. A.dxf is refused as the same
                       ' name, so the comparison ignores case. n.TXT and n.MDG are refused for
                       ' their extension, e.DXF is refused because it exists, and n.DXF is taken.
                       Using answers As New Dialogs("Yes", Dialogs.NewName("A.dxf"), Dialogs.NewName("n.TXT"), Dialogs.NewName("n.MDG"), Dialogs.NewName("e.DXF"), Dialogs.NewName("n.DXF"))
                           main.cnvExec.PerformClick()
                           Assert.Equal({destination & "\a.DXF は存在します。" & vbCrLf & "ファイルを変換しますか？", "ファイル名が同一です。", "指定された拡張子が正しくありません。", "指定された拡張子が正しくありません。", destination & "\e.DXF は存在します。" & vbCrLf & "変換先ファイル名を変更して下さい。"}, answers.Messages)
                       End Using
                       Assert.Equal("drawing a.MDG", File.ReadAllText(Path.Combine(destination, "n.DXF")))
                       ' Renaming leaves the existing target untouched.
                       Assert.Equal("drawing a.DXF", File.ReadAllText(target))
                       ' Answering No to the existence prompt skips the file.
                       Using answers As New Dialogs("No")
                           main.cnvExec.PerformClick()
                       End Using
                       Assert.Equal("drawing a.DXF", File.ReadAllText(target))
                       ' Yes, then the rename dialog's overwrite button, replaces the target.
                       Using answers As New Dialogs("Yes", Dialogs.Overwrite)
                           main.cnvExec.PerformClick()
                       End Using
                       Assert.Equal("drawing a.MDG", File.ReadAllText(target))
                       File.WriteAllText(target, "old")
                       ' With updateCheck on, the existing target is replaced with no prompt at
                       ' all, as the empty message list and the new content show.
                       Click(main.updateCheck)
                       Using answers As New Dialogs()
                           main.cnvExec.PerformClick()
                           Assert.Empty(answers.Messages)
                       End Using
                       Assert.Equal("drawing a.MDG", File.ReadAllText(target))
                   End Sub)
    End Sub

    <Fact>
    Public Sub J11_EveryMatchingFileBelowTheFolderIsListedAndConvertedIntoMirroredFolders()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "a.MDG", "B/x.MDG", "B/C/y.MDG", "D/z.DXF")
        Dim destination As String = Path.Combine(user, "dst")
        SetFolders(user, source, destination)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' Clicking ChkRelPath lists matching files in every subfolder. Deeper
                       ' entries start with "./", with "/" between folders and "\" before the
                       ' name. D/z.DXF stays out because only *.MDG matches.
                       Click(main.ChkRelPath)
                       Assert.Equal({"a.MDG", "./B\x.MDG", "./B/C\y.MDG"}, main.dumFileList.Items.Cast(Of String)())
                       main.cnvExec.PerformClick()
                       ' Outputs go into the same subfolders below the destination.
                       Assert.Equal({"B/C/y.DXF", "B/x.DXF", "a.DXF"}, Names(destination))
                       ' After CheckMkDirAuto is clicked, the deleted destination is made again
                       ' and every output lands directly in it, without subfolders.
                       Click(main.CheckMkDirAuto)
                       Directory.Delete(destination, True)
                       main.cnvExec.PerformClick()
                       Assert.Equal({"a.DXF", "x.DXF", "y.DXF"}, Names(destination))
                       ' No file below the source matches index 5, so the run stops with the
                       ' not-found message.
                       main.Combo1.SelectedIndex = 5
                       Using answers As New Dialogs()
                           main.cnvExec.PerformClick()
                           Assert.Equal({"変換対象ファイルが見つかりませんでした。変換元フォルダを確認してください。"}, answers.Messages)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>
    ''' Writes d.DXF, replacing any file of that name, as a minimal DXF whose OBJECTS section holds
    ''' two LAYOUT objects named L1 and L2 by group code 1. It returns folder so that calls can
    ''' nest.
    ''' </summary>
    Private Shared Function TwoLayouts(folder As String) As String
        File.WriteAllLines(Path.Combine(folder, "d.DXF"), {"0", "SECTION", "2", "OBJECTS", "0", "LAYOUT", "1", "", "100", "AcDbLayout", "1", "L1", "0", "LAYOUT", "1", "L2", "0", "ENDSEC", "0", "EOF"})
        Return folder
    End Function

    <Fact>
    Public Sub J12_DxfWithTwoLayoutsGivesAnOutputPerLayoutAndAsksBeforeOverwriting()
        Dim user As String = NewUser()
        ' The source holds d.DXF and x.DXF, and index 0 in the list is d.DXF, as the output names
        ' show.
        Dim source As String = TwoLayouts(MakeFiles(Path.Combine(user, "src"), "x.DXF"))
        Dim destination As String = MakeFiles(Path.Combine(user, "dst"), "n_L1.MDG")
        ' The registry names this parameter file. With it, the test expects one output per layout,
        ' named base, underscore, layout name, .MDG.
        File.WriteAllText(Path.Combine(user, "paper.pry"), "PAPER=1")
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(PrmKey).SetValue("UserPrmFilename", user & "\paper.pry")
        SetFolders(user, source, destination)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       main.Combo1.SelectedIndex = 4
                       main.srcFileList.SetSelected(0, True)
                       ' No d_ target exists yet and n_L1.MDG does not clash, so this run asks
                       ' nothing.
                       main.cnvExec.PerformClick()
                       Assert.Equal({"d_L1.MDG", "d_L2.MDG", "n_L1.MDG"}, Names(destination))
                       ' Only d_L1.MDG is asked about, though d_L2.MDG exists too. The typed name
                       ' is a base to which the layout suffix is added. "d" gives d_L1 again and
                       ' is refused as the same name, "n" gives the existing n_L1.MDG, and "m"
                       ' yields m_L1.MDG and m_L2.MDG.
                       Using answers As New Dialogs("Yes", Dialogs.NewName("d"), Dialogs.NewName("n"), Dialogs.NewName("m"))
                           main.cnvExec.PerformClick()
                           Assert.Equal({destination & "\d_L1.MDG は存在します。" & vbCrLf & "ファイルを変換しますか？", "ファイル名が同一です。", destination & "\n_L1.MDG は存在します。" & vbCrLf & "変換先ファイル名を変更して下さい。"}, answers.Messages)
                       End Using
                       Assert.Equal({"d_L1.MDG", "d_L2.MDG", "m_L1.MDG", "m_L2.MDG", "n_L1.MDG"}, Names(destination))
                   End Sub)
    End Sub

    <Fact>
    Public Sub J13_ChosenParameterFileIsShownAndUsedByTheNextConversion()
        Dim user As String = NewUser()
        ' Called with no names, MakeFiles only makes the folder, so d.DXF is its only file.
        Dim source As String = TwoLayouts(MakeFiles(Path.Combine(user, "src")))
        Dim destination As String = Path.Combine(user, "dst")
        File.WriteAllText(Path.Combine(user, "editprm.prx"), "PAPER=1")
        SetFolders(user, source, destination)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       main.Combo1.SelectedIndex = 4
                       ' The dxfParam button opens a file chooser, which is answered by typing the
                       ' path of editprm.prx and pressing Open.
                       Using answers As New Dialogs(Dialogs.ChooseFile(Path.Combine(user, "editprm.prx")))
                           main.dxfParam.PerformClick()
                       End Using
                       ' A chosen file is shown under this fixed label, not under its own name.
                       Assert.Equal("一時変換ﾊﾟﾗﾒｰﾀ", main.dispPrmName.Text)
                       main.srcFileList.SetSelected(0, True)
                       main.cnvExec.PerformClick()
                       ' Two outputs, one per layout, are expected from the file chosen above;
                       ' NewUser cleared any registry choice.
                       Assert.Equal({"d_L1.MDG", "d_L2.MDG"}, Names(destination))
                   End Sub)
    End Sub
End Class
