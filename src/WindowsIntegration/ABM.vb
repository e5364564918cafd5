' Message codes passed as dwMessage to SHAppBarMessage; TaskBar sends GetTaskbarPos and GetState.
Namespace WindowsIntegration
Public Enum ABM
    [New] = &H0
    Remove = &H1
    QueryPos = &H2
    SetPos = &H3
    GetState = &H4
    GetTaskbarPos = &H5
    Activate = &H6
    GetAutoHideBar = &H7
    SetAutoHideBar = &H8
    WindowPosChanged = &H9
    SetState = &HA
End Enum
End Namespace
