' Converts an Asterisk.NET dial event, and the manager connection it arrived on, into plain
' classes with public fields that XmlSerializer can write and read. LoadByManagerEvent first
' builds a SerializableManagerConnection from the event's Source. It then copies the event's
' fields one by one and attaches that connection copy. Both classes keep an empty public
' constructor because XmlSerializer needs one to recreate instances. The connection password is
' copied into memory, but XmlIgnore keeps it out of the XML.
Imports Asterisk.NET
Imports Asterisk.NET.Manager.Event
Imports System.Xml.Serialization
Imports Asterisk.NET.Manager

Namespace SerializableDatatypes


''' <summary>
''' XmlRoot makes the serialized root element "DialEvent" rather than the class name.
''' </summary>
<XmlRoot("DialEvent")> _
Public Class SerializableDialEvent

#Region "Members"

    Public CallerId As String
    Public CallerIdName As String
    Public CallerIdNum As String
    Public Channel As String
    Public DateReceived As Date
    Public Destination As String
    Public DestUniqueId As String
    Public DialStatus As String
    Public DialString As String
    Public Privilege As String
    Public Server As String
    Public Src As String
    Public SrcUniqueId As String
    Public SubEvent As String
    Public Timestamp As Double
    Public UniqueId As String
    ''' <summary>
    ''' Serialized as a nested element that holds a snapshot of the connection settings at the time
    ''' the event was loaded.
    ''' </summary>
    Public Source As SerializableManagerConnection

#End Region

#Region "Constructor"
    ''' <summary>For the xmlserializer</summary>
    Public Sub New()

    End Sub
#End Region

#Region "Load"
    ''' <summary>Loading from a Asterisk.NET managerEvent</summary>
    <CLSCompliant(False)> _
    Public Sub LoadByManagerEvent(ByVal ManagerEvent As DialEvent)

        ' A new connection object is built for every event, so each serialized event carries its
        ' own copy of the connection settings.
        Dim msource As SerializableManagerConnection = New SerializableManagerConnection

        ' This runs before any event field is copied. If the event has no Source, reading its
        ' members inside LoadByManagerConnection throws and this object stays unfilled.
        msource.LoadByManagerConnection(ManagerEvent.Source)

        Me.CallerId = ManagerEvent.CallerId
        Me.CallerIdName = ManagerEvent.CallerIdName
        Me.CallerIdNum = ManagerEvent.CallerIdNum
        Me.Channel = ManagerEvent.Channel
        Me.DateReceived = ManagerEvent.DateReceived
        Me.Destination = ManagerEvent.Destination
        Me.DestUniqueId = ManagerEvent.DestUniqueId
        Me.DialStatus = ManagerEvent.DialStatus
        Me.DialString = ManagerEvent.DialString
        Me.Privilege = ManagerEvent.Privilege
        Me.Server = ManagerEvent.Server
        Me.Src = ManagerEvent.Src
        Me.SrcUniqueId = ManagerEvent.SrcUniqueId
        Me.SubEvent = ManagerEvent.SubEvent
        Me.Timestamp = ManagerEvent.Timestamp
        Me.UniqueId = ManagerEvent.UniqueId
        Me.Source = msource


    End Sub
#End Region

End Class

''' <summary>
''' Has no XmlRoot attribute, so it serializes under its class name when used on its own, or under
''' the Source field name when nested in a dial event.
''' </summary>
Public Class SerializableManagerConnection

#Region "Members"

    Public AsteriskVersion As String
    Public DefaultEventTimeout As Integer
    Public DefaultResponseTimeout As Integer
    Public FireAllEvents As Boolean
    Public Hostname As String
    Public KeepAlive As Boolean
    Public KeepAliveAfterAuthenticationFailure As Boolean
    ''' <summary>
    ''' The field stays readable by code that holds the object, but XmlSerializer skips it on both
    ''' write and read.
    ''' </summary>
    <XmlIgnore()> _
    Public Password As String
    Public PingInterval As Integer
    Public Port As Integer
    Public ReconnectIntervalFast As Integer
    Public ReconnectIntervalMax As Integer
    Public ReconnectRetryFast As Integer
    Public ReconnectRetryMax As Integer
    Public SleepTime As Integer
    Public Username As String
    Public Version As String

#End Region

#Region "Constructor"
    ''' <summary>Needed for the xmlserializer</summary>
    Public Sub New()

    End Sub
#End Region

#Region "Load"
    ''' <summary>Load serializable ManagerConnection from an Asterisk.NET ManagerConnection</summary>
    <CLSCompliant(False)> _
    Public Sub LoadByManagerConnection(ByVal ManagerConnection As Manager.ManagerConnection)

        ' AsteriskVersion is turned into text so it serializes as a plain string. A null
        ' AsteriskVersion throws here.
        Me.AsteriskVersion = ManagerConnection.AsteriskVersion.ToString
        Me.DefaultEventTimeout = ManagerConnection.DefaultEventTimeout
        Me.DefaultResponseTimeout = ManagerConnection.DefaultResponseTimeout
        Me.FireAllEvents = ManagerConnection.FireAllEvents
        Me.Hostname = ManagerConnection.Hostname
        Me.KeepAlive = ManagerConnection.KeepAlive
        Me.KeepAliveAfterAuthenticationFailure = ManagerConnection.KeepAliveAfterAuthenticationFailure
        Me.Password = ManagerConnection.Password
        Me.PingInterval = ManagerConnection.PingInterval
        Me.Port = ManagerConnection.Port
        Me.ReconnectIntervalFast = ManagerConnection.ReconnectIntervalFast
        Me.ReconnectIntervalMax = ManagerConnection.ReconnectIntervalMax
        Me.ReconnectRetryFast = ManagerConnection.ReconnectRetryFast
        Me.ReconnectRetryMax = ManagerConnection.ReconnectRetryMax
        Me.SleepTime = ManagerConnection.SleepTime
        Me.Username = ManagerConnection.Username
        Me.Version = ManagerConnection.Version


    End Sub
#End Region

End Class

End Namespace
