' Pixel edges returned inside APPBARDATA; TaskBar converts them with Rectangle.FromLTRB.
Namespace WindowsIntegration
Public Structure RECT
    Public Left As Integer
    Public Top As Integer
    Public Right As Integer
    Public Bottom As Integer
End Structure
End Namespace
