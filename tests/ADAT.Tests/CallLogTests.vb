Imports Asterisk.NET.Manager.Action

''' <summary>Jobs E1 and E2: the call log window (History...) on the calls the program logged, and its export.</summary>
<Collection("Program")>
Public Class CallLogTests
    Private Const Dialled As String = "ADAT: 04711"
    Private Shared ReadOnly Calls As New Lazy(Of Boolean)(AddressOf PlaceCalls)

    ''' <summary>Once: a second phone calls 201 ("Log In") and 201 calls 300 ("Log Out"); the program dials 04711. Waits for their three hang-ups in the log.</summary>
    Private Shared Function PlaceCalls() As Boolean
        Dim form = TheProgram.Start()
        Dim manager = Field(Of ADAT.ADATManager)(form, "_Manager")
        Dim account = Settings.Accounts(0)
        Dim a = ADAT.SettingsAccountWrapper.getAccount(0)
        a.CleaningRows = {New ADAT.SettingsNumberCleaningRegex With {.Search = " ", .Replace = "", .isRegex = False}}
        ADAT.SettingsAccountWrapper.saveAccount(a)
        Dim phone = TheProgram.Phone()
        Try
            If Not manager.isConnected() Then OnUi(Sub() Field(Of ToolStripMenuItem)(form, "_ConnectToolStripMenuItem").PerformClick())
            WaitFor(Function() manager.isConnected())
            Dim db = Field(Of ADAT.CallLogger)(manager, "_adatCallLogger").DataLayer
            Dim hangups As Func(Of Integer) = Function() db.getFFInt("SELECT COUNT(*) FROM StateChanges WHERE ChannelState = 'hangup'")
            Dim before = hangups()
            phone.SendAction(New OriginateAction With {.Channel = "SIP/300", .Exten = "201", .Context = "from-internal", .CallerId = "Log In <300>", .Async = True}, 5000)
            phone.SendAction(New OriginateAction With {.Channel = "SIP/201", .Exten = "300", .Context = "from-internal", .CallerId = "Log Out <201>", .Async = True}, 5000)
            OnUi(Sub() manager.SetupCall("04711"))
            ' The own extension's leg of each of the three calls hangs up.
            WaitFor(Function() hangups() >= before + 3, 30000)
        Finally
            phone.Logoff()
            Settings.Accounts(0) = account
            OnUi(Sub() manager.disconnect())
        End Try
        Return True
    End Function

    ''' <summary>The call log as a user opens it: History... (closing any open one first, as the user would), both filters on unless kept.</summary>
    Private Shared Function OpenLog(Optional keepFilters As Boolean = False) As ADAT.frmCallLog
        Dim form = TheProgram.Start()
        Assert.True(Calls.Value)
        Settings.ShowHistoryWindow = True
        OnUi(Sub()
                 For Each f In Application.OpenForms.OfType(Of ADAT.frmCallLog).ToList() : f.Close() : Next
                 If Not keepFilters Then Settings.LogWindowShowIncomming = True : Settings.LogWindowShowOutgoing = True
                 ADAT.frmADAT.UpdateContextMenu()
                 Dim history = Field(Of ToolStripMenuItem)(form, "_HistoryToolStripMenuItem")
                 Assert.True(history.Available)
                 history.PerformClick()
             End Sub)
        Return OnUi(Function() Application.OpenForms.OfType(Of ADAT.frmCallLog).Single(Function(f) f.Visible))
    End Function

    ''' <summary>The grid's rows of our calls, keyed by caller name.</summary>
    Private Shared Function Shown(log As ADAT.frmCallLog) As Dictionary(Of String, DataGridViewRow)
        Return OnUi(Function() log.dgvCallLog.Rows.Cast(Of DataGridViewRow).Where(Function(r) {"Log In", "Log Out", Dialled}.Contains(CStr(r.Cells("gvCallerName").Value))).
                        ToDictionary(Function(r) CStr(r.Cells("gvCallerName").Value)))
    End Function

    Private Shared Function Cell(r As DataGridViewRow, name As String) As String
        Return OnUi(Function() CStr(r.Cells(name).Value))
    End Function

    <Fact>
    Public Sub HistoryShowsTheLoggedCallsWithIconLabelAndSavedFilters()
        Dim log = OpenLog()
        Dim rows = Shown(log)
        Assert.Equal(3, rows.Count)
        Dim callIn = rows("Log In"), callOut = rows("Log Out")
        Assert.Equal({"SIP/300-", "SIP/201-", "300", "1"}, {Cell(callIn, "gvcCallFrom").Substring(0, 8), Cell(callIn, "gvcCallTo").Substring(0, 8), Cell(callIn, "gvCallerID"), Cell(callIn, "gvcCallStatusID")})
        Assert.Equal({"SIP/201-", "SIP/300-", "201", "5"}, {Cell(callOut, "gvcCallFrom").Substring(0, 8), Cell(callOut, "gvcCallTo").Substring(0, 8), Cell(callOut, "gvCallerID"), Cell(callOut, "gvcCallStatusID")})
        Assert.Equal("5", Cell(rows(Dialled), "gvcCallStatusID"))
        ' The status icon: the "called in" and "called out" images, told apart by their colour.
        Dim colour = Function(r As DataGridViewRow) OnUi(Function() CType(r.Cells("gvcCallStatusIcon").Value, Drawing.Bitmap).GetPixel(8, 8))
        Assert.NotEqual(colour(callIn), colour(callOut))
        Assert.Equal(colour(callOut), colour(rows(Dialled)))
        OnUi(Sub()
                 log.dgvCallLog.ClearSelection()
                 callIn.Selected = True
             End Sub)
        Assert.Equal("[" & Cell(callIn, "gvcCallTime") & "]: Incoming call, answered", OnUi(Function() log.lblSelectedCall.Text))
        ' Out off: saved on close, restored on the next open.
        OnUi(Sub()
                 log.cbFilterOutgoing.Checked = False
                 log.Close()
             End Sub)
        Assert.False(Settings.LogWindowShowOutgoing)
        log = OpenLog(True)
        Assert.False(OnUi(Function() log.cbFilterOutgoing.Checked))
        Assert.Equal({"Log In"}, Shown(log).Keys)
    End Sub

    ''' <summary>In and Out narrow the list (DataLogClass's direction filter); neither shows nothing.</summary>
    <Theory>
    <InlineData(True, True, Dialled & "|Log In|Log Out")>
    <InlineData(True, False, "Log In")>
    <InlineData(False, True, Dialled & "|Log Out")>
    <InlineData(False, False, "")>
    Public Sub FiltersNarrowTheList(incoming As Boolean, outgoing As Boolean, names As String)
        Dim log = OpenLog()
        OnUi(Sub()
                 log.cbFilterIncomming.Checked = incoming
                 log.cbFilterOutgoing.Checked = outgoing
             End Sub)
        Assert.Equal(names, String.Join("|", Shown(log).Keys.OrderBy(Function(k) k)))
        If Not (incoming Or outgoing) Then Assert.Equal(0, OnUi(Function() log.dgvCallLog.RowCount))
    End Sub

    <Fact>
    Public Sub ExportsAllOrSelectedRowsToTheClipboardAskingBeforeOverwriting()
        Dim log = OpenLog()
        Dim clip = Function() OnUi(Function() Clipboard.GetText())
        OnUi(Sub()
                 Clipboard.Clear()
                 log.cmiExportAllToClipboardItem.PerformClick()
             End Sub)
        WaitFor(Function() clip() <> "")
        Dim lines = clip().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(OnUi(Function() log.dgvCallLog.RowCount), lines.Length)
        Dim callIn = Shown(log)("Log In")
        Assert.Contains("""" & Cell(callIn, "gvcCallTime") & """,""" & Cell(callIn, "gvcCallFrom") & """,""" & Cell(callIn, "gvcCallTo") & """,""Log In"",""300"",""1: Incoming call, answered""", lines)
        ' Text on the clipboard: the program asks first; Cancel keeps it, OK exports the selected row.
        OnUi(Sub()
                 log.dgvCallLog.ClearSelection()
                 Shown(log)("Log Out").Selected = True
             End Sub)
        Dim before = clip()
        For Each answer In {"Cancel", "OK"}
            log.BeginInvoke(New Action(Sub() log.cmiExportSelectedToClipboardItem.PerformClick()))
            ClickMessageBox(answer)
            If answer = "Cancel" Then
                WaitFor(Function() OnUi(Function() log.lblSelectedCall.Text) = "Export cancelled")
                Assert.Equal(before, clip())
            End If
        Next
        WaitFor(Function() clip() <> before)
        Assert.Matches("^""[^""]+"",""SIP/201-\w+"",""SIP/300-\w+"",""Log Out"",""201"",""5: Outgoing call, answered""\r\n$", clip())
    End Sub

    ''' <summary>No database (data.dat can't be made, or isn't one): the "Call Log is unavailable" balloon.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub WithoutADatabaseTheBalloonSaysTheCallLogIsUnavailable(fileIsAFolder As Boolean)
        ' Opened and then closed by the next OpenLog, so that History makes a new window, which looks for the database again.
        OpenLog()
        Dim manager = Field(Of ADAT.ADATManager)(TheProgram.Start(), "_Manager")
        Dim folder = IO.Path.Combine(DataFolder, "nodb" & fileIsAFolder), file = IO.Path.Combine(folder, "data.dat")
        IO.Directory.CreateDirectory(If(fileIsAFolder, file, folder))
        If Not fileIsAFolder Then IO.File.WriteAllText(file, "not a database, not a database, not a database, no")
        Dim balloons = Field(Of ADAT.frmMessaging)(manager, "_mFormMessaging").pnlInfoMessages.Controls
        Dim old = Settings.DatabaseFileLocation
        Settings.DatabaseFileLocation = folder
        Try
            Dim before = OnUi(Function() balloons.Cast(Of Control).ToList())
            OpenLog()
            Dim shownNow = OnUi(Function() balloons.Cast(Of Control).Except(before).Single())
            Assert.Equal("CLIF", shownNow.Tag)
            Assert.Contains("Call Log is unavailable", OnUi(Function() String.Join("|", shownNow.Controls.Cast(Of Control).Select(Function(c) c.Text))))
        Finally
            Settings.DatabaseFileLocation = old
            OnUi(Sub() Application.OpenForms.OfType(Of ADAT.frmCallLog).Single().Close())
        End Try
    End Sub
End Class
