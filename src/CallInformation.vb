''' <summary>
''' One tracked call. The IDs are fixed at construction, EventManager sets the status, and events
''' are appended in arrival order.
''' </summary>
Public Class CallInformation
#Region "Internals"
    'source
    Private sSourceExtension As String
    Private sSourceID As String

    'destination
    Private sDestinatoinExtension As String
    Private sDestinatoinID As String


    ' saving the first&last moment that something happened  regarding this CallInformation
    Private dtTimeOfFirstEvent As DateTime
    Private dtTimeOfLastEvent As DateTime

    ' status of the CallInformation
    Private acsCurrentStatus As Enums.ADATCallStatus

    ' call flow, possibility of setting a time...
    Private looCallFlow As List(Of Object)
#End Region

    ''' <summary>
    '''  starts a fresh, new and virgin CallInformation. Sounds good? Darn it is good!
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <param name="SourceID"></param>
    ''' <param name="Destination"></param>
    ''' <param name="DestinationID"></param>
    ''' <remarks></remarks>
    Sub New(ByVal Source As String, ByVal SourceID As String, ByVal Destination As String, ByVal DestinationID As String)
        sSourceExtension = Source
        sSourceID = SourceID

        sDestinatoinExtension = Destination
        sDestinatoinID = DestinationID

        ' The status starts as Undefined. EventManager sets Dialed right after creating the call.
        acsCurrentStatus = Enums.ADATCallStatus.Undefined

        looCallFlow = New List(Of Object)
    End Sub


    Public Sub AddEvent(ByVal oEvent As Object, ByVal DateReceived As DateTime)
        ' The first-event time is set only while the list is empty. For example, a Dial at
        ' 10:00:00 sets both times, and a Hangup at 10:02:30 then moves only the last time. Before
        ' the first AddEvent, both times hold DateTime.MinValue.
        If (looCallFlow.Count() <= 0) Then
            dtTimeOfFirstEvent = DateReceived
        End If
        dtTimeOfLastEvent = DateReceived
        ' Events are stored as Object with no type check, in the order they arrive.
        looCallFlow.Add(oEvent)
    End Sub

    ' somehow the ASTERISK.NET.MANAGER.EVENT objects aren't updated to the property names of the newest version of asterisk... They've built in a small check
    ' if one name fails it tries the other... Makes impleneting this thing harder then needed now... 
    Public ReadOnly Property SourceExtension() As String
        Get
            Return sSourceExtension
        End Get
    End Property

    Public ReadOnly Property SourceID() As String
        Get
            Return sSourceID
        End Get
    End Property

    Public ReadOnly Property DestinationExtension() As String
        Get
            Return sDestinatoinExtension
        End Get
    End Property

    Public ReadOnly Property DestinationID() As String
        Get
            Return sDestinatoinID
        End Get
    End Property

    Public Property CallStatus() As Enums.ADATCallStatus
        Get
            Return acsCurrentStatus
        End Get
        Set(ByVal value As Enums.ADATCallStatus)
            acsCurrentStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Null strings print as empty between the quotes. If anything throws, the output falls back to
    ''' Object.ToString, which is the type name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sOutput As String

        Try
            sOutput = "{" & String.Join(", ", {"SourceExtension=""" & SourceExtension & """",
                                               "SourceID=""" & SourceID & """",
                                              "DestinationExtension=""" & DestinationExtension & """",
                                              "DestinationID=""" & DestinationID & """",
                                              "dtTimeOfFirstEvent=""" & dtTimeOfFirstEvent.ToString() & """",
                                              "dtTimeOfLastEvent=""" & dtTimeOfLastEvent.ToString() & """",
                                              "acsCurrentStatus=""" & acsCurrentStatus.ToString() & """",
                                              "looCallFlow contains """ & looCallFlow.Count.ToString() & """ elements"}) & "}"

        Catch ex As Exception
            sOutput = MyBase.ToString()
        End Try

        Return sOutput

    End Function

End Class
