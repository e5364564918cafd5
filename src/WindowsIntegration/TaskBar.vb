Imports System
Imports System.Runtime.InteropServices

Namespace WindowsIntegration
''' <summary>
''' Values mirror ABE so the shell's uEdge casts directly; the constructor never sets Unknown.
''' </summary>
Public Enum TaskbarPosition
    Unknown = -1
    Left = ABE.Left
    Top = ABE.Top
    Right = ABE.Right
    Bottom = ABE.Bottom
End Enum

''' <summary>
''' Reads taskbar edge, bounds and state once in New; later changes to the real taskbar are not
''' seen, so create a new instance to refresh.
''' </summary>
Public Class TaskBar
    Private Const ClassName As String = "Shell_TrayWnd"

    Private _Bounds As Rectangle
    ''' <summary>
    ''' Built from the RECT edges: Left 0, Top 1040, Right 1920, Bottom 1080 gives width 1920 and
    ''' height 40.
    ''' </summary>
    Public Property Bounds() As Rectangle
        Get
            Return _Bounds
        End Get
        Set(ByVal Value As Rectangle)
            _Bounds = Value
        End Set
    End Property

    Private _Position As TaskbarPosition
    Public Property Position() As TaskbarPosition
        Get
            Return _Position
        End Get
        Set(ByVal Value As TaskbarPosition)
            _Position = Value
        End Set
    End Property

    ''' <summary>
    ''' Top-left corner of Bounds, in screen coordinates.
    ''' </summary>
    Public ReadOnly Property Location() As Point
        Get
            Return Bounds.Location
        End Get
    End Property

    ''' <summary>
    ''' Setters only change this object's copy; they send nothing to the shell.
    ''' </summary>
    Private _AlwaysOnTop As Boolean

    Public Property AlwaysOnTop() As Boolean
        Get
            Return _AlwaysOnTop
        End Get
        Set(ByVal value As Boolean)
            _AlwaysOnTop = value
        End Set
    End Property

    Private _AutoHide As Boolean

    Public Property AutoHide() As Boolean
        Get
            Return _AutoHide
        End Get
        Set(ByVal value As Boolean)
            _AutoHide = value
        End Set
    End Property

    ''' <summary>
    ''' Throws InvalidOperationException when ABM.GetTaskbarPos returns zero; no property is set in
    ''' that case.
    ''' </summary>
    Public Sub New()
        Dim abd As APPBARDATA
        Dim uPointer As IntPtr

        ' The state flags come back as the SHAppBarMessage return value, not inside abd.
        Dim uState As Integer

        'Find the taskbar - has to be "Shell_TrayWnd", this is probably
        'the same across all languages. The best way of finding other
        'window class names is with the Spy++ utility.
        Dim lHwnd As IntPtr
        Try
            lHwnd = User32.FindWindow(ClassName, Nothing)
        Catch ex As EntryPointNotFoundException When GenericFunctions.OnMono
            ' Mono has no Windows shell to ask: the taskbar is taken as the strip below the primary
            ' screen's working area, so panels and messages still follow their settings.
            Dim primary As Screen = Screen.PrimaryScreen
            Position = TaskbarPosition.Bottom
            Bounds = Rectangle.FromLTRB(primary.Bounds.Left, primary.WorkingArea.Bottom, primary.Bounds.Right, primary.Bounds.Bottom)
            Return
        End Try

        'API call to get the Taskbar position requires an appbardata
        'structure, and we have to specify it's size (in bytes) - otherwise
        'this simply won't work.
        abd = New APPBARDATA()

        'pointer to a structure
        abd.cbSize = Marshal.SizeOf(abd)

        'hWnd (handle to a window) - the .NET wrapper classes obfuscate
        '"hWnd" - normally & best to use "Handle"
        abd.hwnd = lHwnd

        'Get the location of the taskbar... As per the note above, this
        'function will always return a structure - regardless, even if 
        'non-existant, so there's no need to check (see later).
        '(not retrieving a value here, just referencing the pointer)
        uPointer = Shell32.SHAppBarMessage(ABM.GetTaskbarPos, abd)

        'The above will always succeed - even if the taskbar is hidden:
        'the taskbar RECT will always be returned for fixed monitors.
        'So we check here if the taskbar could be identified
        'If you do not check, you will end up creating a taskbar item with 
        'a Left location of 4,294,967,295 - not particularly helpful.
        If uPointer = IntPtr.Zero Then Throw New InvalidOperationException

        'Set the position - see the enumeration, above.
        Position = CType(abd.uEdge, TaskbarPosition)

        '#####
        'The location variable is now a RECT type
        'RECT is used frequently in SHELLAPI, at first glance it appears to
        'have 4 public fields (left, top, right and bottom), however these are
        'actually wrapped within accessors.
        'the underlying type is a series of 4 Long variables. The Rectangle class
        'incorporated into .NET has a nice implicit operator (casting)
        'so it is easy to put into other usage (rapping Windows API's)
        Bounds = Rectangle.FromLTRB(abd.rc.Left, abd.rc.Top, abd.rc.Right, abd.rc.Bottom)

        '#####
        'This API call is used to get the notification sent to the taskbar
        'if it is set to hide automatically when not in use or to be always
        'on top (most would want it on top).
        'We could add notification handlers here if required, the structure
        'uCallbackMessage can be set to do this. This shows how to get the state
        'of the Taskbar.
        '
        'The "Get" and "Set" state values are actually part of the Shell32 object.They
        'reason they are located within this object is that two methods are used to
        'retrieve this information / set it.
        'It would be possible to set the notification values in uCallbackMessage
        'which would send back WM_USER + messages into the application - but these are used 
        'by Visual Basic and are "consumed" by the VB runtime - so using it this way would
        'be problematic.

        'The reason that these values should not be set using this method is that the shell
        'window should be aware of the change to it's size / non auto-hide status (the
        'values set using this methiod). Messages are sent to the shell window enabling
        'it to redraw the taskbar according to these changes.
        abd.cbSize = Marshal.SizeOf(abd)
        ' Example: a return of 3 sets both AlwaysOnTop and AutoHide, 1 sets only AutoHide, and 0
        ' clears both.
        uPointer = Shell32.SHAppBarMessage(ABM.GetState, abd)

        'returns an integer value
        'due to the use of "IntPtr" or "Integer" no conversion is needed.
        'the following explains the values and how to access them:
        'cb = 011
        'uState = 001
        'uState And ABS.AutoHide = 1? (0 = false, 1 = true)
        'uState And ABS.AlwaysOnTop = 1? (0 = false, 1 = true)
        'this means, that setting both values will still 
        '"return true" - have to set individually.
        uState = uPointer.ToInt32

        'Check for "always on Top" value using bitwise comparison.
        If ((uState And ABS.AlwaysOnTop) = ABS.AlwaysOnTop) Then
            AlwaysOnTop = True
        Else
            AlwaysOnTop = False
        End If

        'Check for Auto-Hide value using bitwise comparison.
        If ((uState And ABS.Autohide) = ABS.Autohide) Then
            AutoHide = True
        Else
            AutoHide = False
        End If

    End Sub
End Class
End Namespace
