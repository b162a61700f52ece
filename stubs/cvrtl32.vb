' Stand-in for cvrtl32, the maker's run-time library, which is not to be had here: the one entry
' that cnvif calls.
Namespace Global

    Public Module cvrtl32
        ''' <summary>The folder of a full path, without a trailing separator, ended by a NUL.</summary>
        Public Function ExtractPathName(lpcFullPath As String, ByRef lpPathName As String, cbRetBuf As Short) As Integer
            Dim folder As String = Left(IO.Path.GetDirectoryName(IO.Path.GetFullPath(lpcFullPath)), cbRetBuf - 1)
            lpPathName = folder & vbNullChar
            Return folder.Length
        End Function
    End Module
End Namespace
