' Layout passed by reference to SHAppBarMessage; cbSize must hold its marshalled size.
Namespace WindowsIntegration
Public Structure APPBARDATA
    Public cbSize As Integer
    Public hwnd As IntPtr
    Public uCallbackMessage As Integer
    Public uEdge As ABE
    Public rc As RECT
    Public lParam As Integer
End Structure
End Namespace
