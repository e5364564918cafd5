' Event data that pairs a connected flag with the Asterisk.NET ConnectionStateEvent behind the
' change; both are stored through writable pass-through properties.
Imports Asterisk.NET.Manager.Event
Namespace Events.StateManager
Public Class ConnectionStatusChangedEventArgs
    Inherits EventArgs

#Region "Private Members"
    Private _TriggeringEvent As ConnectionStateEvent     ' Allows me to be flexible with the implementation of ADAT. Because I can determine background processes from this... :)
    Private _ConnectionState As Boolean
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The flag comes first in the parameter list but is assigned second; the order has no effect
    ''' because each setter only stores its value.
    ''' </summary>
    Sub New(ByVal isConnected As Boolean, ByVal isTriggeredBy As ConnectionStateEvent)
        Me.TriggeringEvent = isTriggeredBy
        Me.ConnectionState = isConnected

    End Sub
#End Region

#Region "Properties"
    Public Property TriggeringEvent() As ConnectionStateEvent
        Get
            Return _TriggeringEvent
        End Get
        Set(ByVal value As ConnectionStateEvent)
            _TriggeringEvent = value
        End Set
    End Property

    Public Property ConnectionState() As Boolean
        Get
            Return _ConnectionState
        End Get
        Set(ByVal value As Boolean)
            _ConnectionState = value
        End Set
    End Property
#End Region

End Class
End Namespace
