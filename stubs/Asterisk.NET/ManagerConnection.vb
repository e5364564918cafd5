' Stand-in for Asterisk.NET's ManagerConnection, written for ADAT: a small AMI client over TCP.
' One reader thread completes replies by ActionID; events go, in order, to one dispatcher thread.
' Keep-alive Ping and reconnect after a dropped link. Only the members ADAT uses; no other AMI features.
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Security.Authentication
Imports System.Text
Imports System.Threading
Imports System.Threading.Tasks
Imports Asterisk.NET.Manager.Action
Imports Asterisk.NET.Manager.Event
Imports Asterisk.NET.Manager.Response

Namespace Asterisk.NET.Manager

    Public Class ManagerConnection

        Private Shared ReadOnly EventTypes As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase) From {
            {"Newstate", GetType(NewStateEvent)}, {"Hangup", GetType(HangupEvent)},
            {"Dial", GetType(DialEvent)}, {"OriginateResponse", GetType(OriginateResponseEvent)}}

        Private ReadOnly sync As New Object
        Private ReadOnly pending As New Dictionary(Of String, TaskCompletionSource(Of Dictionary(Of String, String)))
        Private ReadOnly queue As New System.Collections.Concurrent.BlockingCollection(Of ManagerEvent)
        Private client As TcpClient
        Private stream As NetworkStream
        Private connected, stopped As Boolean
        Private pinger As Thread
        Private lastId As Integer

        Public Event ConnectionState(sender As Object, e As ConnectionStateEvent)
        Public Event NewState(sender As Object, e As NewStateEvent)
        Public Event Hangup(sender As Object, e As HangupEvent)
        Public Event Dial(sender As Object, e As DialEvent)
        Public Event OriginateResponse(sender As Object, e As OriginateResponseEvent)

        Public Property DefaultEventTimeout As Integer = 5000
        Public Property DefaultResponseTimeout As Integer = 2000
        ''' <summary>
        ''' FireAllEvents, DefaultEventTimeout and SleepTime are set but never read in this stub, so
        ''' it has no UnhandledEvent; in Asterisk.NET, FireAllEvents sends events that have no typed
        ''' handler to UnhandledEvent.
        ''' </summary>
        Public Property FireAllEvents As Boolean
        Public Property KeepAlive As Boolean = True
        Public Property KeepAliveAfterAuthenticationFailure As Boolean
        Public Property PingInterval As Integer = 10000
        Public Property ReconnectIntervalFast As Integer = 5000
        Public Property ReconnectIntervalMax As Integer = 10000
        Public Property ReconnectRetryFast As Integer = 5
        Public Property ReconnectRetryMax As Integer = 10
        Public Property SleepTime As Integer = 50

        Public ReadOnly Property Hostname As String
        Public ReadOnly Property Port As Integer
        Public ReadOnly Property Username As String
        Public ReadOnly Property Password As String
        Public ReadOnly Property Version As String = ""
        Public ReadOnly Property AsteriskVersion As String = ""

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return connected
            End Get
        End Property

        Public Sub New(server As String, port As Integer, username As String, password As String)
            _Hostname = server
            _Port = port
            _Username = username
            _Password = password
            Dim t As New Thread(AddressOf Dispatch) With {.IsBackground = True, .Name = "AMI events"}
            t.Start()
        End Sub

        ''' <summary>Connects and logs in; throws on refusal, timeout or an Error response.</summary>
        Public Sub Login()
            Connect()
        End Sub

        ''' <summary>Logs off if connected, closes the link and stops reconnecting for good. Never throws.</summary>
        Public Sub Logoff()
            stopped = True
            If connected Then
                Try
                    SendAction(New LogoffAction, DefaultResponseTimeout)
                Catch
                End Try
            End If
            SyncLock sync
                connected = False
                If client IsNot Nothing Then client.Close()
            End SyncLock
            queue.CompleteAdding()
        End Sub

        Public Function SendAction(action As ManagerAction) As ManagerResponse
            Return SendAction(action, DefaultResponseTimeout)
        End Function

        ''' <summary>Sends the action and waits up to timeout ms for the reply with its ActionID.</summary>
        Public Function SendAction(action As ManagerAction, timeout As Integer) As ManagerResponse
            Dim id = If(String.IsNullOrEmpty(action.ActionId), "ADAT-" & Interlocked.Increment(lastId), action.ActionId)
            Dim name = action.GetType().Name
            Dim text As New StringBuilder("Action: " & name.Substring(0, name.Length - 6) & vbCrLf & "ActionID: " & id & vbCrLf)
            For Each p In action.GetType().GetProperties()
                Dim v = p.GetValue(action)
                Dim s = If(TypeOf v Is Boolean, v.ToString().ToLower(), Convert.ToString(v, CultureInfo.InvariantCulture))
                If p.Name = "ActionId" OrElse s = "" OrElse (TypeOf v Is Integer AndAlso v = 0) Then Continue For
                text.Append(If(p.Name.EndsWith("Id"), p.Name.Substring(0, p.Name.Length - 2) & "ID", p.Name) & ": " & s & vbCrLf)
            Next
            Dim bytes = Encoding.UTF8.GetBytes(text.Append(vbCrLf).ToString())
            Dim reply As New TaskCompletionSource(Of Dictionary(Of String, String))
            Try
                SyncLock sync
                    If stream Is Nothing Then Throw New InvalidOperationException("Not connected to " & Hostname & ":" & Port)
                    pending(id) = reply
                    stream.Write(bytes, 0, bytes.Length)
                End SyncLock
                If Not reply.Task.Wait(timeout) Then Throw New TimeoutException("No reply to " & name & " within " & timeout & " ms")
            Finally
                SyncLock sync
                    pending.Remove(id)
                End SyncLock
            End Try
            If reply.Task.Result Is Nothing Then Throw New IOException("Connection lost before the reply to " & name)
            Dim r As ManagerResponse = If(TypeOf action Is ExtensionStateAction, New ExtensionStateResponse, New ManagerResponse)
            Fill(r, reply.Task.Result)
            Return r
        End Function

        Private Sub Connect()
            Dim tcp As New TcpClient()
            Try
                Dim ar = tcp.BeginConnect(Hostname, Port, Nothing, Nothing)
                If Not ar.AsyncWaitHandle.WaitOne(DefaultResponseTimeout) Then Throw New TimeoutException("No connection to " & Hostname & ":" & Port)
                tcp.EndConnect(ar)
                tcp.ReceiveTimeout = DefaultResponseTimeout
                Dim reader As New StreamReader(tcp.GetStream(), Encoding.UTF8)
                Dim banner = reader.ReadLine()
                If banner Is Nothing OrElse Not banner.StartsWith("Asterisk Call Manager") Then Throw New IOException("No AMI banner from " & Hostname & ":" & Port)
                _Version = banner
                _AsteriskVersion = banner.Substring(banner.IndexOf("/"c) + 1)
                tcp.ReceiveTimeout = 0
                SyncLock sync
                    If stopped Then Throw New InvalidOperationException("Logged off")
                    client = tcp
                    stream = tcp.GetStream()
                End SyncLock
                Dim t As New Thread(Sub() ReadLoop(tcp, reader)) With {.IsBackground = True, .Name = "AMI reader"}
                t.Start()
                Dim r = SendAction(New LoginAction With {.Username = Username, .Secret = Password}, DefaultResponseTimeout)
                If Not String.Equals(r.Response, "Success", StringComparison.OrdinalIgnoreCase) Then Throw New AuthenticationException("Login failed: " & r.Message)
            Catch
                tcp.Close()
                Throw
            End Try
            connected = True
            Post(New ConnectionStateEvent With {.Source = Me, .DateReceived = Now})
            If KeepAlive AndAlso pinger Is Nothing Then
                pinger = New Thread(AddressOf PingLoop) With {.IsBackground = True, .Name = "AMI ping"}
                pinger.Start()
            End If
        End Sub

        Private Sub ReadLoop(tcp As TcpClient, reader As StreamReader)
            Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Try
                Do
                    Dim line = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim i = line.IndexOf(":"c)
                    If i > 0 Then
                        headers(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
                    ElseIf line = "" AndAlso headers.Count > 0 Then
                        Received(headers)
                        headers = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    End If
                Loop
            Catch
            End Try
            Dim dropped As Boolean
            SyncLock sync
                If tcp Is client Then
                    dropped = connected AndAlso Not stopped
                    connected = False
                    stream = Nothing
                    For Each p In pending.Values
                        p.TrySetResult(Nothing)
                    Next
                End If
            End SyncLock
            tcp.Close()
            If dropped Then
                Post(New ConnectionStateEvent With {.Source = Me, .DateReceived = Now})
                Reconnect()
            End If
        End Sub

        Private Sub Received(headers As Dictionary(Of String, String))
            Dim t As Type = Nothing
            If headers.ContainsKey("Event") Then
                ' Only the four event names in EventTypes become events here, and any other event
                ' packet is dropped, whereas Asterisk.NET builds a typed event for many more.
                If Not EventTypes.TryGetValue(headers("Event"), t) Then Return
                Dim e As ManagerEvent = Activator.CreateInstance(t)
                Fill(e, headers)
                e.Source = Me
                e.DateReceived = Now
                If TypeOf e Is OriginateResponseEvent Then CType(e, OriginateResponseEvent).InternalActionId = CType(e, OriginateResponseEvent).ActionId
                Post(e)
            ElseIf headers.ContainsKey("ActionID") Then
                Dim reply As TaskCompletionSource(Of Dictionary(Of String, String)) = Nothing
                SyncLock sync
                    pending.TryGetValue(headers("ActionID"), reply)
                End SyncLock
                If reply IsNot Nothing Then reply.TrySetResult(headers)
            End If
        End Sub

        ''' <summary>Copies headers to the like-named properties; a wire "Source" goes to Src.</summary>
        Private Shared Sub Fill(target As Object, headers As Dictionary(Of String, String))
            For Each h In headers
                Dim name = If(h.Key.Equals("Source", StringComparison.OrdinalIgnoreCase), "Src", h.Key)
                Dim p = target.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                If p Is Nothing OrElse Not p.CanWrite Then Continue For
                Try
                    p.SetValue(target, Convert.ChangeType(h.Value, p.PropertyType, CultureInfo.InvariantCulture))
                Catch ex As FormatException
                End Try
            Next
        End Sub

        Private Sub Reconnect()
            For n = 1 To ReconnectRetryMax
                Thread.Sleep(If(n <= ReconnectRetryFast, ReconnectIntervalFast, ReconnectIntervalMax))
                If stopped Then Return
                Try
                    Connect()
                    Return
                Catch ex As AuthenticationException When Not KeepAliveAfterAuthenticationFailure
                    Return
                Catch
                End Try
            Next
        End Sub

        Private Sub PingLoop()
            Do Until stopped
                Thread.Sleep(Math.Max(PingInterval, 100))
                Dim tcp = client
                If connected AndAlso KeepAlive AndAlso Not stopped Then
                    Try
                        SendAction(New PingAction, DefaultResponseTimeout)
                    Catch
                        tcp.Close()
                    End Try
                End If
            Loop
        End Sub

        Private Sub Post(e As ManagerEvent)
            Try
                queue.Add(e)
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Private Sub Dispatch()
            For Each e In queue.GetConsumingEnumerable()
                Try
                    If TypeOf e Is NewStateEvent Then
                        RaiseEvent NewState(Me, e)
                    ElseIf TypeOf e Is HangupEvent Then
                        RaiseEvent Hangup(Me, e)
                    ElseIf TypeOf e Is DialEvent Then
                        RaiseEvent Dial(Me, e)
                    ElseIf TypeOf e Is OriginateResponseEvent Then
                        RaiseEvent OriginateResponse(Me, e)
                    ElseIf TypeOf e Is ConnectionStateEvent Then
                        RaiseEvent ConnectionState(Me, e)
                    End If
                Catch
                End Try
            Next
        End Sub

    End Class

End Namespace
