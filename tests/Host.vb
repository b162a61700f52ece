''' <summary>
''' The licensed host in a child process: registers its atom, answers each message box (its text
''' goes to the output) and starts cnvif as users start it. With "close L T SRC DST" it then moves
''' the main window, sets the folders and presses 終了.
''' </summary>
Module Host
    <STAThread>
    Sub Main(args As String())
        GlobalAddAtom(HostAtom)
        Dim replies As New Dialogs() With {.Echo = True}
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    Dim main As cnvif.Form1 = Application.OpenForms.OfType(Of cnvif.Form1)().FirstOrDefault()
                                    If args.Length = 5 AndAlso main IsNot Nothing AndAlso main.Visible Then
                                        closer.Stop()
                                        main.Left = CInt(args(1))
                                        main.Top = CInt(args(2))
                                        main.srcDirPath.Text = args(3)
                                        Raise(main.srcDirPath, "OnLeave", EventArgs.Empty)
                                        main.dstDirPath.Text = args(4)
                                        main.cnvExit.PerformClick()
                                    End If
                                End Sub
        closer.Start()
        cnvif.My.MyApplication.Main({})
    End Sub
End Module
