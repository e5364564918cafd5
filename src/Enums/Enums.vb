' Declares the enumerations shared across the program: call progress states, application and tray
' states, balloon kinds, connection-check results, contact-store load states, phone number kinds,
' registry comparison results and the event kinds stored by UserAttachedEventPostponedHandler.
' Most members have explicit values starting at 0.
Namespace Enums
Public Enum ADATCallStatus
    Undefined = 0
    Dialed = 1
    Ringing_Callee = 2
    Ringing_Incomming = 3
    Up_CalleeAnswered = 4
    Up_CallIsSetUp = 5
    HangUp_RemoteEnded = 6
    HangUp_HornDown = 7
End Enum

Public Enum ApplicationState
    Initializing = 0
    Running = 1
    Closing = 2
End Enum

Public Enum ApplicationStatus
    LoggedIn = 0
    NotLoggedIn = 1
    InCall = 2
    Ringing = 3
End Enum

Public Enum BalloonType
    GenericBalloon = 0
    InfoBalloon = 1
    WarningBalloon = 2
    ErrorBalloon = 3
End Enum

Public Enum ConnectionCheckStatus
    Timeout = 0
    [Error] = 1
    ConnectionAvailable = 2
    Searching = 3
End Enum

Public Enum ContactDatastoreState
    Empty = 0
    Loaded = 1
    Loading = 2
End Enum

''' <summary>
''' No values are given, so the compiler numbers these 0 to 3 in declaration order, and reordering
''' them changes any stored or compared integer.
''' </summary>
Public Enum NumberType
    Mobile
    Business
    Home
    Other
End Enum

Public Enum RegistryState
    Unchecked = 0
    Checked = 1
    Different = 2
End Enum

Public Enum SettingsADATEventType
    OnBalloonClickOnRing = 0
    OnBalloonClickOnOutgoingCall = 1
    OnRing = 2
    OnOriginated = 3
    OnAnswered = 4
    OnHangup = 5
    OnAccountConnected = 6
    OnAccountLogoff = 7
    OnSessionLock = 8
    OnSessionUnlock = 9
End Enum

Public Enum TrayIcon
    Disconnected = 0
    Connected = 1
    Problem = 2
    InCall = 3
    Ringing = 4
End Enum

Namespace History
Public Enum HistoryType
    Received = 0
    Dialed = 1
    ''' <summary>
    ''' The -1 fallback sits outside the 0-based range of the real kinds, like the -1 members below.
    ''' </summary>
    Other = -1
End Enum
End Namespace

Namespace StateManager
Public Enum CallDirection
    callOut = 0
    callIn = 1
    undefined = -1
End Enum

Public Enum StatusChangedType
    byDial = 0
    byNewState = 1
    byHangup = 2
    byUnknown = -1
End Enum
End Namespace

End Namespace
