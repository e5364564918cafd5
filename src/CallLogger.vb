' Records Asterisk call activity in a database through a cDatabase layer. Originate actions, dial
' and originate-response events, and state and hangup events each become an INSERT built from a
' resource SQL template. Each event is also stored whole as XML. Lookup methods query the same
' call log by Asterisk call id. Before a call is registered, an originate response can rewrite a
' dial record's call id to the Asterisk UniqueId. DataLayer must be set, by the constructor or the
' property, before any query or insert runs.
Imports ADAT.GenericFunctions
Public Class CallLogger

#Region "Public properties"
    ''' <summary>
    ''' Shared by every lookup and insert; left as Nothing by the parameterless constructor.
    ''' </summary>
    Private _DataLayer As cDatabase
    Public Property DataLayer() As cDatabase
        Get
            Return _DataLayer
        End Get
        Set(ByVal value As cDatabase)
            _DataLayer = value
        End Set
    End Property
#End Region

#Region "Logging methods: HUB"
    ''' <summary>
    ''' Carries a CallLoggerEvent whose Data holds one string.
    ''' </summary>
    Public Event newLogEntry(ByVal sender As Object, ByVal e As CallLoggerEvent)
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New(ByVal ADataLayer As cDatabase)
        DataLayer = ADataLayer
    End Sub
#End Region

#Region "Lookups"
    ''' <summary>
    ''' Fills "%%_tag_%%" placeholders in a template and doubles single quotes in the value, so
    ''' O'Neil becomes O''Neil. A Nothing value becomes an empty string. The %%_ and _%% delimiters
    ''' keep tags apart, so replacing "source" leaves "%%_sourceid_%%" untouched.
    ''' </summary>
    Private Function SQLReplace(ByVal InSQL As String, ByVal sTagToReplace As String, ByVal sTextToReplaceWith As String) As String
        If sTextToReplaceWith Is Nothing Then sTextToReplaceWith = String.Empty
        Return InSQL.Replace("%%_" & sTagToReplace & "_%%", sTextToReplaceWith.Replace("'", "''"))
    End Function

    ''' <summary>
    ''' Returns every row the call-log query finds for this call id, as a DataSet.
    ''' </summary>
    Public Function findDialByAsteriskID(ByVal AsteriskID As String) As DataSet
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_SELECT_CalllogByAsteriskid
        sSQL = SQLReplace(sSQL, "callid", AsteriskID)
        'execute
        Return _DataLayer.executeQuery(sSQL, True)
    End Function

    ''' <summary>
    ''' Like findDialByAsteriskID, but uses the hangup variant of the query.
    ''' </summary>
    Public Function findDialByAsteriskIDForHangup(ByVal AsteriskID As String) As DataSet
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_SELECT_CalllogByAsteriskidForHangup
        sSQL = SQLReplace(sSQL, "callid", AsteriskID)
        'execute
        Return _DataLayer.executeQuery(sSQL, True)
    End Function

    ''' <summary>
    ''' Same query as findDialByAsteriskID, but returns only the first row from getFirstRow.
    ''' </summary>
    Public Function findFirstDialByAsteriskID(ByVal AsteriskID As String) As DataRow
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_SELECT_CalllogByAsteriskid
        sSQL = SQLReplace(sSQL, "callid", AsteriskID)
        'execute
        Return _DataLayer.getFirstRow(sSQL, Nothing)
    End Function

    Public Function findFirstDialByAsteriskIDForHangup(ByVal AsteriskID As String) As DataRow
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_SELECT_CalllogByAsteriskidForHangup
        sSQL = SQLReplace(sSQL, "callid", AsteriskID)
        'execute
        Return _DataLayer.getFirstRow(sSQL, Nothing)
    End Function

    ''' <summary>
    ''' A call with no matching row counts as having no up event. Otherwise the row's UpDetected
    ''' column is converted by cDatabase.dBool, with False for both extra arguments.
    ''' </summary>
    Public Function callHasUpEvent(ByVal AsteriskID As String) As Boolean
        ' get first dial record or return false
        Dim Row As DataRow = findFirstDialByAsteriskIDForHangup(AsteriskID)
        If Row Is Nothing Then Return False
        ' return upDetected
        Return cDatabase.dBool(Row.Item("UpDetected"), False, False)
    End Function

    ''' <summary>
    ''' Counts call-log rows carrying this call id. UpdateDialByADATID relies on the count to refuse
    ''' ambiguous updates.
    ''' </summary>
    Public Function countDialRecordsByAsteriskID(ByVal AsteriskID As String) As Integer
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_SELECT_COUNT_CalllogsWithID
        sSQL = SQLReplace(sSQL, "callid", AsteriskID)
        'execute
        Return _DataLayer.getFFInt(sSQL, -1)
    End Function
#End Region

#Region "Storage (resume state)"
    ''' <summary>
    ''' Rewrites a record's call id from ADATID to AsteriskID, but only when exactly one record has
    ''' ADATID. Zero or duplicate matches, or any other count getFFInt returns, give False without
    ''' running the UPDATE.
    ''' </summary>
    Public Function UpdateDialByADATID(ByVal ADATID As String, ByVal AsteriskID As String) As Boolean
        If countDialRecordsByAsteriskID(ADATID) <> 1 Then Return False

        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_UPDATE_UpdateAdatID
        sSQL = SQLReplace(sSQL, "new_callid", AsteriskID)
        sSQL = SQLReplace(sSQL, "old_callid", ADATID)
        'execute
        Dim iResult As Integer = _DataLayer.executeNonQuery(sSQL, True)
        ' The result is True only if the statement reports exactly one affected row.
        If iResult = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Inserts a dialed-number row for an outgoing originate request. CallerId is stored as "from",
    ''' Exten as "to", and the "succes" field is left empty.
    ''' </summary>
    Public Sub LogOriginate(originate As Asterisk.NET.Manager.Action.OriginateAction)
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_Insert_DialedNumbers

        ' Uses the local clock at logging time, in 24-hour form, because the action carries no
        ' received date.
        sSQL = SQLReplace(sSQL, "datereceived", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
        sSQL = SQLReplace(sSQL, "from", originate.CallerId)
        sSQL = SQLReplace(sSQL, "to", originate.Exten)
        sSQL = SQLReplace(sSQL, "channel", originate.Channel)
        sSQL = SQLReplace(sSQL, "succes", "")
        ' Serialization runs before the Try, so an exception thrown here reaches the caller
        ' instead of being logged.
        sSQL = SQLReplace(sSQL, "rawobject", SerializeAsteriskAction(originate))

        'execute
        Try
            ' Insert failures are written as warnings and not rethrown, so a database error never
            ' interrupts call handling.
            _DataLayer.executeNonQuery(sSQL, True)
        Catch ex As Exception
            My.LogManager.WriteEntry("Failed to log originate", "Exception: " & ex.ToString, EventLogEntryType.Warning, -1)
        End Try
    End Sub

    ''' <summary>
    ''' When the response carries a UniqueId, the dial record keyed by InternalActionId is first
    ''' re-keyed to that UniqueId. The registration is inserted whether or not that update succeeds.
    ''' InternalActionId is stored as the source id and UniqueId as the destination id.
    ''' </summary>
    Public Sub logCallRegistration(ByVal responseEvent As Asterisk.NET.Manager.Event.OriginateResponseEvent, ByVal aCallDirection As enums.statemanager.calldirection)
        If responseEvent.UniqueId IsNot Nothing Then
            UpdateDialByADATID(responseEvent.InternalActionId, responseEvent.UniqueId)
        End If

        ' The caller id comes from getValueFromMultiversionObject applied to the CallerId and
        ' CallerIdNum properties.
        Dim callerid As String = getValueFromMultiversionObject(responseEvent.CallerId, responseEvent.CallerIdNum, True)
        logCallRegistration(responseEvent.DateReceived, responseEvent.Channel, responseEvent.InternalActionId, responseEvent.Exten, responseEvent.UniqueId, callerid, responseEvent.CallerIdName, aCallDirection, SerializeAsteriskEvent(responseEvent))
    End Sub

    ''' <summary>
    ''' Maps a dial event to the shared insert. Source, source id and caller id each come from
    ''' getValueFromMultiversionObject applied to a pair of properties. Destination and DestUniqueId
    ''' become the destination fields.
    ''' </summary>
    Public Sub logCallRegistration(ByVal dialevent As Asterisk.NET.Manager.Event.DialEvent, ByVal aCallDirection As enums.statemanager.calldirection)
        Dim callerid As String = getValueFromMultiversionObject(dialevent.CallerId, dialevent.CallerIdNum, True)
        Dim source As String = getValueFromMultiversionObject(dialevent.Src, dialevent.Channel, True)
        Dim sourceid As String = getValueFromMultiversionObject(dialevent.SrcUniqueId, dialevent.UniqueId, True)
        logCallRegistration(dialevent.DateReceived, source, sourceid, dialevent.Destination, dialevent.DestUniqueId, callerid, dialevent.CallerIdName, aCallDirection, SerializeAsteriskEvent(dialevent))
    End Sub

    ''' <summary>
    ''' Shared insert for both public overloads. It fills every placeholder through SQLReplace, so
    ''' quotes in event values or in the XML are doubled before execution.
    ''' </summary>
    Private Sub logCallRegistration(ByVal datereceived As Date, ByVal source As String, ByVal sourceid As String, ByVal destination As String, ByVal destinationid As String, ByVal callerid As String, ByVal callername As String, ByVal calldirection As enums.statemanager.calldirection, ByVal rawobject As String)
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_Insert_CallRegistration

        ' Formats the event's own received time, so the stored time is the event time rather than
        ' the time of insertion.
        sSQL = SQLReplace(sSQL, "datereceived", datereceived.ToString("yyyy-MM-dd HH:mm:ss"))
        sSQL = SQLReplace(sSQL, "source", source)
        sSQL = SQLReplace(sSQL, "sourceid", sourceid)
        sSQL = SQLReplace(sSQL, "destination", destination)
        sSQL = SQLReplace(sSQL, "destinationid", destinationid)
        sSQL = SQLReplace(sSQL, "callerid", callerid)
        sSQL = SQLReplace(sSQL, "callername", callername)
        ' CStr on the enum gives its numeric value, so the numeric direction is stored, which
        ' getCallDirection later reads back as an Integer.
        sSQL = SQLReplace(sSQL, "calldirection", CStr(calldirection))
        sSQL = SQLReplace(sSQL, "rawobject", rawobject)

        'execute
        Try
            _DataLayer.executeNonQuery(sSQL, True)
        Catch ex As Exception
            My.LogManager.WriteEntry("Failed to log call registration", "Exception: " & ex.ToString, EventLogEntryType.Warning, -1)
        End Try
    End Sub

    ''' <summary>
    ''' Records a channel state change. The state text comes from getValueFromMultiversionObject
    ''' applied to State and ChannelStateDesc.
    ''' </summary>
    Public Sub logStateChange(ByVal stateEvent As Asterisk.NET.Manager.Event.NewStateEvent)
        Dim channelstate As String = getValueFromMultiversionObject(stateEvent.State, stateEvent.ChannelStateDesc, True)
        Dim callerid As String = getValueFromMultiversionObject(stateEvent.CallerId, stateEvent.CallerIdNum, True)
        logStateChange(stateEvent.DateReceived, stateEvent.UniqueId, stateEvent.Channel, callerid, stateEvent.CallerIdName, channelstate, SerializeAsteriskEvent(stateEvent))
    End Sub

    ''' <summary>
    ''' A hangup is stored in the same state table, with the fixed channel state "hangup".
    ''' </summary>
    Public Sub logStateChange(ByVal HangupEvent As Asterisk.NET.Manager.Event.HangupEvent)
        Dim callerid As String = getValueFromMultiversionObject(HangupEvent.CallerId, HangupEvent.CallerIdNum, True)
        logStateChange(HangupEvent.DateReceived, HangupEvent.UniqueId, HangupEvent.Channel, callerid, HangupEvent.CallerIdName, "hangup", SerializeAsteriskEvent(HangupEvent))
    End Sub

    ''' <summary>
    ''' Shared insert for state and hangup events. Failures are logged as warnings that include the
    ''' channel state name, and are not rethrown.
    ''' </summary>
    Private Sub logStateChange(ByVal datereceived As Date, ByVal uniqueid As String, ByVal channel As String, ByVal callerid As String, ByVal callername As String, ByVal channelstate As String, ByVal rawobject As String)
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_Insert_StateRegistration

        sSQL = SQLReplace(sSQL, "datereceived", datereceived.ToString("yyyy-MM-dd HH:mm:ss"))
        sSQL = SQLReplace(sSQL, "uniqueid", uniqueid)
        sSQL = SQLReplace(sSQL, "channel", channel)
        sSQL = SQLReplace(sSQL, "callerid", callerid)
        sSQL = SQLReplace(sSQL, "callername", callername)
        sSQL = SQLReplace(sSQL, "channelstate", channelstate)
        sSQL = SQLReplace(sSQL, "rawobject", rawobject)

        'execute
        Try
            _DataLayer.executeNonQuery(sSQL, True)
        Catch ex As Exception
            ' Including the channel state in the message tells hangup failures apart from other
            ' state failures.
            My.LogManager.WriteEntry("Failed to log state change (" & channelstate & " event)", "Exception: " & ex.ToString, EventLogEntryType.Warning, -1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored direction number for a call id through getFFInt, passing -1 as the second
    ''' argument.
    ''' </summary>
    Public Function getCallDirection(ByVal AsteriskID As String) As Integer
        ' buildup sql
        Dim sSQL As String = My.Resources.SQL_SELECT_CallDirectionByAsteriskID
        sSQL = SQLReplace(sSQL, "callid", AsteriskID)
        'execute
        Return _DataLayer.getFFInt(sSQL, -1)
    End Function

#Region ":: serialize to XML"
    ''' <summary>
    ''' Serializes the originate action itself to XML; a new XmlSerializer is built on every call.
    ''' </summary>
    Private Function SerializeAsteriskAction(action As Asterisk.NET.Manager.Action.OriginateAction) As String
        Dim s As String
        Dim sw As System.IO.StringWriter = New System.IO.StringWriter

        Dim xs As System.Xml.Serialization.XmlSerializer
        xs = New System.Xml.Serialization.XmlSerializer(GetType(Asterisk.NET.Manager.Action.OriginateAction))
        xs.Serialize(sw, action)

        s = sw.ToString

        Return s
    End Function

    ''' <summary>
    ''' Copies the dial event into SerializableDialEvent via LoadByManagerEvent and serializes that
    ''' copy instead of the event object.
    ''' </summary>
    Private Function SerializeAsteriskEvent(e As Asterisk.NET.Manager.Event.DialEvent) As String
        Dim s As String
        Dim sw As System.IO.StringWriter = New System.IO.StringWriter

        Dim xs As System.Xml.Serialization.XmlSerializer
        xs = New System.Xml.Serialization.XmlSerializer(GetType(ADAT.SerializableDatatypes.SerializableDialEvent))
        Dim cvtEvent As New SerializableDatatypes.SerializableDialEvent
        cvtEvent.LoadByManagerEvent(e)
        xs.Serialize(sw, cvtEvent)

        s = sw.ToString

        Return s
    End Function

	''' <summary>
	''' Same conversion pattern as the dial event, using SerializableOriginateResponseEvent.
	''' </summary>
	Private Function SerializeAsteriskEvent(e As Asterisk.NET.Manager.Event.OriginateResponseEvent) As String
		Dim s As String
		Dim sw As System.IO.StringWriter = New System.IO.StringWriter

		Dim xs As System.Xml.Serialization.XmlSerializer
		xs = New System.Xml.Serialization.XmlSerializer(GetType(ADAT.SerializableDatatypes.SerializableOriginateResponseEvent))
		Dim cvtEvent As New SerializableDatatypes.SerializableOriginateResponseEvent
		cvtEvent.LoadByManagerEvent(e)
		xs.Serialize(sw, cvtEvent)

		s = sw.ToString

		Return s
	End Function

    ''' <summary>
    ''' Same conversion pattern, using SerializableNewStateEvent.
    ''' </summary>
    Private Function SerializeAsteriskEvent(e As Asterisk.NET.Manager.Event.NewStateEvent) As String
        Dim s As String
        Dim sw As System.IO.StringWriter = New System.IO.StringWriter

        Dim xs As System.Xml.Serialization.XmlSerializer
        xs = New System.Xml.Serialization.XmlSerializer(GetType(ADAT.SerializableDatatypes.SerializableNewStateEvent))
        Dim cvtEvent As New SerializableDatatypes.SerializableNewStateEvent
        cvtEvent.LoadByManagerEvent(e)
        xs.Serialize(sw, cvtEvent)

        s = sw.ToString

        Return s
    End Function

	''' <summary>
	''' Same conversion pattern, using SerializableHangupEvent.
	''' </summary>
	Private Function SerializeAsteriskEvent(e As Asterisk.NET.Manager.Event.HangupEvent) As String
		Dim s As String
		Dim sw As System.IO.StringWriter = New System.IO.StringWriter

		Dim xs As System.Xml.Serialization.XmlSerializer
		xs = New System.Xml.Serialization.XmlSerializer(GetType(ADAT.SerializableDatatypes.SerializableHangupEvent))
		Dim cvtEvent As New SerializableDatatypes.SerializableHangupEvent
		cvtEvent.LoadByManagerEvent(e)
		xs.Serialize(sw, cvtEvent)

		s = sw.ToString

		Return s
	End Function
#End Region

#End Region
End Class

#Region "Events"
''' <summary>
''' Event arguments for newLogEntry, holding one string in Data.
''' </summary>
Public Class CallLoggerEvent
    Inherits System.EventArgs

    Private _data As String
    Public Property Data() As String
        Get
            Return _data
        End Get
        Set(ByVal value As String)
            _data = value
        End Set
    End Property


    Public Sub New()

    End Sub

    ''' <summary>
    ''' The status text is stored directly as Data.
    ''' </summary>
    Public Sub New(ByVal status As String)
        _data = status
    End Sub
End Class
#End Region
