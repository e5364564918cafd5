' Event data describing a state change on the extension held in AboutExtension: the caller's ID
' and name, the call direction, the kind of change and the EventArgs that triggered it. The
' constructor takes all six values and writes each through its property. Every property is a plain
' read/write pass-through to its backing field with no validation, so null strings and any enum
' value are kept exactly as given.
Imports Asterisk.NET
Namespace Events.StateManager
Public Class OwnExtensionStateChangedEventArgs
    Inherits EventArgs

#Region "Private Members"

    ''' <summary>
    ''' Typed as the base EventArgs so data from any event can be stored; a handler must cast it to
    ''' the concrete type it expects.
    ''' </summary>
    Private _TriggeringEvent As EventArgs

    Private _EventType As Enums.StateManager.StatusChangedType

    Private _AboutExtension As String

    Private _CallerID As String

    Private _CallerIDName As String

    Private _CallDirection As Enums.StateManager.CallDirection

#End Region

#Region "Constructors"
    ''' <summary>
    ''' The three string parameters are positional (extension, caller ID, caller name), so callers
    ''' must keep this order; the compiler cannot catch a swap.
    ''' </summary>
    Sub New(ByVal isAboutExtension As String, ByVal isCallerID As String, ByVal isCallerIDName As String, ByVal isDirection As Enums.StateManager.CallDirection, ByVal isTriggeredBy As EventArgs, ByVal isEventType As Enums.StateManager.StatusChangedType)

        Me.CallDirection = isDirection
        Me.AboutExtension = isAboutExtension
        Me.CallerID = isCallerID
        Me.CallerIDName = isCallerIDName
        Me.TriggeringEvent = isTriggeredBy
        Me.EventType = isEventType
    End Sub
#End Region

#Region "Properties"
    Public Property TriggeringEvent() As EventArgs
        Get
            Return Me._TriggeringEvent
        End Get
        Set(ByVal value As EventArgs)
            Me._TriggeringEvent = value
        End Set
    End Property

    Public Property EventType() As Enums.StateManager.StatusChangedType
        Get
            Return Me._EventType
        End Get
        Set(ByVal value As Enums.StateManager.StatusChangedType)
            Me._EventType = value
        End Set
    End Property

    Public Property AboutExtension() As String
        Get
            Return Me._AboutExtension
        End Get
        Set(ByVal value As String)
            Me._AboutExtension = value
        End Set
    End Property

    Public Property CallerID() As String
        Get
            Return Me._CallerID
        End Get
        Set(value As String)
            Me._CallerID = value
        End Set
    End Property

    Public Property CallerIDName() As String
        Get
            Return Me._CallerIDName
        End Get
        Set(value As String)
            Me._CallerIDName = value
        End Set
    End Property

    Public Property CallDirection() As Enums.StateManager.CallDirection
        Get
            Return Me._CallDirection
        End Get
        Set(value As Enums.StateManager.CallDirection)
            Me._CallDirection = value
        End Set
    End Property

#End Region

End Class
End Namespace
