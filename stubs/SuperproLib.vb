' Stand-in for SuperproLib, the library of the licence dongle. It is a device and is not rebuilt: the
' driver answers, and no key is attached to this machine, so every search for a unit fails.
Namespace Global.SuperproLib

    Public Class Superpro
        Private Const SP_SUCCESS As Short = 0
        Private Const SP_INVALID_PACKET As Short = 1
        Private Const SP_UNIT_NOT_FOUND As Short = 3

        Public Shared packet As Byte()

        Public Shared Function RNBOsproFormatPacket(ByRef thePacket As Byte(), size As Integer) As Short
            thePacket = New Byte(size - 1) {}
            Return SP_SUCCESS
        End Function

        Public Shared Function RNBOsproInitialize(thePacket As Byte()) As Short
            Return If(thePacket Is Nothing, SP_INVALID_PACKET, SP_SUCCESS)
        End Function

        Public Shared Function RNBOsproFindFirstUnit(thePacket As Byte(), developerId As Integer) As Short
            Return SP_UNIT_NOT_FOUND
        End Function

        Public Shared Function RNBOsproFindNextUnit(thePacket As Byte()) As Short
            Return SP_UNIT_NOT_FOUND
        End Function

        Public Shared Function RNBOsproRead(thePacket As Byte(), address As Short, ByRef data As Short) As Short
            Return SP_UNIT_NOT_FOUND
        End Function
    End Class
End Namespace
