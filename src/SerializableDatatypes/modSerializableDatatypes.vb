' Defines XML-serializable copies of three Asterisk.NET manager events: originate response, new
' channel state and hangup. Each class has public fields that XmlSerializer writes. Its
' LoadByManagerEvent method first turns the event's Source connection into a
' SerializableManagerConnection and then copies the event's properties field by field. Callers
' create an instance, call LoadByManagerEvent and then serialize it.
#Region "Imports"
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.Serialization


#End Region

Namespace SerializableDatatypes

'OriginateResponseEvent
<XmlRootAttribute("OriginateResponseEvent")> _
Public Class SerializableOriginateResponseEvent

    ''' <summary>
    ''' XmlSerializer writes these public fields. Each one is a plain copy of the event property
    ''' with the same name.
    ''' </summary>
    Public ActionId As String
    Public CallerId As String
    Public CallerIdName As String
    Public CallerIdNum As String
    Public Channel As String
    Public Context As String
    Public DateReceived As System.DateTime
    Public Exten As String
    Public InternalActionId As String
    Public Privilege As String
    Public Reason As Integer
    Public Response As String
    Public Server As String
    Public Timestamp As Double
    Public UniqueId As String
    Public Source As SerializableManagerConnection

    ''' <summary>
    ''' Marks this method as not CLS-compliant, which covers its Asterisk.NET parameter type.
    ''' </summary>
    <CLSCompliant(False)> _
    Public Sub LoadByManagerEvent(ByVal ManagerEvent As Asterisk.NET.Manager.Event.OriginateResponseEvent)
        ' The connection is converted so that the nested Source element holds serializable data
        ' rather than the manager's connection object.
        Dim s As New SerializableManagerConnection
        ' Runs before any field is copied, so if it throws, the instance keeps its previous
        ' values.
        s.LoadByManagerConnection(ManagerEvent.Source)

        'set event properties:
        ActionId = ManagerEvent.ActionId
        CallerId = ManagerEvent.CallerId
        CallerIdName = ManagerEvent.CallerIdName
        CallerIdNum = ManagerEvent.CallerIdNum
        Channel = ManagerEvent.Channel
        Context = ManagerEvent.Context
        DateReceived = ManagerEvent.DateReceived
        Exten = ManagerEvent.Exten
        InternalActionId = ManagerEvent.InternalActionId
        Privilege = ManagerEvent.Privilege
        Reason = ManagerEvent.Reason
        Response = ManagerEvent.Response
        Server = ManagerEvent.Server
        Timestamp = ManagerEvent.Timestamp
        UniqueId = ManagerEvent.UniqueId
        Source = s
    End Sub
End Class

'NewStateEvent
<XmlRootAttribute("NewStateEvent")> _
Public Class SerializableNewStateEvent

    ''' <summary>
    ''' Same field set as SerializableHangupEvent below.
    ''' </summary>
    Public AccountCode As String
    Public CallerId As String
    Public CallerIdName As String
    Public CallerIdNum As String
    Public Channel As String
    Public ChannelState As String
    Public ChannelStateDesc As String
    Public DateReceived As System.DateTime
    Public Privilege As String
    Public Server As String
    Public State As String
    Public Timestamp As Double
    Public UniqueId As String
    Public Source As SerializableManagerConnection

    <CLSCompliant(False)> _
    Public Sub LoadByManagerEvent(ByVal ManagerEvent As Asterisk.NET.Manager.Event.NewStateEvent)
        ' As in the other classes, the connection is wrapped before the copy.
        Dim s As New SerializableManagerConnection
        s.LoadByManagerConnection(ManagerEvent.Source)

        'set event properties:
        AccountCode = ManagerEvent.AccountCode
        CallerId = ManagerEvent.CallerId
        CallerIdName = ManagerEvent.CallerIdName
        CallerIdNum = ManagerEvent.CallerIdNum
        Channel = ManagerEvent.Channel
        ChannelState = ManagerEvent.ChannelState
        ChannelStateDesc = ManagerEvent.ChannelStateDesc
        DateReceived = ManagerEvent.DateReceived
        Privilege = ManagerEvent.Privilege
        Server = ManagerEvent.Server
        State = ManagerEvent.State
        Timestamp = ManagerEvent.Timestamp
        UniqueId = ManagerEvent.UniqueId
        Source = s
    End Sub
End Class

'Hangup Events
<XmlRootAttribute("HangupEvent")> _
Public Class SerializableHangupEvent

    ''' <summary>
    ''' Mirrors SerializableNewStateEvent field for field, so both serialize to the same elements
    ''' under different root names.
    ''' </summary>
    Public AccountCode As String
    Public CallerId As String
    Public CallerIdName As String
    Public CallerIdNum As String
    Public Channel As String
    Public ChannelState As String
    Public ChannelStateDesc As String
    Public DateReceived As System.DateTime
    Public Privilege As String
    Public Server As String
    Public State As String
    Public Timestamp As Double
    Public UniqueId As String
    Public Source As SerializableManagerConnection

    ''' <summary>
    ''' Not CLS-compliant, like the other two loaders.
    ''' </summary>
    <CLSCompliant(False)> _
    Public Sub LoadByManagerEvent(ByVal ManagerEvent As Asterisk.NET.Manager.Event.HangupEvent)
        Dim s As New SerializableManagerConnection
        s.LoadByManagerConnection(ManagerEvent.Source)

        'set event properties:
        AccountCode = ManagerEvent.AccountCode
        CallerId = ManagerEvent.CallerId
        CallerIdName = ManagerEvent.CallerIdName
        CallerIdNum = ManagerEvent.CallerIdNum
        Channel = ManagerEvent.Channel
        ChannelState = ManagerEvent.ChannelState
        ChannelStateDesc = ManagerEvent.ChannelStateDesc
        DateReceived = ManagerEvent.DateReceived
        Privilege = ManagerEvent.Privilege
        Server = ManagerEvent.Server
        State = ManagerEvent.State
        Timestamp = ManagerEvent.Timestamp
        UniqueId = ManagerEvent.UniqueId
        ' Gets the converted connection from the first step, which is written as a nested element
        ' when serialized.
        Source = s
    End Sub
End Class


End Namespace
