' Wraps one Asterisk.NET OriginateResponseEvent as event data, so a handler receives the raw
' response to an originate request; the constructor stores it unchecked through the writable
' TriggeringEvent property.
Imports Asterisk.NET.Manager.Event
Namespace Events.StateManager
Public Class OriginateResponseReceivedEventArgs
    Inherits EventArgs

#Region "Private members"

    Private _TriggeringEvent As OriginateResponseEvent

#End Region

#Region "Constructors"
    Sub New(ByVal isTriggeredBy As OriginateResponseEvent)
        Me.TriggeringEvent = isTriggeredBy
    End Sub
#End Region

#Region "Properties"
    Public Property TriggeringEvent() As OriginateResponseEvent
        Get
            Return Me._TriggeringEvent
        End Get
        Set(value As OriginateResponseEvent)
            Me._TriggeringEvent = value
        End Set
    End Property
#End Region

End Class
End Namespace
