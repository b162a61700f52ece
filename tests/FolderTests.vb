''' <summary>J3 settings kept, J4 source folder, J5 destination folder.</summary>
Public Class FolderTests

    <Fact>
    Public Sub J3_PositionAndFoldersComeBackAfterClosing()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "a.MDG")
        Dim destination As String = Path.Combine(user, "out")
        ' A child process hosts the program, moves its window to 120, 90, sets both folders and
        ' presses exit. The values it keeps on closing must come back when this process starts the
        ' form. The destination "out" need not exist to be kept.
        StartTests.RunChild(Path.Combine(Bin, "cnvif.Tests.exe"), "close 120 90 """ & source & """ """ & destination & """")
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       Assert.Equal(120, main.Left)
                       Assert.Equal(90, main.Top)
                       Assert.Equal(source, main.srcDirPath.Text)
                       Assert.Equal(destination, main.dstDirPath.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J4_TypedSourceFolderListsItsFilesAndAMissingOneIsReported()
        Dim user As String = NewUser()
        Dim other As String = MakeFiles(Path.Combine(user, "other"), "x.MDG", "y.DXF", "sub\z.MDG")
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       TypeAndEnter(main.srcDirPath, other)
                       ' Only *.MDG files directly in the folder are listed: y.DXF fails the
                       ' pattern and sub\z.MDG lies below the folder.
                       Assert.Equal({"x.MDG"}, main.srcFileList.Items.Cast(Of String)())
                       Using answers As New Dialogs("OK")
                           TypeAndEnter(main.srcDirPath, Path.Combine(user, "missing"))
                           Assert.Equal({"変換元フォルダが存在しません。再入力をお願いします。"}, answers.Messages)
                       End Using
                       ' A missing folder is refused, and the list keeps the earlier folder.
                       Assert.Equal(other, main.srcFileList.Path)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J5_TypedDestinationFolderIsTakenWithItsFreeSpace()
        Dim user As String = NewUser()
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       main.dstDirPath.Text = Path.Combine(user, "missing")
                       Raise(main.dstDirPath, "OnLeave", EventArgs.Empty)
                       ' A folder that does not exist reads as 0 MB, while an existing one gives a
                       ' non-zero size.
                       Assert.Equal(" 0 MB", main.DiskSpace.Text)
                       main.dstDirPath.Text = user
                       Raise(main.dstDirPath, "OnLeave", EventArgs.Empty)
                       Assert.Matches("^ [1-9]\d* [GM]B$", main.DiskSpace.Text)
                   End Sub)
    End Sub
End Class
