Imports System.Net.Sockets
Imports System.Net
Imports System.Threading
Imports System.Timers

''' <summary>
''' Reports through Status whether a TCP connection to a server and port can be opened. Its timer is
''' a Windows Forms timer, so Tick runs on the UI thread.
''' </summary>
Public Class IPConnectionChecker

    ''' <summary>
    ''' Makes one connect attempt and raises exactly one result.
    ''' </summary>
    Private Class Checker

        Private s As Socket

        Private m_server As String
        Private m_port As Integer

        Event Status(ByVal status As ADAT.Enums.ConnectionCheckStatus)

        Sub New(ByVal Server As String, ByVal Port As Integer)
            'do simple initialisation
            m_server = Server
            m_port = Port
        End Sub

        ''' <summary>
        ''' A name lookup failure escapes Connect and is reported as Error. Any failure caught
        ''' inside Connect is reported as Timeout.
        ''' </summary>
        Sub start()
            'connect
            Dim conok As Boolean
            Dim errocc As Boolean = False
            Try
                conok = Connect()
            Catch ex As Exception
                errocc = True
            End Try

            If errocc Then
                RaiseEvent Status(ADAT.Enums.ConnectionCheckStatus.Error)
            Else
                If conok Then
                    RaiseEvent Status(ADAT.Enums.ConnectionCheckStatus.ConnectionAvailable)
                Else
                    RaiseEvent Status(ADAT.Enums.ConnectionCheckStatus.Timeout)
                End If
            End If

            'disconnect
            Try
                Disconnect()
            Catch ex As Exception

            End Try

        End Sub

        Private Function Connect() As Boolean
            Dim host As System.Net.IPHostEntry

            ' This is outside the Try below, so a lookup failure reaches start.
            host = Dns.GetHostEntry(m_server)

            Dim aliases() As String = host.Aliases
            Dim ips() As System.Net.IPAddress = host.AddressList

            Try
                ' Only the first resolved address is tried, using its address family.
                s = New Socket(ips(0).AddressFamily, SocketType.Stream, ProtocolType.Tcp)
                Dim localEndPoint As New IPEndPoint(ips(0), m_port)

                s.Connect(localEndPoint)

                Return True

            Catch se As SocketException
            Catch e As System.ArgumentNullException
            Catch e As System.ObjectDisposedException
            Catch e As System.Security.SecurityException
            Catch e As System.InvalidOperationException
            Catch e As Exception
            End Try

            ' Every caught failure ends here, not just timeouts.
            Return False

        End Function

        Private Sub Disconnect()
            'close socket if it was created
            If s IsNot Nothing Then
                s.Close()
            End If
        End Sub

    End Class

    Private WithEvents m_thread As Thread
    Private WithEvents m_timer As New Windows.Forms.Timer
    Private WithEvents m_checker As Checker
    Private m_result As Boolean
    Event Status(ByVal status As ADAT.Enums.ConnectionCheckStatus)

    ''' <summary>
    ''' Starts one check on a background thread; every interval milliseconds Searching is reported
    ''' until the result arrives.
    ''' </summary>
    Public Sub Check(ByVal server As String, ByVal port As Integer, ByVal interval As Integer)
        m_checker = New Checker(server, port)
        m_thread = New Thread(AddressOf m_checker.start)
        m_thread.IsBackground = True
        m_timer.Interval = interval
        m_timer.Start()
        m_thread.Start()
    End Sub

    Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_timer.Tick
        ' While the check thread runs, each tick reports Searching. Once the result is in or the
        ' thread has ended, the timer stops itself.
        If m_thread.IsAlive AndAlso Not m_result Then
            RaiseEvent Status(ADAT.Enums.ConnectionCheckStatus.Searching)
        Else
            m_timer.Stop()
        End If
    End Sub

    Private Sub m_checker_Status(ByVal status As ADAT.Enums.ConnectionCheckStatus) Handles m_checker.Status
        ' Stops the timer so no further Searching is reported after the result. Mono's timer list
        ' is not safe from this check thread (stopping it here can throw in Mono's timer code and end
        ' the program), so there the next Tick stops it.
        m_result = True
        If Not GenericFunctions.OnMono Then m_timer.Stop()
        RaiseEvent Status(status)
    End Sub

End Class
