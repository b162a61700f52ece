Imports Microsoft.Win32

''' <summary>J1 start and J2 main window.</summary>
Public Class StartTests

    ''' <summary>Runs a program under Mono in this display; returns its output once it has ended.</summary>
    Friend Shared Function RunChild(program As String, arguments As String, Optional whileRunning As Action(Of Process) = Nothing) As String
        ' The program path is quoted so that spaces in it survive. Output is read only after the
        ' child ends.
        Dim info As New ProcessStartInfo("mono", """" & program & """ " & arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using child As Process = Process.Start(info)
            Dim ended As Boolean
            Try
                ' whileRunning acts on the live process before the wait. The Finally kills a child
                ' that is still running, even when whileRunning throws.
                If whileRunning IsNot Nothing Then whileRunning(child)
                ' Waits at most 60 seconds.
                ended = child.WaitForExit(60000)
            Finally
                If Not child.HasExited Then child.Kill()
            End Try
            Assert.True(ended, "the program did not end")
            Return child.StandardOutput.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Runs xdotool and returns its trimmed output, e.g. a window id from search, or an empty
    ''' string when nothing matches.
    ''' </summary>
    Private Shared Function XdoTool(arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using tool As Process = Process.Start(info)
            Dim output As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    <Fact>
    Public Sub J1_WithoutLicenceTheRefusalShowsAndTheProgramEnds()
        Dim user As String = NewUser()
        Dim window As String = ""
        RunChild(Path.Combine(Bin, "cnvif.exe"), "", Sub(child)
                                                         ' Polls once a second, up to 60 tries, for the
                                                         ' refusal window by its title.
                                                         For second As Integer = 1 To 60
                                                             window = XdoTool("search --name ""M-Draf Spirit 2013""")
                                                             If window <> "" Then Exit For
                                                             Threading.Thread.Sleep(1000)
                                                         Next
                                                         Assert.NotEqual("", window)
                                                         ' The program must still be waiting on the refusal
                                                         ' when the window is found; Return then dismisses
                                                         ' it.
                                                         Assert.False(child.HasExited)
                                                         XdoTool("key --window " & window & " Return")
                                                     End Sub)
        ' The test takes an absent home folder as proof that the program stopped at the refusal.
        Assert.False(Directory.Exists(HomeDir(user)), "the program went on past the licence check")
    End Sub

    <Fact>
    Public Sub J2_MainWindowOpensWithQuickSelectAndDefaultParameterFile()
        Dim user As String = NewUser()
        Dim source As String = MakeFiles(Path.Combine(user, "src"), "a.MDG", "b.mdg", "c.DXF")
        SetFolders(user, source, Path.Combine(user, "dst"))
        OnUiThread(Sub()
                       Dim main As cnvif.Form1 = StartForm1()
                       ' At start, index 0 is chosen, *.MDG is the pattern and DXF the output
                       ' type. Converting stays disabled while nothing is selected.
                       Assert.Equal(0, main.Combo1.SelectedIndex)
                       Assert.Equal("*.MDG", main.srcFileName.Text)
                       Assert.True(main.btnDxf.Checked)
                       Assert.False(main.cnvExec.Enabled)
                       Assert.Equal(source, main.srcDirPath.Text)
                       ' The pattern matches b.mdg whatever its case and leaves c.DXF out.
                       Assert.Equal({"a.MDG", "b.mdg"}, main.srcFileList.Items.Cast(Of String)())
                       Assert.Matches("^ \d+ [GM]B$", main.DiskSpace.Text)
                       Assert.Equal("A2K標準_Fit；Dxf⇒Mdrﾍﾟﾝ1.pry", main.dispPrmName.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J2_ParameterFileNamedInTheRegistryIsShown()
        NewUser()
        ' The registry holds a full path. The display shows only its file name, and dxfParamPath
        ' keeps the folder with its trailing backslash.
        Registry.CurrentUser.CreateSubKey(PrmKey).SetValue("UserPrmFilename", "C:\prm\mine.pry")
        OnUiThread(Sub()
                       Assert.Equal("mine.pry", StartForm1().dispPrmName.Text)
                       Assert.Equal("C:\prm\", dxfParamPath)
                   End Sub)
    End Sub

    <Fact>
    Public Sub J2_WithoutStylePathTheMessageShowsAndTheProgramEnds()
        Dim user As String = NewUser()
        ' Removes the StylePath value that NewUser set.
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(HostKey, True)
            key.DeleteValue("StylePath")
            key.Flush()
        End Using
        ' The child host prefixes each message with "MSG: ", so the output keeps the message even
        ' though the program ends. No home folder is made.
        Dim output As String = RunChild(Path.Combine(Bin, "cnvif.Tests.exe"), "")
        Assert.Contains("MSG: 現在のUSERでM-Draf Spirit 2013を一度も起動していません!", output)
        Assert.False(Directory.Exists(HomeDir(user)))
    End Sub
End Class
