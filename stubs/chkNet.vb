' Stand-in for chkNet, the client of the network licence server. The server is not rebuilt: the
' client starts, and the server refuses every licence.
Namespace Global

    Public Module chkNet
        Private Const LICENCE_REFUSED As Integer = 1

        Public Function sentiNetInit(DevID As Integer, ByRef ns_handle_NET As Integer) As Integer
            ns_handle_NET = 0
            Return 0
        End Function

        Public Function checkNetSentinelPro(ByRef ns_handle_NET As Integer) As Integer
            Return LICENCE_REFUSED
        End Function

        Public Function closeNetSentinelPro(ByRef ns_handle_NET As Integer) As Integer
            Return LICENCE_REFUSED
        End Function
    End Module
End Namespace
