<Assembly: TestCollectionOrderer("ADAT.Tests.CollectionsByName", "ADAT.Tests")>

''' <summary>Runs the test collections in name order, so "zz Close now", which ends the program, comes last.</summary>
Public Class CollectionsByName
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(collections As IEnumerable(Of Abstractions.ITestCollection)) As IEnumerable(Of Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return collections.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function
End Class

''' <summary>Job E6: Close now ends the one in-process program, so it runs last.</summary>
<Collection("zz Close now")>
Public Class CloseNowTests
    <Fact>
    Public Sub CloseNowDisconnectsSavesUnregistersAndEnds()
        Dim form = TheProgram.Start()
        Dim manager = Field(Of ADAT.ADATManager)(form, "_Manager")
        Dim hk = Field(Of TTT.WindowsControls.Hotkey)(manager, "_TTTHotKey")
        Dim tray = Field(Of ADAT.TrayManager)(manager, "_adatTrayIcon")
        OnUi(Sub() manager.connect())
        WaitFor(Function() manager.isConnected())
        Settings.OpacityNonFocus = 77
        OnUi(Sub() Field(Of ToolStripMenuItem)(form, "_CloseNowToolStripMenuItem").PerformClick())
        WaitFor(Function() Not TheProgram.IsRunning)
        Assert.False(manager.isConnected())
        Assert.Equal(77, CInt(New ADAT.My.MySettings().OpacityNonFocus))
        Assert.False(hk.Registered)
        Assert.Null(Field(Of NotifyIcon)(tray, "_newNotifier"))
    End Sub
End Class
