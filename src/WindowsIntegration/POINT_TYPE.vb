' Cursor position filled by User32.GetCursorPos, in screen pixel coordinates.
Namespace WindowsIntegration
Public Structure POINT_TYPE
    Public x As Integer
    Public y As Integer
End Structure
End Namespace
