' Stand-in for the ActiveX ProgressBar of the Windows common controls (AxComctlLib), which needs COM:
' a Windows Forms progress bar with the members that cnvif uses.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.AxComctlLib

    Public Class AxProgressBar
        Inherits ProgressBar
        Implements ISupportInitialize

        ''' <summary>The saved state of the ActiveX control; the stand-in has none to restore.</summary>
        Public Property OcxState As AxHost.State

        Public Property Max As Integer
            Get
                Return Maximum
            End Get
            Set(value As Integer)
                Maximum = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
