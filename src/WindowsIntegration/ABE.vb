' Screen edges for app bar data, valued 0 to 3 as the shell expects.
Namespace WindowsIntegration
Public Enum ABE
    Left = 0
    Top = 1
    Right = 2
    Bottom = 3
End Enum
End Namespace
