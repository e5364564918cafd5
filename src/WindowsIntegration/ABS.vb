' Bit flags tested against the GetState result: auto-hide and always-on-top.
Namespace WindowsIntegration
Public Class ABS
    Public Const Autohide As Integer = &H1
    Public Const AlwaysOnTop As Integer = &H2
End Class
End Namespace
