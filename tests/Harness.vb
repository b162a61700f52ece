Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What a licensed host leaves behind (its atom and StylePath), a user folder of each test's own,
''' and the forms run on a thread of their own as the program runs them.
''' </summary>
Module Harness
    Public Const HostAtom As String = "MdrafSpirit20XX_MIXV2.0_OBSANIX_SYBELIX"
    Public Const HostKey As String = "SOFTWARE\SYBELIX\Spirit\2013\General"
    Public Const PrmKey As String = "SOFTWARE\SYBELIX\MdConv\2013SP\DXF"
    Public ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>A new folder for the test, made the user's profile, with the licensed host's traces.</summary>
    Function NewUser() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "cnvif-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Environment.SetEnvironmentVariable("USERPROFILE", root)
        GlobalAddAtom(HostAtom)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(HostKey)
            key.SetValue("StylePath", root)
            key.Flush()
        End Using
        Registry.CurrentUser.DeleteSubKeyTree(PrmKey, False)
        Return root
    End Function

    Function HomeDir(user As String) As String
        Return Path.Combine(user, "AppData", "Local", "Sybelix", "MDCONV2013")
    End Function

    ''' <summary>Writes cnvif.INI with the source and destination folders before the program starts.</summary>
    Sub SetFolders(user As String, source As String, destination As String)
        Directory.CreateDirectory(HomeDir(user))
        File.WriteAllLines(Path.Combine(HomeDir(user), "cnvif.INI"), {"[DRIVE]", "INPUT=""" & source & """", "OUTPUT=""" & destination & """"})
    End Sub

    Function MakeFiles(folder As String, ParamArray names As String()) As String
        Directory.CreateDirectory(folder)
        For Each name As String In names
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, name)))
            File.WriteAllText(Path.Combine(folder, name), "drawing " & name)
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Runs the work on a new STA thread, whose default form instances are new, then disposes its forms.
    ''' A thread that has not finished in two minutes (a dialog that no one answers) fails the test.
    ''' </summary>
    Sub OnUiThread(work As Action)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     work()
                                 Catch ex As Exception
                                     failure = ex
                                 Finally
                                     For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                         f.Dispose()
                                     Next
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        If Not ui.Join(TimeSpan.FromMinutes(2)) Then
            Throw New TimeoutException("the forms did not finish; open: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name)))
        End If
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Shows Form1, the main form, as the program's start does.</summary>
    Function StartForm1() As cnvif.Form1
        Dim main As cnvif.Form1 = cnvif.My.MyProject.Forms.Form1
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Raises a control's event as a user's action would, through its protected On... method.</summary>
    Sub Raise(target As Control, onMethod As String, args As EventArgs)
        target.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    Sub Click(target As Control)
        Raise(target, "OnClick", EventArgs.Empty)
    End Sub

    Sub TypeAndEnter(box As TextBox, text As String)
        box.Text = text
        Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Return))
    End Sub

    Function MessageText(box As Form) As String
        Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
    End Function
End Module

''' <summary>
''' Answers the modal dialogs that open while it lives: each message box is recorded and gets the
''' next answer that is a button text; any other dialog gets the next answer that is an action.
''' A message box with no answer left gets its first button.
''' </summary>
Class Dialogs
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Also writes each message to the output at once (for a child process that may End).</summary>
    Public Echo As Boolean
    Private ReadOnly answers As New Queue(Of Object)
    Private WithEvents ticker As New Windows.Forms.Timer With {.Interval = 50}

    Sub New(ParamArray replies As Object())
        For Each reply As Object In replies
            answers.Enqueue(reply)
        Next
        ticker.Start()
    End Sub

    Private Sub Answer() Handles ticker.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
            If Not dialog.Modal OrElse Not dialog.Visible Then Continue For
            If dialog.GetType().Name = "MessageBoxForm" Then
                Messages.Add(MessageText(dialog))
                If Echo Then Console.WriteLine("MSG: " & MessageText(dialog))
                Dim buttons As Button() = dialog.Controls.OfType(Of Button)().ToArray()
                Dim choice As String = If(answers.Count > 0 AndAlso TypeOf answers.Peek() Is String, CStr(answers.Dequeue()), buttons(0).Text)
                buttons.First(Function(b) b.Text = choice).PerformClick()
            ElseIf answers.Count > 0 AndAlso TypeOf answers.Peek() Is Action(Of Form) Then
                dialog.BeginInvoke(answers.Dequeue(), dialog)
            End If
            Exit For
        Next
    End Sub

    ''' <summary>Types a name into Form3 and presses 了解.</summary>
    Shared Function NewName(name As String) As Action(Of Form)
        Return Sub(dialog)
                   CType(dialog, cnvif.Form3).newFileName.Text = name
                   CType(dialog, cnvif.Form3).Command1.PerformClick()
               End Sub
    End Function

    ''' <summary>Types the file's full path into the file chooser and presses Open.</summary>
    Shared Function ChooseFile(fileName As String) As Action(Of Form)
        Return Sub(dialog)
                   dialog.Controls.OfType(Of ComboBox)().First(Function(c) Not c.Text.Contains("*")).Text = fileName
                   dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>Presses 上書き in Form3.</summary>
    Public Shared ReadOnly Overwrite As Action(Of Form) = Sub(dialog) CType(dialog, cnvif.Form3).Command2.PerformClick()

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub
End Class
