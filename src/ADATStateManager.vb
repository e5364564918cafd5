Option Explicit On

Imports ADAT.Enums
Imports ADAT.Events

''' <summary>
''' Receives events from one Asterisk manager connection, logs calls through the shared
''' CallLogger and raises its own events. Constructing it does not subscribe to anything; events
''' only arrive after ListenAsterisk.
''' </summary>
Public Class ADATStateManager
    Implements IDisposable

#Region " Declarations "
    ' Our filtering object
    Private AsteriskEventFilter As New ADATEventFilter

    ' The connection ADATStateManager is currently working on
    Private currentAsteriskConnection As Asterisk.NET.Manager.ManagerConnection

    Private WithEvents adatCallLogger As CallLogger

#End Region

#Region " Events "
    Public Event ConnectionStatusChanged(ByVal sender As Object, ByVal e As ADAT.Events.StateManager.ConnectionStatusChangedEventArgs)
    Public Event MonitoredExtensionStateChanged(ByVal sender As Object, ByVal e As ADAT.Events.StateManager.MonitoredExtensionStatusChangedEventArgs)
    Public Event OwnExtensionStateChanged(ByVal sender As Object, ByVal e As ADAT.Events.StateManager.OwnExtensionStateChangedEventArgs)
    Public Event OriginateResponseReceived(ByVal sender As Object, ByVal e As ADAT.Events.StateManager.OriginateResponseReceivedEventArgs)
#End Region

#Region " Constructors "
    ''' <summary>
    ''' No connection is stored here, so use the ListenAsterisk overload that takes a
    ''' connection. The parameterless one does nothing while no connection is stored.
    ''' </summary>
    Public Sub New(ByRef adatCallLog As CallLogger)
        adatCallLogger = Nothing
        adatCallLogger = adatCallLog
    End Sub

    ''' <summary>
    ''' The connection is stored but no handlers are added until ListenAsterisk is called.
    ''' </summary>
    Public Sub New(ByRef adatCallLog As CallLogger, ByRef adatAsteriskConnection As Asterisk.NET.Manager.ManagerConnection)
        adatCallLogger = Nothing
        adatCallLogger = adatCallLog
        AttachToConnection(adatAsteriskConnection)
    End Sub
#End Region

#Region " Disposal _E "
    ''' <summary>
    ''' Only detaches the handlers and drops the connection reference; the call logger is left
    ''' alone. A second call finds the connection already Nothing and does nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Check if we still have an asterisk connection
        If Not currentAsteriskConnection Is Nothing Then
            ' Remove the event envelopes
            UnmapEvents()

            ' Reset the coupling between SM and Aconnection
            currentAsteriskConnection = Nothing
        End If

    End Sub
#End Region

#Region " Attaching and Listening _E "
    ''' <summary>
    ''' Stores the reference only. UnmapEvents later removes handlers from whichever connection
    ''' is stored at that moment.
    ''' </summary>
    Private Sub AttachToConnection(ByRef adatAsteriskConnection As Asterisk.NET.Manager.ManagerConnection)
        currentAsteriskConnection = adatAsteriskConnection
    End Sub

    ''' <summary>
    ''' Each call adds the five handlers again. Calling it twice makes every event get handled
    ''' and logged twice.
    ''' </summary>
    Public Sub ListenAsterisk()
        MapEvents()
    End Sub

    Public Sub ListenAsterisk(ByRef adatAsteriskConnection As Asterisk.NET.Manager.ManagerConnection)
        AttachToConnection(adatAsteriskConnection)
        MapEvents()
    End Sub
#End Region

#Region " Mapping _E "
    ' Map all events
    Private Sub MapEvents()
        ' With no connection stored, nothing is subscribed and no error is raised.
        If Not currentAsteriskConnection Is Nothing Then
            AddHandler currentAsteriskConnection.ConnectionState, AddressOf Monitoring_Connection
            AddHandler currentAsteriskConnection.OriginateResponse, AddressOf Monitoring_Originate
            AddHandler currentAsteriskConnection.NewState, AddressOf Monitoring_NewState
            AddHandler currentAsteriskConnection.Hangup, AddressOf Monitoring_Hangup
            AddHandler currentAsteriskConnection.Dial, AddressOf Monitoring_Dial
        End If
    End Sub

    ' Unmap all events
    Private Sub UnmapEvents()
        If Not currentAsteriskConnection Is Nothing Then
            RemoveHandler currentAsteriskConnection.ConnectionState, AddressOf Monitoring_Connection
            RemoveHandler currentAsteriskConnection.OriginateResponse, AddressOf Monitoring_Originate
            RemoveHandler currentAsteriskConnection.NewState, AddressOf Monitoring_NewState
            RemoveHandler currentAsteriskConnection.Hangup, AddressOf Monitoring_Hangup
            RemoveHandler currentAsteriskConnection.Dial, AddressOf Monitoring_Dial
        End If
    End Sub
#End Region

#Region " Monitoring "
    ''' <summary>
    ''' The reported status comes from the connection's IsConnected, not from the event's
    ''' contents.
    ''' </summary>
    Private Sub Monitoring_Connection(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.ConnectionStateEvent)
        ' Check if the current connection is active
        Dim isConnected As Boolean
        ' AndAlso keeps IsConnected from being called on a missing connection, which is
        ' reported as disconnected.
        If Not currentAsteriskConnection Is Nothing AndAlso currentAsteriskConnection.IsConnected() Then
            isConnected = True
        Else
            isConnected = False
        End If

        ' pass to any listeners
        RaiseEvent ConnectionStatusChanged(Me, New Events.StateManager.ConnectionStatusChangedEventArgs(isConnected, e))
    End Sub

    ''' <summary>
    ''' Every originate response is logged as outgoing, whatever its outcome.
    ''' </summary>
    Private Sub Monitoring_Originate(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.OriginateResponseEvent)
        ' this is not an inbound call (would be 'Dial'), so log it as outgoing
        adatCallLogger?.logCallRegistration(e, Enums.StateManager.CallDirection.callOut)

        ' pass to any listeners
        RaiseEvent OriginateResponseReceived(Me, New Events.StateManager.OriginateResponseReceivedEventArgs(e))
    End Sub

    ''' <summary>
    ''' The "end" subevent (matched case-insensitively) is dropped before any check. So the end
    ''' of a dial raises no event and writes no log entry.
    ''' </summary>
    Private Sub Monitoring_Dial(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.DialEvent)
        ' ignore the end of a dial
        If Not String.IsNullOrEmpty(e.SubEvent) AndAlso e.SubEvent.ToLower = "end" Then
            Exit Sub
        End If

        ' check if it is coming from a dial, involve is monitored extensions, or our own
        Dim involvedMonitoredExtension = AsteriskEventFilter.isEventAboutMonitoredExtension(e)

        Dim TheOtherID As String
        Dim TheOtherName As String
        Dim isSourceExtension As Boolean
        Dim isDestinationExtension As Boolean

        If Not String.IsNullOrEmpty(involvedMonitoredExtension) Then
            ' the called extensions itself be  one of our monitored extensions or contained within one
            RaiseEvent MonitoredExtensionStateChanged(Me, New Events.StateManager.MonitoredExtensionStatusChangedEventArgs(involvedMonitoredExtension, e, Enums.StateManager.StatusChangedType.byDial))
        End If

        ' check if the calling extension is one of our own
        TheOtherID = ""

        ' create a connection object (to match IDs against)
        Dim currentAsteriskConnectionID As New ADATConnection(e.Source.Hostname, e.Source.Port)

        ' Asterisk versions >= 1.4 have multiple ways of reporting the channel
        Dim source = GenericFunctions.getValueFromMultiversionObject(e.Src, e.Channel, True)

        ' The source check runs after the destination check. If both write TheOtherID, the
        ' source's value is the one reported.
        isDestinationExtension = AsteriskEventFilter.isAboutMe(currentAsteriskConnectionID, e.Destination, TheOtherID)
        isSourceExtension = AsteriskEventFilter.isAboutMe(currentAsteriskConnectionID, source, TheOtherID)

        ' OR mask: if 1 is true, report (true = -1)
        If (Not My.Settings.OnlyOwnExtensionEvents) OrElse (isDestinationExtension Or isSourceExtension) Then
            ' With OnlyOwnExtensionEvents off, calls matching neither side still get logged
            ' and raised with an undefined direction.
            Dim MyDirection As Enums.StateManager.CallDirection = Enums.StateManager.CallDirection.undefined

            ' The destination is tested first, so a call between two own extensions counts as
            ' incoming.
            If isDestinationExtension Then
                ' we are incoming
                MyDirection = Enums.StateManager.CallDirection.callIn
            ElseIf isSourceExtension Then
                ' we are outgoing
                MyDirection = Enums.StateManager.CallDirection.callOut
            End If

            ' log the call
            adatCallLogger?.logCallRegistration(e, MyDirection)

            ' Asterisk versions >= 1.4 have multiple ways of reporting the channel
            TheOtherName = GenericFunctions.getValueFromMultiversionObject(e.CallerId, e.CallerIdNum, True)

            ' TheOtherID stays empty when neither side matched and the event passed only
            ' because the setting is off.
            RaiseEvent OwnExtensionStateChanged(Me, New Events.StateManager.OwnExtensionStateChangedEventArgs(TheOtherID, TheOtherName, e.CallerIdName, MyDirection, e, Enums.StateManager.StatusChangedType.byDial))
        End If
    End Sub

    ''' <summary>
    ''' Handles channel state changes. Direction is guessed from the state, either its text or
    ''' its numeric code.
    ''' </summary>
    Private Sub Monitoring_NewState(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.NewStateEvent)
        ' check if it is a monitored extension state change or our own extension
        Dim involvedMonitoredExtension = AsteriskEventFilter.isEventAboutMonitoredExtension(e)
        Dim TheOtherID As String
        Dim TheOtherName As String
        Dim MyDirection As Enums.StateManager.CallDirection
        Dim MyState As String

        If Not String.IsNullOrEmpty(involvedMonitoredExtension) Then
            ' involved extension one of our monitored extensions, report the change of status
            RaiseEvent MonitoredExtensionStateChanged(Me, New Events.StateManager.MonitoredExtensionStatusChangedEventArgs(involvedMonitoredExtension, e, Enums.StateManager.StatusChangedType.byNewState))
        End If

        ' check my extensions
        TheOtherID = ""

        ' OR mask: if 1 is true, report (true = -1)
        If Not My.Settings.OnlyOwnExtensionEvents OrElse AsteriskEventFilter.isEventAboutMe(e, TheOtherID) Then
            ' our own id is in TheOtherID (by-ref var)
            MyDirection = Enums.StateManager.CallDirection.undefined

            ' find my state
            ' Asterisk versions >= 1.4 have multiple ways of reporting the channel
            MyState = GenericFunctions.getValueFromMultiversionObject(e.State, e.ChannelStateDesc, True)

            ' Asterisk versions >= 1.4 have multiple ways of reporting the channel
            TheOtherName = GenericFunctions.getValueFromMultiversionObject(e.CallerId, e.CallerIdNum, True)

            ' determine my direction (call internal)
            If MyState = "Ringing" Or e.ChannelState = "5" Then
                ' Ringing (5) means the call is coming to us and Ring (4) means we are placing
                ' it. Any other state leaves the direction undefined.
                MyDirection = Enums.StateManager.CallDirection.callIn
            ElseIf MyState = "Ring" Or e.ChannelState = "4" Then
                MyDirection = Enums.StateManager.CallDirection.callOut
            ElseIf (MyState = "Up" Or e.ChannelState = "6") AndAlso adatCallLogger IsNot Nothing Then
                ' An answered channel carries no direction itself, so it is looked up from
                ' what the logger stored for this UniqueId.
                MyDirection = CType(adatCallLogger.getCallDirection(e.UniqueId), Enums.StateManager.CallDirection)
            End If

            ' The direction is looked up before this state change is logged.
            adatCallLogger?.logStateChange(e)

            ' Report a state change
            RaiseEvent OwnExtensionStateChanged(Me, New Events.StateManager.OwnExtensionStateChangedEventArgs(TheOtherID, TheOtherName, e.CallerIdName, MyDirection, e, Enums.StateManager.StatusChangedType.byNewState))
        End If
    End Sub

    ''' <summary>
    ''' A hangup reports the direction recorded with the call's first dial, not one derived from
    ''' the event.
    ''' </summary>
    Private Sub Monitoring_Hangup(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.HangupEvent)
        ' check if it is an extension state change for one of our monitored extensions or our own extension
        Dim involvedMonitoredExtension = AsteriskEventFilter.isEventAboutMonitoredExtension(e)
        Dim TheOtherID As String
        Dim MyDirection As Enums.StateManager.CallDirection
        Dim TheOtherName As String

        If Not String.IsNullOrEmpty(involvedMonitoredExtension) Then
            ' an of the monitored extensions or one of the involved parties (callerID)
            RaiseEvent MonitoredExtensionStateChanged(Me, New Events.StateManager.MonitoredExtensionStatusChangedEventArgs(involvedMonitoredExtension, e, Enums.StateManager.StatusChangedType.byHangup))
        End If

        ' check my extensions
        TheOtherID = ""
        ' OR mask: if 1 is true, report (true = -1)
        If Not My.Settings.OnlyOwnExtensionEvents OrElse AsteriskEventFilter.isEventAboutMe(e, TheOtherID) Then
            ' one of our own extensions is involved
            MyDirection = Enums.StateManager.CallDirection.undefined

            ' If no dial was logged for this UniqueId, the direction stays undefined.
            Dim CallDirectionDataRow As System.Data.DataRow = adatCallLogger?.findFirstDialByAsteriskID(e.UniqueId)
            ' to prevent garbage-in-errors
            If Not CallDirectionDataRow Is Nothing Then
                Try
                    ' A DBNull or non-numeric value makes CType throw, and that is treated as
                    ' undefined.
                    MyDirection = CType(CallDirectionDataRow("calldirection"), Enums.StateManager.CallDirection)
                Catch ex As Exception
                    MyDirection = Enums.StateManager.CallDirection.undefined
                End Try
            End If

            adatCallLogger?.logStateChange(e)

            ' Asterisk versions >= 1.4 have multiple ways of reporting the channel
            TheOtherName = GenericFunctions.getValueFromMultiversionObject(e.CallerId, e.CallerIdNum, True)

            ' report change in his/her state
            RaiseEvent OwnExtensionStateChanged(Me, New Events.StateManager.OwnExtensionStateChangedEventArgs(TheOtherID, TheOtherName, e.CallerIdName, MyDirection, e, Enums.StateManager.StatusChangedType.byHangup))
        End If
    End Sub

#End Region

End Class
