<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sharing the "Program" collection, with parallel runs turned off, keeps tests serial against the
''' one program instance that Start launches per process.
''' </summary>
<Collection("Program")>
Public Class StartTests
    <Fact>
    Public Sub MainFormManagerAndTrayIconComeUpAtStart()
        Dim form = TheProgram.Start()
        Dim manager As ADAT.ADATManager = Field(Of ADAT.ADATManager)(form, "_Manager")
        Assert.NotNull(manager)
        ' Polls every 50 ms, for up to the default 15000 ms, until the manager reports Running,
        ' and only then reads the tray fields.
        WaitFor(Function() manager.ApplicationState = ADAT.Enums.ApplicationState.Running)
        Dim tray As ADAT.TrayManager = Field(Of ADAT.TrayManager)(manager, "_adatTrayIcon")
        Dim icon As NotifyIcon = Field(Of NotifyIcon)(tray, "_newNotifier")
        Assert.True(icon.Visible)
        Assert.Same(Field(Of ContextMenuStrip)(form, "_cmIconMenuStrip"), icon.ContextMenuStrip)
        ' Read through OnUi on the UI thread. Start turns AutoConnectOnStartup off, so Disconnect
        ' is expected to be disabled.
        Assert.False(OnUi(Function() Field(Of ToolStripMenuItem)(form, "_DisconnectToolStripMenuItem").Enabled))
    End Sub
End Class
