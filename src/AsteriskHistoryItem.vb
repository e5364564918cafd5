''' <summary>
''' A class used to store connected contacts from Asterisk. Contains useful methods for processing connected contacts.
''' </summary>
Public Class AsteriskHistoryItem
#Region " Members "
    ''' <summary>
    ''' Plain holders. The parameterless constructor leaves the strings Nothing and CallTime at
    ''' DateTime.MinValue.
    ''' </summary>
    Private gTypeEvent As Enums.History.HistoryType
    Private gEventTime As DateTime
    Private gSource As String
    Private gSourceName As String
    Private gDestination As String
    Private gDestinationName As String
    Private gChannel As String
    Private gUniqueAsteriskID As String
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal TypeOfCall As Enums.History.HistoryType, ByVal TimeOfCall As DateTime, ByVal SourceOfCall As String, ByVal SourceNameOfCall As String, ByVal DestinationOfCall As String, ByVal DestinationNameOfCall As String, ByVal ChannelOfCall As String, ByVal UniqueIDOfCall As String)
        MyBase.New()
        CallType = TypeOfCall
        CallTime = TimeOfCall
        CallSource = SourceOfCall
        CallSourceName = SourceNameOfCall
        CallDestination = DestinationOfCall
        CallDestinationName = DestinationNameOfCall
        CallChannel = ChannelOfCall
        CallUniqueID = UniqueIDOfCall
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Gets/Sets the type of call
    ''' </summary>
    Public Property CallType() As Enums.History.HistoryType
        Get
            Return gTypeEvent
        End Get

        Set(ByVal Value As Enums.History.HistoryType)
            gTypeEvent = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the time of the call
    ''' </summary>
    Public Property CallTime() As DateTime
        Get
            Return gEventTime
        End Get
        Set(ByVal Value As DateTime)
            gEventTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the calling party
    ''' </summary>
    Public Property CallSource() As String
        Get
            Return gSource
        End Get

        Set(ByVal Value As String)
            gSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the name of the calling party
    ''' </summary>
    Public Property CallSourceName() As String
        Get
            Return gSourceName
        End Get

        Set(ByVal Value As String)
            gSourceName = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the called party
    ''' </summary>
    Public Property CallDestination() As String
        Get
            Return gDestination
        End Get

        Set(ByVal Value As String)
            gDestination = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the name of the called party
    ''' </summary>
    Public Property CallDestinationName() As String
        Get
            Return gDestinationName
        End Get
        Set(ByVal Value As String)
            gDestinationName = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the channel for this call
    ''' </summary>
    Public Property CallChannel() As String
        Get
            Return gChannel
        End Get

        Set(ByVal Value As String)
            gChannel = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the AsteriskID, for internal sorting
    ''' </summary>
    Public Property CallUniqueID() As String
        Get
            Return gUniqueAsteriskID
        End Get

        Set(ByVal Value As String)
            gUniqueAsteriskID = Value
        End Set
    End Property
#End Region

#Region " General methods "
    ''' <summary>
    ''' Only a Received item gets swapped, and only when onlyChangeIncoming is True. In every
    ''' other case the same instance is returned, so changing the result changes this item.
    ''' </summary>
    Public Function getCallBackItem(Optional ByVal onlyChangeIncoming As Boolean = True) As AsteriskHistoryItem
        If onlyChangeIncoming AndAlso CallType = Enums.History.HistoryType.Received Then
            ' we need to make a callback item
            ' copy
            Dim NewItem As AsteriskHistoryItem = copy()
            ' interchange source:
            NewItem.CallSource = CallDestination
            ' The parties trade places, so calling the returned item dials back the original
            ' caller. Example: 0612 -> 201 becomes 201 -> 0612.
            NewItem.CallSourceName = CallDestinationName

            ' interchange destination
            NewItem.CallDestination = CallSource
            NewItem.CallDestinationName = CallSourceName

            Return NewItem

        Else
            ' no change
            Return Me

        End If

    End Function

    ''' <summary>
    ''' VB treats Nothing as empty when concatenating strings, so a missing name shows as "".
    ''' Example: (date) "Reception" &lt;201&gt; ---&gt; "" &lt;0612&gt;. The date format follows
    ''' the current culture.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "(" + CallTime.ToString + ") """ + CallSourceName + """ <" + CallSource + "> ---> """ + CallDestinationName + """ <" + CallDestination + ">"
    End Function

    ''' <summary>
    ''' Returns a copy of the current AsteriskHistoryItem
    ''' </summary>
    Public Function copy() As AsteriskHistoryItem
        Dim newItem As New AsteriskHistoryItem()
        newItem.CallType = CallType
        newItem.CallChannel = CallChannel
        newItem.CallDestination = CallDestination
        newItem.CallDestinationName = CallDestinationName
        newItem.CallSource = CallSource
        newItem.CallSourceName = CallSourceName
        newItem.CallTime = CallTime
        newItem.CallUniqueID = CallUniqueID

        Return newItem
    End Function

#End Region


End Class
