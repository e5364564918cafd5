''' <summary>
''' Tracks calls from Asterisk manager Dial, NewState and Hangup events. A call stays listed from
''' its first Dial until a Hangup matches one of its unique IDs.
''' </summary>
Public Class EventManager

    Public Event StatusChanged(sender As Object, e As ADAT.Events.ADATCallEventArgs)

#Region "Internals"
    Private ManagedCalls As List(Of CallInformation)
#End Region

    Sub New()

        Reset()

    End Sub

    ''' <summary>
    ''' All tracked calls are dropped without raising StatusChanged.
    ''' </summary>
    Public Sub Reset()
        ManagedCalls = New List(Of CallInformation)
    End Sub

    Public Sub Handle(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.DialEvent)
        ' lets determine the information that we think is unique for source and destination... of large importance!
        Dim SourceNumber = GenericFunctions.getValueFromMultiversionObject(e.Src, e.Channel, True)
        Dim SourceChannel = GenericFunctions.getValueFromMultiversionObject(e.SrcUniqueId, e.UniqueId, True)

        ' now lets determine if this call is already managed.
        Dim SearchReusult As CallInformation
        ' The call is looked up by both the source ID and the destination unique ID, so a second
        ' Dial for a leg already tracked adds no duplicate. Such a repeat Dial is neither recorded
        ' nor reported.
        SearchReusult = getCallInformationByID(SourceChannel, e.DestUniqueId)
        If SearchReusult Is Nothing Then
            ' probably a newly created call!
            SearchReusult = New CallInformation(SourceNumber, SourceChannel, e.Destination, e.DestUniqueId)
            SearchReusult.CallStatus = Enums.ADATCallStatus.Dialed
            SearchReusult.AddEvent(e, e.DateReceived)
            ManagedCalls.Add(SearchReusult)
            RaiseEvent StatusChanged(SearchReusult, New Events.ADATCallEventArgs(SearchReusult.CallStatus))
        End If

    End Sub

    Public Sub Handle(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.NewStateEvent)
        Dim SearchReusult As CallInformation
        ' A NewState whose unique ID matches no tracked call is ignored.
        SearchReusult = getCallInformationByID(e.UniqueId)

        If SearchReusult Is Nothing Then
        Else
            Dim StateID As String = GenericFunctions.getValueFromMultiversionObject(e.State, e.ChannelStateDesc, True)

            ' The match is case-sensitive against lowercase text. For "ring" and any other state
            ' the status stays as it was, but the event is still recorded and StatusChanged is
            ' still raised.
            Select Case StateID
                Case "ring"
                    If SearchReusult.SourceID = e.UniqueId Then
                        ' my calls ringing to the destination...

                    Else
                        ' Own call is Incomming. For some stupid reason the dial event is missing for calls that are transfered...

                    End If
                Case "ringing"
                    If SearchReusult.SourceID = e.UniqueId Then
                        ' the other party is being called by you.
                        SearchReusult.CallStatus = Enums.ADATCallStatus.Ringing_Callee
                    Else
                        'you are being called. So we expect that a dial element is already by.
                        SearchReusult.CallStatus = Enums.ADATCallStatus.Ringing_Incomming
                    End If
                Case "up"
                    ' so according to asterisk, this CallInformation is setup... the waiting is now over :)
                    If SearchReusult.SourceID = e.UniqueId Then
                        SearchReusult.CallStatus = Enums.ADATCallStatus.Up_CallIsSetUp
                    Else
                        SearchReusult.CallStatus = Enums.ADATCallStatus.Up_CalleeAnswered
                    End If
            End Select
            SearchReusult.AddEvent(e, e.DateReceived)

            RaiseEvent StatusChanged(SearchReusult, New Events.ADATCallEventArgs(SearchReusult.CallStatus))
        End If
    End Sub

    Public Sub Handle(ByVal sender As Object, ByVal e As Asterisk.NET.Manager.Event.HangupEvent)
        Dim SearchReusult As CallInformation
        SearchReusult = getCallInformationByID(e.UniqueId)

        If SearchReusult Is Nothing Then
        Else
            ' The side that hung up is taken from whether the hangup's ID is the source ID or not.
            If (SearchReusult.SourceID = e.UniqueId) Then
                SearchReusult.CallStatus = Enums.ADATCallStatus.HangUp_HornDown
            Else
                SearchReusult.CallStatus = Enums.ADATCallStatus.HangUp_RemoteEnded
            End If
            SearchReusult.AddEvent(e, e.DateReceived)

            ' The event is raised before removal, so handlers still see the call with its final
            ' status. After removal, later events for these IDs count as unknown, and a new Dial
            ' starts a fresh record.
            RaiseEvent StatusChanged(SearchReusult, New Events.ADATCallEventArgs(SearchReusult.CallStatus))
            RemoveCallInfo(SearchReusult)
        End If
    End Sub

    ''' <summary>
    ''' The search order is: ID against source, then ID against destination, then ID2 against each
    ''' in the same way. The first call in list order wins. An empty ID returns Nothing even when
    ''' ID2 is set.
    ''' </summary>
    Private Function getCallInformationByID(ByVal ID As String, Optional ByVal ID2 As String = Nothing) As CallInformation
        Dim b As Boolean
        Dim FoundCall As CallInformation = Nothing

        If (String.IsNullOrEmpty(ID)) Then Return Nothing
        b = (Not String.IsNullOrEmpty(ID2))
        If ManagedCalls Is Nothing Then
            Return Nothing
        Else
            For Each fCall In ManagedCalls
                ' matching makes a call more uniquely identified with something more linkable to the called party... A queue/route/ivr picker thingy. result is then set to the uniquely linked call info object...
                If fCall.SourceID = ID Then
                    Return fCall
                Else
                    If fCall.DestinationID = ID Then
                        Return fCall
                    Else
                        If b = True Then
                            If fCall.SourceID = ID2 Then
                                Return fCall
                            Else
                                If fCall.DestinationID = ID2 Then
                                    Return fCall
                                Else
                                    ' keep searching...
                                End If
                            End If
                        End If
                    End If
                End If
            Next fCall
        End If
        Return Nothing
    End Function


    Private Sub RemoveCallInfo(ByVal CallToRemove As CallInformation)
        ManagedCalls.Remove(CallToRemove)
    End Sub

End Class
