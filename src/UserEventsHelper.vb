''' <summary>
''' Runs a user-configured external command when a call event occurs. A UserAttachedEventDefinition
''' holds the command template, and a UserAttachedEventParameters carries the call legs and the
''' event time. FireEvent passes both to SubstituteParameters, which replaces %%...%% placeholders
''' in the template, and executeProgram then launches the result. Values taken from call legs go
''' through SanitizeValue first, so a pipe in the template is the only thing that can split the
''' command into program and arguments. Errors during substitution and launch are caught and logged
''' rather than passed back to the caller.
''' </summary>
<Serializable()> _
Public Class UserAttachedEventDefinition

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Enabled defaults to True when omitted.
    ''' </summary>
    Public Sub New(ByVal URI As String, ByVal EventType As Enums.SettingsADATEventType, Optional ByVal Enabled As Boolean = True)
        Me.URI = URI
        Me.EventType = EventType
        Me.Enabled = Enabled
    End Sub

    Private m_uri As String
    Private m_enabled As Boolean
    Private m_eventtype As Enums.SettingsADATEventType

    Public Property URI As String
        Get
            Return Me.m_uri
        End Get
        Set(value As String)
            Me.m_uri = value
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return Me.m_enabled
        End Get
        Set(value As Boolean)
            Me.m_enabled = value
        End Set
    End Property

    Public Property EventType As Enums.SettingsADATEventType
        Get
            Return Me.m_eventtype
        End Get
        Set(value As Enums.SettingsADATEventType)
            Me.m_eventtype = value
        End Set
    End Property


End Class


Public Class UserAttachedEventHelper

    ''' <summary>
    ''' Only URI is used to build the command. EventType appears only in the log line, and Enabled
    ''' is not checked here. The Try covers substitution and launch, so a bad template or parameter
    ''' object is logged instead of thrown.
    ''' </summary>
    Public Shared Sub FireEvent(ByRef eventdefinition As UserAttachedEventDefinition, ByRef parameters As UserAttachedEventParameters, Optional ByRef account As SettingsAccount = Nothing)
        My.LogManager.WriteEntry("Fire Event [" + eventdefinition.EventType.ToString + "]")
        Try
            executeProgram(SubstituteParameters(eventdefinition.URI, parameters, account))
        Catch ex As Exception
            My.LogManager.WriteEntry("Error detected [" & ex.ToString & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Nothing passes through unchanged. A caller name such as a"b|c becomes abc.
    ''' </summary>
    Private Shared Function SanitizeValue(ByVal value As String) As String
        ' call data comes from outside; keep it from adding arguments or switching the program
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("""", "").Replace("|", "")
    End Function

    ''' <summary>
    ''' When parameters is Nothing, the template is returned untouched, even if it is Nothing.
    ''' Otherwise a Nothing template becomes empty, and each Replace works on the output of the
    ''' previous one, in the fixed order below.
    ''' </summary>
    Private Shared Function SubstituteParameters(ByVal baseuri As String, ByRef parameters As UserAttachedEventParameters, Optional ByRef account As SettingsAccount = Nothing) As String
        Dim resulturi As String = baseuri
        If Not parameters Is Nothing Then
            Dim accstring As String = ""
            If Not account Is Nothing Then
                accstring = ", AccountInfo = [" & account.ToString & "]"
            End If
            If resulturi Is Nothing Then
                resulturi = String.Empty
            End If
            My.LogManager.WriteEntry("SubstituteParameters(). BaseURI = [" & resulturi & "], EventParameters = [" & parameters.ToString & "]" & accstring)
            ' substitute absolute values from parameters
            resulturi = Replace(resulturi, My.Resources.UserEventReplaceStringDA, SanitizeValue(parameters.DestinationAddress?.LegID), 1, -1, CompareMethod.Text)
            ' A missing leg gives Nothing through the ?. operator, and SanitizeValue hands that
            ' Nothing on as the replacement.
            resulturi = Replace(resulturi, My.Resources.UserEventReplaceStringDAName, SanitizeValue(parameters.DestinationAddress?.LegName), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, My.Resources.UserEventReplaceStringOA, SanitizeValue(parameters.OriginAddress?.LegID), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, My.Resources.UserEventReplaceStringOAName, SanitizeValue(parameters.OriginAddress?.LegName), 1, -1, CompareMethod.Text)


            ' identical to the OA defined above, will also use it in case of inconsistencies between versions
            resulturi = Replace(resulturi, "%%CALLERID%%", SanitizeValue(parameters.OriginAddress?.LegID), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%CALLERNAME%%", SanitizeValue(parameters.OriginAddress?.LegName), 1, -1, CompareMethod.Text)
            ' identical to the DA defined above, will also use it in case of inconsistencies between versions
            resulturi = Replace(resulturi, "%%OWNID%%", SanitizeValue(parameters.DestinationAddress?.LegID), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%OWNNAME%%", SanitizeValue(parameters.DestinationAddress?.LegName), 1, -1, CompareMethod.Text)

            ' more params for those who are coming up with great ideas :-)
            resulturi = Replace(resulturi, "%%isodate%%", parameters.TimeOfEvent.ToString("yyyy-MM-dd"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%isotime%%", parameters.TimeOfEvent.ToString("HH:mm:ss"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%isodatetag%%", parameters.TimeOfEvent.ToString("yyyyMMdd"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%isotimetag%%", parameters.TimeOfEvent.ToString("HHmmss"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%eurodate%%", parameters.TimeOfEvent.ToString("dd-MM-yyyy"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%usadate%%", parameters.TimeOfEvent.ToString("MM/dd/yyyy"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%asiadate%%", parameters.TimeOfEvent.ToString("yyyy-MM-dd"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%yy%%", parameters.TimeOfEvent.ToString("yy"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%yyyy%%", parameters.TimeOfEvent.ToString("yyyy"), 1, -1, CompareMethod.Text)
            ' Tokens that differ only in case use CompareMethod.Binary so they stay distinct:
            ' %%M%% and %%MM%% are month, while %%m%% and %%mm%% are minute. The other tokens
            ' match case-insensitively. Single-letter formats carry a % prefix so .NET reads them
            ' as custom specifiers rather than standard patterns.
            resulturi = Replace(resulturi, "%%M%%", parameters.TimeOfEvent.ToString("%M"), 1, -1, CompareMethod.Binary)
            resulturi = Replace(resulturi, "%%MM%%", parameters.TimeOfEvent.ToString("MM"), 1, -1, CompareMethod.Binary)
            resulturi = Replace(resulturi, "%%MMM%%", parameters.TimeOfEvent.ToString("MMM"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%MMMM%%", parameters.TimeOfEvent.ToString("MMMM"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%d%%", parameters.TimeOfEvent.ToString("%d"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%dd%%", parameters.TimeOfEvent.ToString("dd"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%ddd%%", parameters.TimeOfEvent.ToString("ddd"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%dddd%%", parameters.TimeOfEvent.ToString("dddd"), 1, -1, CompareMethod.Text)
            ' %%HH%% is 24-hour and %%hh%% is 12-hour. At 14:05:09 they give 14 and 02, %%m%%
            ' gives 5, %%mm%% gives 05 and %%s%% gives 9.
            resulturi = Replace(resulturi, "%%HH%%", parameters.TimeOfEvent.ToString("HH"), 1, -1, CompareMethod.Binary)
            resulturi = Replace(resulturi, "%%hh%%", parameters.TimeOfEvent.ToString("hh"), 1, -1, CompareMethod.Binary)
            resulturi = Replace(resulturi, "%%m%%", parameters.TimeOfEvent.ToString("%m"), 1, -1, CompareMethod.Binary)
            resulturi = Replace(resulturi, "%%mm%%", parameters.TimeOfEvent.ToString("mm"), 1, -1, CompareMethod.Binary)
            resulturi = Replace(resulturi, "%%s%%", parameters.TimeOfEvent.ToString("%s"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%ss%%", parameters.TimeOfEvent.ToString("ss"), 1, -1, CompareMethod.Text)
            resulturi = Replace(resulturi, "%%tt%%", parameters.TimeOfEvent.ToString("tt"), 1, -1, CompareMethod.Text)
        End If

        My.LogManager.WriteEntry("SubstituteParameters(). Output = [" + resulturi + "]")

        Return resulturi
    End Function

    ''' <summary>
    ''' A path without a pipe is handed whole to GenericFunctions.openWithShell. With a pipe, the
    ''' text before the first pipe is the program and the text up to a second pipe is its argument
    ''' string. For example, prog.exe|-a -b starts prog.exe with -a -b, and anything after a second
    ''' pipe is dropped. Failures are logged with the path but not the exception text.
    ''' </summary>
    Private Shared Sub executeProgram(ByVal path As String)
        Try
            If InStr(path, "|") = 0 Then
                GenericFunctions.openWithShell(path)
            Else
                ' something has been passed to the event to be sent as parameters
                Dim str() As String = Split(path, "|")
                System.Diagnostics.Process.Start(str(0), str(1))
            End If

        Catch ex As Exception
            My.LogManager.WriteEntry("Problem trying to start command in function executeProgram(): [" & path & "]")
        End Try

    End Sub

End Class

Public Class UserAttachedEventParameters

    Public Property OriginAddress As CallLeg
    Public Property DestinationAddress As CallLeg
    ''' <summary>
    ''' Duration and UniqueID are stored but not read by the substitution above.
    ''' </summary>
    Public Duration As Long = -1
    Public UniqueID As String = ""
    Public Property TimeOfEvent As Date

    ''' <summary>
    ''' Null legs leave the properties as Nothing.
    ''' </summary>
    Public Sub New(Optional ByVal Origin As CallLeg = Nothing, Optional ByVal Destination As CallLeg = Nothing, Optional ByVal DurationSec As Long = -1, Optional ByVal OriginatingID As String = "", Optional eventtime As DateTime = Nothing)
        If Not Origin Is Nothing Then
            Me.OriginAddress = Origin
        End If
        If Not Destination Is Nothing Then
            Me.DestinationAddress = Destination
        End If
        Me.Duration = DurationSec
        Me.UniqueID = OriginatingID
        Me.TimeOfEvent = eventtime
    End Sub

    ''' <summary>
    ''' Quotes each leg's own ToString and joins them with an arrow; a missing leg leaves its side
    ''' empty, so an origin alone gives 'x' -&gt; .
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim str As String = ""
        Dim dest As String = ""
        If Not OriginAddress Is Nothing Then
            str = "'" & Me.OriginAddress.ToString & "'"
        End If
        If Not DestinationAddress Is Nothing Then
            dest = "'" & Me.DestinationAddress.ToString & "'"
        End If
        Return (str & " -> " & dest)
    End Function
End Class
