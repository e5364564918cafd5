' Stand-in for an Asterisk PBX's Manager (AMI) server, written for running ADAT here. Listens on 127.0.0.1 only.
' Does Login, Logoff, Ping, Originate (a made-up call, answered and hung up on timers, sent as Newstate,
' OriginateResponse, Dial and Hangup events to every logged-in client), ExtensionState from the live channels,
' QueuePause (accepted, no queues). No dialplan, no media, no other actions.
' Usage: mono AmiServer.exe <port> <username> <secret> <answerDelayMs> <callLengthMs>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Class Client
        Public Writer As StreamWriter
        Public LoggedIn As Boolean
    End Class

    Class Channel
        Public Name, Uid, State As String
    End Class

    Private user, secret As String
    Private answerDelay, callLength, counter As Integer
    Private ReadOnly clients As New List(Of Client)
    Private ReadOnly channels As New List(Of Channel)
    Private ReadOnly started As Long = DateTimeOffset.UtcNow.ToUnixTimeSeconds()

    Sub Main(args As String())
        user = args(1) : secret = args(2) : answerDelay = CInt(args(3)) : callLength = CInt(args(4))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(0))
        Do
            Dim tcp = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(tcp)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub Serve(tcp As TcpClient)
        Dim c As New Client
        Using tcp
            Dim reader As New StreamReader(tcp.GetStream(), New UTF8Encoding(False))
            c.Writer = New StreamWriter(tcp.GetStream(), New UTF8Encoding(False))
            Try
                Write(c, "Asterisk Call Manager/1.1" & vbCrLf)
                Dim h As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Do
                    Dim line = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim i = line.IndexOf(":"c)
                    If i > 0 Then
                        h(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
                    ElseIf line = "" AndAlso h.Count > 0 Then
                        If Not Handle(c, h) Then Exit Do
                        h = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    End If
                Loop
            Catch ex As IOException
            End Try
        End Using
        SyncLock clients : clients.Remove(c) : End SyncLock
    End Sub

    ' Answers one packet; False closes the connection.
    Private Function Handle(c As Client, h As Dictionary(Of String, String)) As Boolean
        Dim action = If(Hdr(h, "Action"), "").ToLowerInvariant(), id = Hdr(h, "ActionID")
        If Not c.LoggedIn AndAlso action <> "login" Then Return Reply(c, "Error", id, "Message", "Permission denied")
        Select Case action
            Case "login"
                If Hdr(h, "Username") <> user OrElse Hdr(h, "Secret") <> secret Then Return Reply(c, "Error", id, "Message", "Authentication failed")
                ' Any Events header on Login is ignored and every logged-in client gets every
                ' broadcast event, whereas Asterisk honours Events: off and the user's read
                ' permissions.
                If Not c.LoggedIn Then SyncLock clients : clients.Add(c) : End SyncLock
                c.LoggedIn = True
                Return Reply(c, "Success", id, "Message", "Authentication accepted")
            Case "logoff"
                Reply(c, "Goodbye", id, "Message", "Thanks for all the fish.")
                Return False
            Case "ping"
                Return Reply(c, "Success", id, "Ping", "Pong")
            Case "originate"
                If Hdr(h, "Channel") Is Nothing Then Return Reply(c, "Error", id, "Message", "Channel not specified")
                ' Replies at once whatever Async says, ignores Priority, Timeout and Variable, and
                ' never reports a failed call, whereas Asterisk with Async off answers only once
                ' the call is placed and reports failures.
                Reply(c, "Success", id, "Message", "Originate successfully queued")
                Dim t As New Thread(Sub() RunCall(h)) With {.IsBackground = True}
                t.Start()
                Return True
            Case "extensionstate"
                Dim ext = Hdr(h, "Exten")
                ' Context is ignored and the hint is always SIP/ plus the extension, whereas
                ' Asterisk looks the hint up in the dialplan for that context and reports when
                ' there is none.
                Return Reply(c, "Success", id, "Message", "Extension Status", "Exten", ext, "Context", Hdr(h, "Context"),
                             "Hint", "SIP/" & ext, "Status", ExtensionStatus(ext))
            Case "queuepause"
                ' Always succeeds here, whereas Asterisk answers with an error for an interface
                ' that is in no queue.
                Return Reply(c, "Success", id, "Message", "Interface paused successfully")
            Case Else
                Return Reply(c, "Error", id, "Message", "Invalid/unknown command")
        End Select
    End Function

    ' The call an Originate places: the calling channel rings and answers, then dials the extension,
    ' which rings and answers; after callLength both hang up. Each channel's events carry its own
    ' number as caller id, as Asterisk does (the program reads its own number from its channel).
    Private Sub RunCall(h As Dictionary(Of String, String))
        Dim target = Hdr(h, "Channel"), exten = Hdr(h, "Exten"), slash = target.IndexOf("/"c)
        Dim tech = If(slash < 0, "SIP", target.Substring(0, slash)), ext = target.Substring(slash + 1)
        Dim cid = If(Hdr(h, "CallerID"), ""), lt = cid.IndexOf("<"c)
        Dim name = If(lt < 0, cid, cid.Substring(0, lt)).Trim().Trim(""""c)
        If name = "" Then name = ext
        Dim src = NewChannel(tech, ext)
        SetState(src, "Ringing", ext, name)
        Thread.Sleep(answerDelay)
        SetState(src, "Up", ext, name)
        Broadcast("OriginateResponse", "ActionID", Hdr(h, "ActionID"), "Response", "Success", "Channel", src.Name,
                  "Context", Hdr(h, "Context"), "Exten", exten, "Reason", "4", "Uniqueid", src.Uid, "CallerIDNum", ext, "CallerIDName", name)
        Dim dst = NewChannel(tech, exten)
        Broadcast("Dial", "SubEvent", "Begin", "Channel", src.Name, "Destination", dst.Name, "UniqueID", src.Uid,
                  "DestUniqueID", dst.Uid, "CallerIDNum", ext, "CallerIDName", name, "Dialstring", exten)
        SetState(dst, "Ringing", exten, exten)
        Thread.Sleep(answerDelay)
        SetState(dst, "Up", exten, exten)
        Thread.Sleep(callLength)
        Broadcast("Dial", "SubEvent", "End", "Channel", src.Name, "UniqueID", src.Uid, "DialStatus", "ANSWER")
        Hangup(src, ext, name)
        Hangup(dst, exten, exten)
    End Sub

    Private Function NewChannel(tech As String, ext As String) As Channel
        SyncLock channels
            counter += 1
            Dim ch As New Channel With {.Name = tech & "/" & ext & "-" & counter.ToString("x8"), .Uid = started & "." & counter}
            channels.Add(ch)
            Return ch
        End SyncLock
    End Function

    Private Sub SetState(ch As Channel, state As String, num As String, name As String)
        ch.State = state
        Broadcast("Newstate", "Channel", ch.Name, "ChannelState", If(state = "Up", "6", "5"), "ChannelStateDesc", state,
                  "CallerIDNum", num, "CallerIDName", name, "Uniqueid", ch.Uid)
    End Sub

    Private Sub Hangup(ch As Channel, num As String, name As String)
        SyncLock channels : channels.Remove(ch) : End SyncLock
        Broadcast("Hangup", "Channel", ch.Name, "Uniqueid", ch.Uid, "CallerIDNum", num, "CallerIDName", name, "Cause", "16")
    End Sub

    ' 1 in use (a live channel Up), 8 ringing, 0 idle; a channel's extension lies between "/" and "-".
    Private Function ExtensionStatus(ext As String) As String
        Dim states As String()
        SyncLock channels
            states = channels.Where(Function(ch) ch.Name.Split("/"c)(1).Split("-"c)(0) = ext).Select(Function(ch) ch.State).ToArray()
        End SyncLock
        ' An Up channel outranks a ringing one, so an extension in use and ringing at once shows
        ' as in use, whereas Asterisk has a separate status for that case.
        Return If(states.Contains("Up"), "1", If(states.Contains("Ringing"), "8", "0"))
    End Function

    Private Function Hdr(h As Dictionary(Of String, String), key As String) As String
        Dim v As String = Nothing
        h.TryGetValue(key, v)
        Return v
    End Function

    ' "Key: Value" lines from pairs, absent values left out, and the blank line that ends a packet.
    Private Function Packet(kv As IEnumerable(Of String)) As String
        Dim a = kv.ToArray(), sb As New StringBuilder
        For i = 0 To a.Length - 1 Step 2
            If a(i + 1) IsNot Nothing Then sb.Append(a(i)).Append(": ").Append(a(i + 1)).Append(vbCrLf)
        Next
        Return sb.Append(vbCrLf).ToString()
    End Function

    Private Sub Write(c As Client, text As String)
        SyncLock c
            c.Writer.Write(text)
            c.Writer.Flush()
        End SyncLock
    End Sub

    Private Function Reply(c As Client, response As String, id As String, ParamArray kv As String()) As Boolean
        Write(c, Packet({"Response", response, "ActionID", id}.Concat(kv)))
        Return True
    End Function

    Private Sub Broadcast(name As String, ParamArray kv As String())
        Dim text = Packet({"Event", name, "Privilege", "call,all"}.Concat(kv))
        Dim targets As Client()
        SyncLock clients : targets = clients.ToArray() : End SyncLock
        For Each c In targets
            Try
                Write(c, text)
            Catch ex As Exception
            End Try
        Next
    End Sub
End Module
