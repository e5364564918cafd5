Imports System.Threading

''' <summary>
''' Starts ADAT once in this test process through its own start (My.MyApplication.Main) on a
''' UI thread, with settings reset first and one account on the stand-in AMI server, and runs
''' test steps on that thread.
''' </summary>
Friend Module TheProgram
    Private uiThread As Thread
    Private ami As Process
    Public Const AmiUser As String = "adat"
    Public Const AmiSecret As String = "secret"
    Public ReadOnly AmiPort As Integer = FreePort()
    Public ReadOnly DataFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "adat-tests-" & Process.GetCurrentProcess().Id)

    Public ReadOnly Property Settings As ADAT.My.MySettings
        Get
            Return ADAT.My.MySettings.Default
        End Get
    End Property

    ''' <summary>The main form, started on first use with the given settings applied.</summary>
    Public Function Start(Optional seed As Action(Of ADAT.My.MySettings) = Nothing, Optional args As String() = Nothing) As ADAT.frmADAT
        If uiThread Is Nothing Then
            IO.Directory.CreateDirectory(DataFolder)
            Settings.Reset()
            Settings.HasBeenUpgraded = True
            Settings.DatabaseFileLocation = DataFolder
            Settings.AutoConnectOnStartup = False
            ' The tests use the bar shown, as "Show call window on startup" gives it.
            Settings.ShowADATOnStart = True
            StartAmi()
            ADAT.SettingsAccountWrapper.saveAccount(New ADAT.SettingsAccount(1) With {
                .Description = "Test", .Server = "127.0.0.1", .Port = AmiPort, .Username = AmiUser,
                .Password = AmiSecret, .Extension = "201", .Context = "from-internal"})
            If seed IsNot Nothing Then seed(Settings)
            Settings.Save()
            ' The stand-in stops when the program ends (Close now).
            uiThread = New Thread(Sub()
                                      ADAT.My.MyApplication.Main(If(args, New String() {}))
                                      If Not ami.HasExited Then ami.Kill()
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
            WaitFor(Function() MainForm() IsNot Nothing AndAlso MainForm().IsHandleCreated, 120000)
        End If
        Return MainForm()
    End Function

    ''' <summary>The stand-in AMI server on 127.0.0.1:AmiPort; calls are answered after 300 ms and last 1500 ms.</summary>
    Private Sub StartAmi()
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AmiServer.exe")
        Dim info As New ProcessStartInfo("mono", String.Format("""{0}"" {1} {2} {3} 300 1500", exe, AmiPort, AmiUser, AmiSecret))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        ami = Process.Start(info)
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not ami.HasExited Then ami.Kill()
        ami.StandardOutput.ReadLine()
    End Sub

    Private Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>A second AMI client, logged in, that places calls as another phone would.</summary>
    Public Function Phone() As Asterisk.NET.Manager.ManagerConnection
        Dim c As New Asterisk.NET.Manager.ManagerConnection("127.0.0.1", AmiPort, AmiUser, AmiSecret)
        c.Login()
        Return c
    End Function

    Public Function MainForm() As ADAT.frmADAT
        Return Application.OpenForms.OfType(Of ADAT.frmADAT)().FirstOrDefault()
    End Function

    Public ReadOnly Property IsRunning As Boolean
        Get
            Return uiThread IsNot Nothing AndAlso uiThread.IsAlive
        End Get
    End Property

    ''' <summary>Runs f on the UI thread and returns its value.</summary>
    Public Function OnUi(Of T)(f As Func(Of T)) As T
        Return CType(MainForm().Invoke(f), T)
    End Function

    Public Sub OnUi(a As Action)
        MainForm().Invoke(a)
    End Sub

    ''' <summary>Waits for the program's message box and clicks its button of that text.</summary>
    Public Sub ClickMessageBox(button As String)
        Dim box = Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
        WaitFor(Function() OnUi(Function() box() IsNot Nothing))
        OnUi(Sub() box().Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick())
    End Sub

    Public Sub WaitFor(condition As Func(Of Boolean), Optional timeoutMs As Integer = 15000)
        Dim until As Date = Now.AddMilliseconds(timeoutMs)
        While Not condition()
            If Now > until Then Throw New TimeoutException("condition not met in " & timeoutMs & " ms")
            Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Reads a private field of an object of the program (a WithEvents field is "_" + its name).</summary>
    Public Function Field(Of T)(owner As Object, name As String) As T
        Return CType(owner.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), T)
    End Function
End Module
