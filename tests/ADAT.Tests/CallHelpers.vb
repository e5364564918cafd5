Imports Asterisk.NET.Manager

''' <summary>Steps shared by the connection and call tests.</summary>
Friend Module CallHelpers
    Public ReadOnly Property Manager As ADAT.ADATManager
        Get
            Dim m = Field(Of ADAT.ADATManager)(Start(), "_Manager")
            WaitFor(Function() m.ApplicationState = ADAT.Enums.ApplicationState.Running)
            Return m
        End Get
    End Property

    ''' <summary>Saves account 1 (extension 201 on the stand-in, no rules) after the given changes.</summary>
    Public Sub UseAccount(Optional edit As Action(Of ADAT.SettingsAccount) = Nothing)
        Start()
        Dim a As New ADAT.SettingsAccount(1) With {.Server = "127.0.0.1", .Port = AmiPort, .Username = AmiUser,
            .Password = AmiSecret, .Extension = "201", .CleaningRows = {}, .MonitoringExtensions = {}}
        If edit IsNot Nothing Then edit(a)
        ADAT.SettingsAccountWrapper.saveAccount(a)
    End Sub

    ''' <summary>An event URI that runs sh on a script appending its arguments to the returned file.</summary>
    Public Function Recorder(ByRef file As String) As String
        Start()
        file = IO.Path.Combine(DataFolder, Guid.NewGuid().ToString("N"))
        IO.File.WriteAllText(file & ".sh", "echo ""$@"" >> " & file & vbLf)
        Return "/bin/sh|" & file & ".sh"
    End Function

    ''' <summary>Puts first on PATH an xdg-open that appends its arguments to the returned file.</summary>
    Public Function XdgOpenRecorder() As String
        Dim file As String = Nothing, bin = IO.Path.Combine(DataFolder, "bin")
        Recorder(file)
        IO.Directory.CreateDirectory(bin)
        IO.File.WriteAllText(IO.Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "exec /bin/sh " & file & ".sh ""$@""" & vbLf)
        Process.Start("chmod", "+x " & bin & "/xdg-open").WaitForExit()
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(bin) Then Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return file
    End Function

    Public Function Lines(file As String) As String()
        Return If(IO.File.Exists(file), IO.File.ReadAllLines(file), New String() {})
    End Function

    Public Sub ClickMenu(item As String)
        OnUi(Sub() Field(Of ToolStripMenuItem)(MainForm(), item).PerformClick())
    End Sub

    Public Function MenuEnabled(item As String) As Boolean
        Return OnUi(Function() Field(Of ToolStripMenuItem)(MainForm(), item).Enabled)
    End Function

    ''' <summary>Waits until the stand-in has no call on 201 or 300, so no event of an earlier test comes in.</summary>
    Private Sub NoCalls()
        Dim p = Phone()
        WaitFor(Function() {"201", "300"}.All(Function(x) CType(p.SendAction(New Action.ExtensionStateAction With {
            .Exten = x, .Context = "from-internal"}), Response.ExtensionStateResponse).Status = 0))
        p.Logoff()
    End Sub

    ''' <summary>Connects once no call is on (during a call the menu offers Connect, not Disconnect).</summary>
    Public Sub Connect()
        NoCalls()
        If Not Manager.isConnected Then ClickMenu("_ConnectToolStripMenuItem")
        WaitFor(Function() Manager.isConnected AndAlso MenuEnabled("_DisconnectToolStripMenuItem"))
    End Sub

    Public Sub Disconnect()
        NoCalls()
        WaitFor(Function() Not Manager.isConnected OrElse MenuEnabled("_DisconnectToolStripMenuItem"))
        If Manager.isConnected Then ClickMenu("_DisconnectToolStripMenuItem")
        WaitFor(Function() Not Manager.isConnected AndAlso MenuEnabled("_ConnectToolStripMenuItem"))
    End Sub

    Public Function TrayShows(iconField As String) As Boolean
        Dim tray As Object = Field(Of Object)(Manager, "_adatTrayIcon")
        Return Field(Of NotifyIcon)(tray, "_newNotifier").Icon Is Field(Of Drawing.Icon)(tray, iconField)
    End Function

    ''' <summary>Phone SIP/300, showing the given name, calls the extension.</summary>
    Public Sub CallFrom300(exten As String, name As String)
        Dim p = Phone()
        p.SendAction(New Action.OriginateAction With {.Channel = "SIP/300", .Exten = exten, .Context = "from-internal",
                     .CallerId = """" & name & """ <300>", .Async = True})
        p.Logoff()
    End Sub

    ''' <summary>Every OriginateResponse from now on: what the stand-in was asked to dial.</summary>
    Public Function Originates() As Collections.Concurrent.ConcurrentQueue(Of [Event].OriginateResponseEvent)
        Dim q As New Collections.Concurrent.ConcurrentQueue(Of [Event].OriginateResponseEvent)
        AddHandler Phone().OriginateResponse, Sub(s, e) q.Enqueue(e)
        Return q
    End Function

    ''' <summary>Runs a non-public method of the program.</summary>
    Public Function Invoke(owner As Object, name As String, ParamArray args As Object()) As Object
        Return owner.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(owner, args)
    End Function

    ''' <summary>A bare AMI server for one client: answers Success to every action and keeps it.</summary>
    Public Function Recording(ByRef port As Integer) As Collections.Concurrent.ConcurrentQueue(Of Dictionary(Of String, String))
        Dim q As New Collections.Concurrent.ConcurrentQueue(Of Dictionary(Of String, String))
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        Threading.ThreadPool.QueueUserWorkItem(Sub(o) Serve(l, q))
        Return q
    End Function

    Private Sub Serve(l As Net.Sockets.TcpListener, q As Collections.Concurrent.ConcurrentQueue(Of Dictionary(Of String, String)))
        Try
            Using c = l.AcceptTcpClient(), r As New IO.StreamReader(c.GetStream()), w As New IO.StreamWriter(c.GetStream()) With {.AutoFlush = True}
                l.Stop()
                w.Write("Asterisk Call Manager/1.1" & vbCrLf)
                Dim h As New Dictionary(Of String, String), line = r.ReadLine()
                While line IsNot Nothing
                    If line = "" Then
                        q.Enqueue(h)
                        w.Write("Response: Success" & vbCrLf & "ActionID: " & h("ActionID") & vbCrLf & vbCrLf)
                        h = New Dictionary(Of String, String)
                    Else
                        h(line.Split(":"c)(0)) = line.Substring(line.IndexOf(":"c) + 2)
                    End If
                    line = r.ReadLine()
                End While
            End Using
        Catch ex As IO.IOException
        End Try
    End Sub
End Module
