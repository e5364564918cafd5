' Decides whether Asterisk manager events concern the account configured for the server they came
' from, or one of that account's monitored extensions. Each check wraps the event's source host
' and port in an ADATConnection, looks up the SettingsAccount for it through
' SettingsAccountWrapper, and matches a channel or extension string against that account's
' extension or monitoring extensions. Events are dispatched by runtime type name, so only
' DialEvent, HangupEvent and NewStateEvent are examined and any other event yields False. All
' matching ends in isAboutExtension, which builds a regular expression from the configured
' extension.
Imports System.Text.RegularExpressions
Imports Asterisk.NET.Manager.Event

Public Class ADATEventFilter

    Dim ListOfIDsWorkingOn As ArrayList


    'makes sure a event is not triggered by a not wanted action
    'for example: wildcard options can trigger too many events
#Region "General event filtering"

    ''' <summary>
    ''' Filters the source channel to see if this event was caused by ADAT.
    ''' </summary>
    Function isEventCausedByMe(ByVal asteriskEvent As Asterisk.NET.Manager.Event.ManagerEvent, Optional ByRef foundAtExtension As String = "") As Boolean
        Dim isForME As Boolean = False

        ' Dispatch is on the runtime class name string, so a class derived from DialEvent would
        ' not hit this case and the result stays False.
        Select Case TypeName(asteriskEvent)
            Case "DialEvent"
                Dim aDialEvent As DialEvent = CType(asteriskEvent, DialEvent)
                ' Only the source side of the dial is checked here, while the ManagerEvent
                ' overload of isEventAboutMe checks the destination as well.
                Dim sSource As String = GenericFunctions.getValueFromMultiversionObject(aDialEvent.Src, aDialEvent.Channel, True)
                isForME = isAboutMe(New ADATConnection(aDialEvent.Source.Hostname, aDialEvent.Source.Port), sSource, foundAtExtension)
        End Select

        Return isForME
    End Function

    ''' <summary>
    ''' This overload is chosen when the argument is statically typed as AbstractChannelEvent, and
    ''' the ManagerEvent overload below is chosen otherwise.
    ''' </summary>
    Function isEventAboutMe(ByVal asteriskEvent As Asterisk.NET.Manager.Event.AbstractChannelEvent, Optional ByRef foundAtExtension As String = "") As Boolean
        Dim isForME As Boolean = False


        ' Retrieves the channel from the event and checks here if the extension is present at the subscriber
        Select Case TypeName(asteriskEvent)
            Case "HangupEvent"
                Dim aHangupEvent As HangupEvent = CType(asteriskEvent, HangupEvent)
                isForME = isAboutMe(New ADATConnection(aHangupEvent.Source.Hostname, aHangupEvent.Source.Port), aHangupEvent.Channel, foundAtExtension)
            Case "NewStateEvent"
                Dim aNewStateEvent As NewStateEvent = CType(asteriskEvent, NewStateEvent)
                isForME = isAboutMe(New ADATConnection(aNewStateEvent.Source.Hostname, aNewStateEvent.Source.Port), aNewStateEvent.Channel, foundAtExtension)
        End Select

        Return isForME
    End Function

    Function isEventAboutMe(ByVal asteriskEvent As Asterisk.NET.Manager.Event.ManagerEvent, Optional ByRef foundAtExtension As String = "") As Boolean
        Dim isForME As Boolean = False


        ' Retrieves the channel from the event and checks here if the extension is present at the subscriber
        Select Case TypeName(asteriskEvent)
            Case "DialEvent"
                Dim aDialEvent As DialEvent = CType(asteriskEvent, DialEvent)
                Dim oAdatConnection As ADATConnection = New ADATConnection(aDialEvent.Source.Hostname, aDialEvent.Source.Port)
                Dim sSource As String = GenericFunctions.getValueFromMultiversionObject(aDialEvent.Src, aDialEvent.Channel, True)
                ' Or, unlike OrElse, evaluates both checks. foundAtExtension receives the
                ' account's own extension whichever side matches, so both sides give the same
                ' value.
                isForME = isAboutMe(oAdatConnection, aDialEvent.Destination, foundAtExtension) Or isAboutMe(oAdatConnection, sSource, foundAtExtension)
        End Select

        Return isForME
    End Function


    ''' <summary>
    ''' On a match foundAtExtension is set to the account's extension. On no match it is left as it
    ''' was, so callers should not expect it to be cleared.
    ''' </summary>
    Function isAboutMe(ByRef AboutConnection As ADATConnection, ByVal sChannelOrExtension As String, Optional ByRef foundAtExtension As String = "") As Boolean
        Dim oAccount As SettingsAccount = SettingsAccountWrapper.getAccountByConnection(AboutConnection)
        If (isAboutExtension(oAccount.Extension, sChannelOrExtension)) Then
            foundAtExtension = oAccount.Extension
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the configured monitored extension that matches the event's channel, or String.Empty
    ''' when none matches or the channel is Nothing.
    ''' </summary>
    Function isEventAboutMonitoredExtension(ByVal asteriskEvent As ManagerEvent) As String
        Return isMonitoredExtension(asteriskEvent.Channel, New ADATConnection(asteriskEvent.Source.Hostname, asteriskEvent.Source.Port))
    End Function

    Function isEventAboutMonitoredExtension(ByVal asteriskEvent As AbstractChannelEvent) As String
        Return isMonitoredExtension(asteriskEvent.Channel, New ADATConnection(asteriskEvent.Source.Hostname, asteriskEvent.Source.Port))
    End Function


    Private Function isMonitoredExtension(ByVal AboutExtension As String, ByVal Connection As ADATConnection) As String
        Dim isForME As Boolean = False


        If (AboutExtension Is Nothing) Then
            Return String.Empty
        End If

        ' Retrieves the channel from the event and checks here if the extension is present at the subscriber
        ' Get all local extensions that are to be monitored

        Dim oAccount As SettingsAccount = SettingsAccountWrapper.getAccountByConnection(Connection)
        If Not oAccount.MonitoringExtensions Is Nothing Then


            Dim monExtension As SettingsMonitoringExtension
            ' The first matching entry wins, so when patterns overlap, the order of
            ' MonitoringExtensions decides which extension is returned.
            For Each monExtension In oAccount.MonitoringExtensions
                If (isAboutExtension(monExtension.Extension, AboutExtension)) Then
                    Return monExtension.Extension
                End If
            Next
        End If

        Return String.Empty
    End Function

    Private Function isAboutExtension(ByVal AboutExtension As String, ByVal sChannelOrExtension As String) As Boolean


        If String.IsNullOrEmpty(sChannelOrExtension) OrElse String.IsNullOrEmpty(AboutExtension) Then
            Return False
        End If

        Dim pattern As String = Nothing
        If AboutExtension.Contains("/") Then
            If AboutExtension.Substring(0, AboutExtension.IndexOf("/")).Contains("|") Then
                pattern = "(^(" & String.Join("|", ProtocolSeperator(AboutExtension.Substring(0, AboutExtension.IndexOf("/")))) & ")/" & AboutExtension.Substring(AboutExtension.IndexOf("/") + 1) & "(-.*)?$)"
            Else
                pattern = "(^" & AboutExtension & "(-.*)?$)"
            End If
        Else
            pattern = "(^(.*/)?" & AboutExtension & "(-.*)?$)"
        End If

        ' The extension text is placed into the pattern as is, so any regex metacharacters in a
        ' configured extension act as pattern syntax.
        Dim oRegex As Regex = New Regex(pattern)
        Dim matchExtension As Match = oRegex.Match(sChannelOrExtension)
        Return matchExtension.Success


    End Function

    ''' <summary>
    ''' Splits the protocol list on '|' and drops empty pieces, so 'SIP||IAX2' yields SIP and IAX2.
    ''' </summary>
    Function ProtocolSeperator(sProtocols As String) As String()

        Return sProtocols.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)

    End Function

#End Region


End Class
