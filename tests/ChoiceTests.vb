''' <summary>J6 conversion choice, J7 file name box, J8 file selection.</summary>
Public Class ChoiceTests

    <Fact>
    Public Sub J6_QuickSelectSourceTypeAndOutputButtonsStayInStep()
        Dim user As String = NewUser()
        SetFolders(user, MakeFiles(Path.Combine(user, "src"), "a.MDG", "b.DXF"), user)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' Choosing conversion 4 must move the source type list to index 2, set the
                       ' *.DXF filter so only b.DXF is listed, disable btnDxf and enable the DXF
                       ' parameter button.
                       main.Combo1.SelectedIndex = 4
                       Assert.Equal(2, main.fileTypeList.SelectedIndex)
                       Assert.Equal("*.DXF", main.srcFileName.Text)
                       Assert.Equal({"b.DXF"}, main.srcFileList.Items.Cast(Of String)())
                       Assert.False(main.btnDxf.Enabled)
                       Assert.True(main.dxfParam.Enabled)
                       ' The link runs both ways: source type 0 sets Combo1 back to 0, and
                       ' clicking btnPiw then picks conversion 2 and turns the parameter button
                       ' off.
                       main.fileTypeList.SelectedIndex = 0
                       Assert.Equal(0, main.Combo1.SelectedIndex)
                       main.btnPiw.PerformClick()
                       Assert.Equal(2, main.Combo1.SelectedIndex)
                       Assert.False(main.dxfParam.Enabled)
                       ' Conversion 1 checks btnDwg and narrows the list to the MDG source, a.MDG.
                       main.Combo1.SelectedIndex = 1
                       Assert.True(main.btnDwg.Checked)
                       Assert.Equal({"a.MDG"}, main.srcFileList.Items.Cast(Of String)())
                   End Sub)
    End Sub

    <Fact>
    Public Sub J7_NameBoxMovesToItsFolderFiltersAndRejectsUnknownExtensions()
        Dim user As String = NewUser()
        Dim other As String = MakeFiles(Path.Combine(user, "other"), "x.DXF", "y.dxf", "z.MDG")
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' A name with a folder in it moves the folder view there; x.DXF and y.dxf
                       ' are both kept, so the filter ignores case, and z.MDG is dropped.
                       TypeAndEnter(main.srcFileName, other & "\*.DXF")
                       Assert.Equal(other, main.srcDirPath.Text)
                       Assert.Equal({"x.DXF", "y.dxf"}, main.srcFileList.Items.Cast(Of String)())
                       ' A plain name with no wildcard lists just that file.
                       TypeAndEnter(main.srcFileName, "z.MDG")
                       Assert.Equal({"z.MDG"}, main.srcFileList.Items.Cast(Of String)())
                       Using answers As New Dialogs()
                           ' An unknown extension must raise exactly one message and leave the
                           ' previous list unchanged.
                           TypeAndEnter(main.srcFileName, "*.TXT")
                           Assert.Equal({"指定された拡張子が正しくありません。"}, answers.Messages)
                       End Using
                       Assert.Equal({"z.MDG"}, main.srcFileList.Items.Cast(Of String)())
                   End Sub)
    End Sub

    <Fact>
    Public Sub J8_ClickedFileFillsTheNameBoxAndSelectAllSelectsEveryFile()
        Dim user As String = NewUser()
        SetFolders(user, MakeFiles(Path.Combine(user, "src"), "a.MDG", "b.MDG", "c.MDG"), user)
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' Selecting an item copies its name into the name box and enables
                       ' conversion; clearing the selection keeps that text.
                       main.srcFileList.SetSelected(1, True)
                       Assert.Equal("b.MDG", main.srcFileName.Text)
                       Assert.True(main.cnvExec.Enabled)
                       main.srcFileList.SetSelected(1, False)
                       Assert.Equal("b.MDG", main.srcFileName.Text)
                       ' CmdFlAll selects all three files at once.
                       main.CmdFlAll.PerformClick()
                       Assert.Equal(3, main.srcFileList.SelectedItems.Count)
                   End Sub)
    End Sub
End Class
