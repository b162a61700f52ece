' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not to be
' had here: the members that cnvif uses, each doing the work of the original.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>The files of Path that match Pattern (case-insensitive, sorted by name).</summary>
    Public Class FileListBox
        Inherits ListBox
        Private mPath As String = ""
        Private mPattern As String = "*.*"
        Private mReading As Boolean

        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(value As String)
                mPath = FullFolder(value)
                Refresh()
            End Set
        End Property

        Public Property Pattern As String
            Get
                Return mPattern
            End Get
            Set(value As String)
                mPattern = value
                Refresh()
            End Set
        End Property

        Public Shadows Sub Refresh()
            mReading = True
            Items.Clear()
            If mPath <> "" Then
                ' Only ? and * act as wildcards here, so "*.pry;*.prx" is matched as one literal
                ' name, unlike the VB6 FileListBox, which lists files that match any of the
                ' semicolon-separated patterns.
                Dim rule As String = "^" & Regex.Escape(If(mPattern = "*.*", "*", mPattern)).Replace("\*", ".*").Replace("\?", ".") & "$"
                Dim names As New List(Of String)
                For Each f As String In Directory.GetFiles(mPath)
                    Dim name As String = IO.Path.GetFileName(f)
                    If Regex.IsMatch(name, rule, RegexOptions.IgnoreCase) Then names.Add(name)
                Next
                names.Sort(StringComparer.OrdinalIgnoreCase)
                Items.AddRange(names.ToArray())
            End If
            mReading = False
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If Not mReading Then MyBase.OnSelectedIndexChanged(e)
        End Sub
    End Class

    ''' <summary>The subfolders of Path; Change is raised when Path changes.</summary>
    Public Class DirListBox
        Inherits ListBox
        Private mPath As String = ""
        Private mDirs As String() = {}
        Public Event Change As EventHandler

        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(value As String)
                Dim newPath As String = FullFolder(value)
                If newPath = mPath Then Exit Property
                mPath = newPath
                Refresh()
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property DirListCount As Integer
            Get
                Return mDirs.Length
            End Get
        End Property

        ''' <summary>
        ''' Only indexes 0 to DirListCount - 1 work here, unlike the VB6 DirListBox, where -1 gives
        ''' the open folder itself and lower indexes give its parents.
        ''' </summary>
        Public ReadOnly Property DirList(index As Integer) As String
            Get
                Return mDirs(index)
            End Get
        End Property

        Public Shadows Sub Refresh()
            mDirs = Directory.GetDirectories(mPath)
            Array.Sort(mDirs, StringComparer.OrdinalIgnoreCase)
            Items.Clear()
            For Each d As String In mDirs
                Items.Add(IO.Path.GetFileName(d))
            Next
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then Path = mDirs(SelectedIndex)
        End Sub
    End Class

    ''' <summary>The machine's drives; Drive set to a path selects that path's drive.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As DriveInfo In DriveInfo.GetDrives()
                Items.Add(d.Name)
            Next
            Drive = Directory.GetCurrentDirectory()
        End Sub

        Public Property Drive As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(value As String)
                Dim root As String = IO.Path.GetPathRoot(IO.Path.GetFullPath(value))
                Dim index As Integer = Items.IndexOf(root)
                If index < 0 Then Throw New IOException("Device unavailable: " & value)
                SelectedIndex = index
            End Set
        End Property
    End Class

    ''' <summary>A string that always holds exactly its length in characters.</summary>
    Public Class FixedLengthString
        Private ReadOnly mLength As Integer
        Private mValue As String

        Public Sub New(length As Integer)
            mLength = length
            Value = ""
        End Sub

        Public Property Value As String
            Get
                Return mValue
            End Get
            Set(text As String)
                mValue = Left(text & Space(mLength), mLength)
            End Set
        End Property
    End Class

    Public Module Support
        Private mTwipsPerPixelX As Double
        Private mTwipsPerPixelY As Double

        Private Sub ReadResolution()
            If mTwipsPerPixelX = 0 Then
                Using g As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
                    mTwipsPerPixelX = 1440 / g.DpiX
                    mTwipsPerPixelY = 1440 / g.DpiY
                End Using
            End If
        End Sub

        Public Function PixelsToTwipsX(x As Double) As Double
            ReadResolution()
            Return x * mTwipsPerPixelX
        End Function

        Public Function PixelsToTwipsY(y As Double) As Double
            ReadResolution()
            Return y * mTwipsPerPixelY
        End Function

        Public Function TwipsToPixelsX(x As Double) As Double
            ReadResolution()
            Return x / mTwipsPerPixelX
        End Function

        Public Function TwipsToPixelsY(y As Double) As Double
            ReadResolution()
            Return y / mTwipsPerPixelY
        End Function

        Public Function Format(expression As Object) As String
            Return Strings.Format(expression)
        End Function

        Public Function GetItemString(list As ComboBox, index As Integer) As String
            Return list.GetItemText(list.Items(index))
        End Function

        ''' <summary>The full path of a folder that exists, without a trailing separator below the root.</summary>
        Friend Function FullFolder(folder As String) As String
            If Not Directory.Exists(folder) Then Throw New DirectoryNotFoundException(folder)
            Dim full As String = IO.Path.GetFullPath(folder)
            If full.Length > IO.Path.GetPathRoot(full).Length Then full = full.TrimEnd(IO.Path.DirectorySeparatorChar)
            Return full
        End Function
    End Module
End Namespace
