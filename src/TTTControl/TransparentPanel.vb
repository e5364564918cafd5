' Panel that ORs an extra extended-style flag into its window creation parameters and overrides
' OnPaintBackground with an empty body, so it paints no background of its own.
Option Explicit On
Imports System.Windows.Forms

Namespace TTTControl
    Public Class TransparentPanel
        Inherits Panel

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides ReadOnly Property CreateParams() As CreateParams
            Get
                Dim cp As CreateParams = MyBase.CreateParams
                cp.ExStyle = cp.ExStyle Or &H20
                Return cp
            End Get
        End Property
        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        End Sub
    End Class
End Namespace
