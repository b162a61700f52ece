' Stand-in for PIW2MDG.EXE, the maker's batch converter, which is not rebuilt here. It takes a list
' file (one source file a line) and a log folder, and converts each source into the .MDG beside it
' the way the converter engine's stand-in does, adding its lines to convert.log in that folder.
Imports System.IO
Imports System.Text

Module PIW2MDG
    Function Main(args As String()) As Integer
        If args.Length < 2 Then Return 1
        Dim listFile As String = Path.GetFullPath(args(0))
        For Each line As String In File.ReadAllLines(listFile, Encoding.GetEncoding("SJIS"))
            If line.Trim() <> "" Then
                Dim source As String = Path.Combine(Path.GetDirectoryName(listFile), line.Trim())
                CvDataMix(source, Path.ChangeExtension(source, ".MDG"), 4, args(1))
            End If
        Next
        Return 0
    End Function
End Module
