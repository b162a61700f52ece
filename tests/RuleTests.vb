''' <summary>The rules that the jobs rest on: file types, cnvif.INI, folders and path text.</summary>
Public Class RuleTests

    <Fact>
    Public Sub CheckExtTypeMapsEveryExtensionAndMdgByTheOutputButton()
        NewUser()
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' Extensions match in any case, and an unknown one gives an empty type.
                       ' plandxf has no dot but ends in dxf, and it gives MDG.
                       Dim expected As New Dictionary(Of String, String) From {
                           {"a.piw", "MDG"}, {"a.PI3", "MDG"}, {"a.PR3", "MDG"}, {"a.DXF", "MDG"}, {"a.dwg", "MDG"}, {"a.SYW", "SYD"},
                           {"a.SY3", "SYD"}, {"a.SYD", "SYW"}, {"a.CNV", "PIW"}, {"a.PRW", "PRW"}, {"a.TXT", ""}, {"plandxf", "MDG"}}
                       For Each pair As KeyValuePair(Of String, String) In expected
                           Assert.Equal(pair.Value, cnvif.Module1.CheckExtType(pair.Key))
                       Next
                       ' The target for .mdg follows the output buttons: DXF by default, then DWG
                       ' or PIW once btnDwg or btnPiw is clicked. This is why the form must be
                       ' shown.
                       Assert.Equal("DXF", cnvif.Module1.CheckExtType("a.mdg"))
                       Click(main.btnDwg)
                       Assert.Equal("DWG", cnvif.Module1.CheckExtType("a.mdg"))
                       Click(main.btnPiw)
                       Assert.Equal("PIW", cnvif.Module1.CheckExtType("a.mdg"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub IniKeysIgnoreCaseQuotesAndBlanksGoAndMissingKeysTakeTheDefault()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"))
        Directory.CreateDirectory(HomeDir(user))
        ' The section and key are in other case, blanks surround the = and the value, and OUTPUT
        ' is missing.
        File.WriteAllLines(Path.Combine(HomeDir(user), "cnvif.INI"), {"[Drive]", "input =  """ & source & """   "})
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       Assert.Equal(source, main.srcDirPath.Text)
                       ' The missing OUTPUT falls back to the home folder, joined with
                       ' backslashes.
                       Assert.Equal(user & "\AppData\Local\Sybelix\MDCONV2013", main.dstDirPath.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FoldersAreMadeLevelByLevel()
        Dim user As String = NewUser()
        ' Argument 6 makes the AppData\Local home folder, and 5 makes the Local
        ' Settings\Application Data one.
        cnvif.Module1.CreateUserFolder(0, 6)
        Assert.True(Directory.Exists(HomeDir(user)))
        cnvif.Module1.CreateUserFolder(0, 5)
        Assert.True(Directory.Exists(Path.Combine(user, "Local Settings", "Application Data", "Sybelix", "MDCONV2013")))
        ' buildDirectory makes each missing level of x\y\z and returns True.
        Assert.True(cnvif.Module1.buildDirectory(user & "\x\y\z"))
        Assert.True(Directory.Exists(Path.Combine(user, "x", "y", "z")))
        ' This runs on a UI thread because the failing call shows a message box. An unusable drive
        ' gives False and a message that names the path.
        OnUiThread(Sub()
                       Using answers As New Dialogs()
                           Assert.False(cnvif.Module1.buildDirectory("Q:\x"))
                           Assert.Equal({"ドライブ名異常「Q:\x」"}, answers.Messages)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub PathTextRules()
        ' The drive root and the file name are kept, with "\...\" between them. A bare name gives
        ' pla...plan.mdg.
        Assert.Equal("C:\...\plan.mdg", cnvif.Module1.AllSetFilePath("C:\Data\Drawings\plan.mdg"))
        Assert.Equal("pla...plan.mdg", cnvif.Module1.AllSetFilePath("plan.mdg"))
        ' Blanks and null characters are removed from both ends, and an empty string stays empty.
        Assert.Equal("abc", cnvif.Module1.NullDelChr(" abc" & vbNullChar & vbNullChar & "  "))
        Assert.Equal("", cnvif.Module1.NullDelChr(""))
        Environment.SetEnvironmentVariable("CNVIF_INNER", "/b")
        Environment.SetEnvironmentVariable("CNVIF_OUTER", "%CNVIF_INNER%\a")
        Dim folder As String = "%CNVIF_OUTER%\cv\%CNVIF_NONE%\%x\y"
        ' Expands folder in place. The %CNVIF_INNER% inside CNVIF_OUTER is expanded too, while the
        ' undefined variable and the lone % stay as written.
        cnvif.Module1.expandEnvPath(folder)
        Assert.Equal("/b\a\cv\%CNVIF_NONE%\%x\y", folder)
        ' Gives the folder of the cnvif assembly, with a trailing backslash.
        Assert.Equal(Path.GetDirectoryName(GetType(cnvif.Form1).Assembly.Location) & "\", cnvif.Module1.GetModulePath())
    End Sub
End Class
