' Stand-in for the Asterisk.NET manager event classes, written for ADAT. Plain holders filled by
' ManagerConnection from AMI headers (absent header = Nothing); only the members ADAT reads.
Namespace Asterisk.NET.Manager.Event

    Public Class ManagerEvent
        Inherits EventArgs
        Public Property Source As ManagerConnection
        Public Property DateReceived As Date
        Public Property Channel As String
        Public Property Privilege As String
        Public Property Server As String
        Public Property Timestamp As Double
        Public Property UniqueId As String
    End Class

    Public Class AbstractChannelEvent
        Inherits ManagerEvent
        Public Property State As String
        Public Property ChannelState As String
        Public Property ChannelStateDesc As String
        Public Property CallerId As String
        Public Property CallerIdNum As String
        Public Property CallerIdName As String
        Public Property AccountCode As String
    End Class

    Public Class NewStateEvent
        Inherits AbstractChannelEvent
    End Class

    ''' <summary>
    ''' Unlike the Asterisk.NET HangupEvent, this one has no Cause or CauseTxt member.
    ''' </summary>
    Public Class HangupEvent
        Inherits AbstractChannelEvent
    End Class

    Public Class DialEvent
        Inherits ManagerEvent
        Public Property SubEvent As String
        Public Property Src As String
        Public Property Destination As String
        Public Property SrcUniqueId As String
        Public Property DestUniqueId As String
        Public Property CallerId As String
        Public Property CallerIdNum As String
        Public Property CallerIdName As String
        Public Property DialStatus As String
        Public Property DialString As String
    End Class

    Public Class OriginateResponseEvent
        Inherits ManagerEvent
        Public Property ActionId As String
        Public Property InternalActionId As String
        Public Property Response As String
        Public Property Context As String
        Public Property Exten As String
        Public Property Reason As Integer
        Public Property CallerId As String
        Public Property CallerIdNum As String
        Public Property CallerIdName As String
    End Class

    ''' <summary>Raised by ManagerConnection itself after a login and when the link drops.</summary>
    Public Class ConnectionStateEvent
        Inherits ManagerEvent
    End Class

    Public Class StatusEvent
        Inherits ManagerEvent
        Public Property State As String
    End Class

End Namespace
