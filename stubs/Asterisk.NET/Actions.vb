' Stand-in for the Asterisk.NET manager actions and responses, written for ADAT. Actions are plain
' property bags; ManagerConnection sends "Action: <class name without Action>" plus each set property.
Namespace Asterisk.NET.Manager.Action

    Public MustInherit Class ManagerAction
        Public Property ActionId As String
    End Class

    Public Class OriginateAction
        Inherits ManagerAction
        Public Property Channel As String
        Public Property Context As String
        Public Property Exten As String
        Public Property Priority As Integer
        Public Property CallerId As String
        Public Property Timeout As Integer
        Public Property Async As Boolean
        Public Property Variable As String
    End Class

    Public Class ExtensionStateAction
        Inherits ManagerAction
        Public Property Exten As String
        Public Property Context As String
    End Class

    Public Class QueuePauseAction
        Inherits ManagerAction
        Public Property [Interface] As String
        Public Property Paused As Boolean
    End Class

    ''' <summary>
    ''' Friend here, whereas Asterisk.NET makes LoginAction, LogoffAction and PingAction public.
    ''' </summary>
    Friend Class LoginAction
        Inherits ManagerAction
        Public Property Username As String
        Public Property Secret As String
    End Class

    Friend Class LogoffAction
        Inherits ManagerAction
    End Class

    Friend Class PingAction
        Inherits ManagerAction
    End Class

End Namespace

Namespace Asterisk.NET.Manager.Response

    Public Class ManagerResponse
        Public Property Response As String
        Public Property Message As String

        Public Overrides Function ToString() As String
            Return Response & ": " & Message
        End Function
    End Class

    Public Class ExtensionStateResponse
        Inherits ManagerResponse
        Public Property Status As Integer
    End Class

End Namespace
