' Stand-in for the Windows API entries (kernel32, user32) that cnvif calls, which are not to be had
' here: each does the Windows work that its callers rely on, on this machine's files and processes.
Imports System.IO

Namespace Global

    Public Module WindowsApi
        Private ReadOnly atoms As New Dictionary(Of String, Short)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly processes As New Dictionary(Of Integer, Process)
        Private lastHandle As Integer

        ''' <summary>The global atom of the name, or 0 where no program has added it.</summary>
        Public Function GlobalFindAtom(lpString As String) As Short
            Dim atom As Short
            atoms.TryGetValue(lpString, atom)
            Return atom
        End Function

        Public Function GlobalAddAtom(lpString As String) As Short
            If Not atoms.ContainsKey(lpString) Then atoms.Add(lpString, CShort(&HC000 + atoms.Count - &H10000))
            Return atoms(lpString)
        End Function

        ''' <summary>No window of the CAD host exists here.</summary>
        Public Function FindWindowA(cnm As String, cap As String) As Integer
            Return 0
        End Function

        ''' <summary>Windows 7 SP1 (6.1, build 7601): major in the low byte, minor in the next, build above.</summary>
        Public Function GetVersion() As Integer
            Return 7601 * &H10000 + 1 * &H100 + 6
        End Function

        Public Function GetPrivateProfileInt(lpApplicationName As String, lpKeyName As String, nDefault As Integer, lpFileName As String) As Integer
            Dim value As String = ReadProfile(lpApplicationName, lpKeyName, lpFileName)
            If value Is Nothing Then Return nDefault
            Return CInt(Fix(Val(value)))
        End Function

        Public Function GetPrivateProfileString(lpApplicationName As String, lpKeyName As String, lpDefault As String, ByRef lpReturnedString As String, nSize As Integer, lpFileName As String) As Integer
            Dim value As String = ReadProfile(lpApplicationName, lpKeyName, lpFileName)
            If value Is Nothing Then value = If(lpDefault, "")
            value = Left(value, nSize - 1)
            lpReturnedString = value & vbNullChar
            Return value.Length
        End Function

        Public Function WritePrivateProfileString(lpApplicationName As String, lpKeyName As String, lpString As String, lpFileName As String) As Integer
            Dim lines As New List(Of String)
            If File.Exists(lpFileName) Then lines.AddRange(File.ReadAllLines(lpFileName))
            Dim section As Integer = lines.FindIndex(Function(l) IsSection(l, lpApplicationName))
            If section < 0 Then
                lines.Add("[" & lpApplicationName & "]")
                section = lines.Count - 1
            End If
            Dim line As String = lpKeyName & "=" & lpString
            Dim i As Integer = section + 1
            Do While i < lines.Count AndAlso Not lines(i).Trim().StartsWith("[") AndAlso Not String.Equals(KeyOf(lines(i)), lpKeyName, StringComparison.OrdinalIgnoreCase)
                i += 1
            Loop
            If i < lines.Count AndAlso String.Equals(KeyOf(lines(i)), lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                lines(i) = line
            Else
                lines.Insert(i, line)
            End If
            File.WriteAllLines(lpFileName, lines)
            Return 1
        End Function

        ''' <summary>The key's value, trimmed and without one pair of enclosing quotes; Nothing where it is missing.</summary>
        Private Function ReadProfile(section As String, key As String, fileName As String) As String
            If Not File.Exists(fileName) Then Return Nothing
            Dim inSection As Boolean = False
            For Each line As String In File.ReadAllLines(fileName)
                If line.Trim().StartsWith("[") Then
                    inSection = IsSection(line, section)
                ElseIf inSection AndAlso String.Equals(KeyOf(line), key, StringComparison.OrdinalIgnoreCase) Then
                    Dim value As String = line.Substring(line.IndexOf("="c) + 1).Trim()
                    If value.Length >= 2 AndAlso value.StartsWith("""") AndAlso value.EndsWith("""") Then value = value.Substring(1, value.Length - 2)
                    Return value
                End If
            Next
            Return Nothing
        End Function

        Private Function IsSection(line As String, section As String) As Boolean
            Return String.Equals(line.Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function KeyOf(line As String) As String
            Dim equals As Integer = line.IndexOf("="c)
            Return If(equals < 0, Nothing, line.Substring(0, equals).Trim())
        End Function

        ''' <summary>Free and total space of the file system that holds the folder, in clusters that fit an Integer.</summary>
        Public Function GetDiskFreeSpace(lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTotalNumberOfClusters As Integer) As Integer
            If String.IsNullOrEmpty(lpRootPathName) OrElse Not Directory.Exists(lpRootPathName) Then Return 0
            Dim full As String = Path.GetFullPath(lpRootPathName)
            Dim holder As DriveInfo = Nothing
            For Each d As DriveInfo In DriveInfo.GetDrives()
                If full.StartsWith(d.RootDirectory.FullName) AndAlso (holder Is Nothing OrElse d.RootDirectory.FullName.Length > holder.RootDirectory.FullName.Length) Then holder = d
            Next
            If holder Is Nothing Then Return 0
            lpBytesPerSector = 512
            lpSectorsPerCluster = 8
            Do While holder.TotalSize \ (lpBytesPerSector * CLng(lpSectorsPerCluster)) > Integer.MaxValue
                lpSectorsPerCluster *= 2
            Loop
            lpNumberOfFreeClusters = CInt(holder.AvailableFreeSpace \ (lpBytesPerSector * CLng(lpSectorsPerCluster)))
            lpTotalNumberOfClusters = CInt(holder.TotalSize \ (lpBytesPerSector * CLng(lpSectorsPerCluster)))
            Return 1
        End Function

        ''' <summary>1 (no root directory) where the path's root does not exist, else 3 (fixed drive).</summary>
        Public Function GetDriveType(nDrive As String) As Integer
            Dim root As String = If(String.IsNullOrEmpty(nDrive), "", Path.GetPathRoot(nDrive))
            Return If(root <> "" AndAlso Directory.Exists(root), 3, 1)
        End Function

        ''' <summary>The full path of the running program, cnvif.exe, ended by a NUL.</summary>
        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Function GetModuleFileName(hModule As Integer, ByRef lpFileName As String, nSize As Integer) As Integer
            Dim name As String = Left(Reflection.Assembly.GetCallingAssembly().Location, nSize - 1)
            lpFileName = name & vbNullChar
            Return name.Length
        End Function

        ''' <summary>
        ''' Starts the program named by the first, quoted part of the command line with the rest as its
        ''' arguments, and hands back handles of the process for WaitForSingleObject and CloseHandle.
        ''' </summary>
        Public Function CreateProcess(lpApplicationName As String, lpCommandLine As String, lp1 As Integer, lp2 As Integer, bInheritHandles As Integer, dwCreationFlags As Integer, ByRef lpEnvironment As Integer, lpCurrentDirectory As String, ByRef lpStartupInfo As Object, ByRef lpProcessInformation As Object) As Integer
            Dim commandLine As String = lpCommandLine.Trim()
            Dim programEnd As Integer = If(commandLine.StartsWith(""""), commandLine.IndexOf(""""c, 1), commandLine.IndexOf(" "c))
            If programEnd < 0 Then programEnd = commandLine.Length
            Dim program As String = commandLine.Substring(0, programEnd).Trim(""""c)
            Dim arguments As String = commandLine.Substring(Math.Min(programEnd + 1, commandLine.Length)).Trim()
            Dim started As Process
            Try
                started = Process.Start(New ProcessStartInfo(Path.GetFullPath(program), arguments) With {.UseShellExecute = False})
            Catch ex As Exception
                Return 0
            End Try
            lastHandle += 2
            processes.Add(lastHandle, started)
            processes.Add(lastHandle + 1, started)
            lpProcessInformation.hProcess = lastHandle
            lpProcessInformation.hThread = lastHandle + 1
            lpProcessInformation.dwProcessId = started.Id
            lpProcessInformation.dwThreadId = started.Id
            Return 1
        End Function

        ''' <summary>0 (WAIT_OBJECT_0) when the process has ended within the time, &amp;H102 (WAIT_TIMEOUT) otherwise.</summary>
        Public Function WaitForSingleObject(hHandle As Integer, dwMilliseconds As Integer) As Integer
            Dim started As Process = Nothing
            If Not processes.TryGetValue(hHandle, started) Then Return -1
            Return If(started.WaitForExit(dwMilliseconds), 0, &H102)
        End Function

        Public Function CloseHandle(hObject As Integer) As Integer
            Return If(processes.Remove(hObject), 1, 0)
        End Function
    End Module
End Namespace
