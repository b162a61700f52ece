' Stand-in for the automation object of the CAD host program (MDrafWin.Application), which is not
' rebuilt here: a drawing is opened as its bytes, and saving writes them to the new file.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.MDrafWin

    <ProgId("MDrafWin.Application"), ComVisible(True)>
    Public Class Application
        Public Property Visible As Boolean
        Public Property Enable As Boolean
        Public ReadOnly Property ActiveDocument As Document

        Public Sub OpenFile(path As String)
            _ActiveDocument = New Document(File.ReadAllBytes(path))
        End Sub

        Public Sub Quit()
            _ActiveDocument = Nothing
        End Sub
    End Class

    Public Class Document
        Private ReadOnly drawing As Byte()

        Friend Sub New(bytes As Byte())
            drawing = bytes
        End Sub

        Public Function SavePic(path As String, pos As Object, flag As Boolean) As Integer
            File.WriteAllBytes(path, drawing)
            Return 1
        End Function

        Public Sub QuitDB(save As Boolean)
        End Sub
    End Class
End Namespace
