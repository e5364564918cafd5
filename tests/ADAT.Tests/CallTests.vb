Imports ADAT.Enums
Imports ADAT.Enums.SettingsADATEventType
Imports Asterisk.NET.Manager

''' <summary>Connecting, dialling and call events against the stand-in AMI server, as a user meets them.</summary>
<Collection("Program")>
Public Class CallTests
    ''' <summary>
    ''' A wrong password first leaves the program disconnected after the menu's Connect; then the
    ''' unchanged account connects, after which Connect is greyed out while Disconnect and the
    ''' connected tray icon show, and Disconnect undoes all three.
    ''' </summary>
    <Fact>
    Public Sub ConnectAndDisconnectFromTheMenuAfterAWrongSecret()
        UseAccount(Sub(a) a.Password = "wrong")
        ' Tests of the "Program" collection run one after another against one running program, so
        ' the connection is dropped first and the click starts from a known state.
        Disconnect()
        ClickMenu("_ConnectToolStripMenuItem")
        ' No wait is used here: the check expects the refused login to have left the connection
        ' down by the time the click returns.
        Assert.False(Manager.isConnected)
        ' Called without a change, so the wrong password set above is not used for the next
        ' connect.
        UseAccount()
        ClickMenu("_ConnectToolStripMenuItem")
        ' Connecting finishes asynchronously, so the test polls until the menu and the tray icon
        ' both show the connected state at once.
        WaitFor(Function() MenuEnabled("_DisconnectToolStripMenuItem") AndAlso TrayShows("ConnectedIcon"))
        Assert.False(MenuEnabled("_ConnectToolStripMenuItem"))
        ClickMenu("_DisconnectToolStripMenuItem")
        ' All three conditions must hold together, so a tray icon that lags behind the menu still
        ' makes the wait go on.
        WaitFor(Function() Not Manager.isConnected AndAlso MenuEnabled("_ConnectToolStripMenuItem") AndAlso TrayShows("DisconnectedIcon"))
    End Sub

    <Fact>
    Public Sub ConnectsAtStartWhenSetTo()
        UseAccount()
        Disconnect()
        ' With this setting on, telling the manager that the main form has loaded must be enough
        ' to connect, with no menu click.
        Settings.AutoConnectOnStartup = True
        Try
            ' The call goes through OnUi so that it runs where the form's controls live.
            OnUi(Sub() Manager.setMainformLoaded())
            WaitFor(Function() Manager.isConnected)
        Finally
            ' Reset in Finally, so the tests that follow in the shared program do not connect by
            ' themselves.
            Settings.AutoConnectOnStartup = False
        End Try
    End Sub

    <Fact>
    Public Sub DialingATypedNumberConnectsThenOriginatesTheCleanedNumber()
        ' The single regex rule removes every character that is not a digit, so "(020) 555-0101"
        ' becomes "0205550101", the Exten the test waits for.
        UseAccount(Sub(a) a.CleaningRows = {New ADAT.SettingsNumberCleaningRegex With {.Search = "[^0-9]", .Replace = "", .isRegex = True}})
        Disconnect()
        ' The collection is read later with Any and First inside waits, so originates that arrive
        ' after this point are seen too.
        Dim sent = Originates()
        ' The program is disconnected here, so this click has to connect first before the
        ' originate can be sent.
        OnUi(Sub()
                 Field(Of TextBox)(MainForm(), "_tbPhoneNumber").Text = "(020) 555-0101"
                 Field(Of Button)(MainForm(), "_btnOriginate").PerformClick()
             End Sub)
        WaitFor(Function() sent.Any(Function(e) e.Exten = "0205550101"))
        Dim o = sent.First(Function(e) e.Exten = "0205550101")
        ' Substring(0, 8) keeps exactly "SIP/201-" and drops the per-call suffix of the channel;
        ' the caller ID name is "ADAT: " plus the cleaned number.
        Assert.Equal({"SIP/201-", "from-internal", "ADAT: 0205550101"}, {o.Channel.Substring(0, 8), o.Context, o.CallerIdName})
    End Sub

    ''' <summary>
    ''' Each case types or passes its number by a different route; all of them must send an
    ''' originate for that number from the account's own channel.
    ''' </summary>
    <Theory>
    <InlineData("menu text box", "0205550102")>
    <InlineData("Enter in the opened menu's box", "0205550103")>
    <InlineData("second launch", "0201234567")>
    <InlineData("flash panel", "202")>
    Public Sub EachWayOfDiallingOriginatesTheNumber(way As String, number As String)
        ' Monitor also resets the account; the row for 202 is what the "flash panel" case clicks,
        ' so that case expects 202 as the dialled number.
        Dim row = Monitor("202")
        Connect()
        Dim sent = Originates()
        OnUi(Sub()
                 Dim box = Field(Of ToolStripTextBox)(MainForm(), "_cbDialToolStripTextBox")
                 box.Text = number
                 Select Case way
                     ' ChrW(13) is the carriage return that the Enter key produces as a key press.
                     Case "menu text box" : Invoke(box, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                     Case "Enter in the opened menu's box"
                         ' The tray menu is opened and its box selected first, so Enter arrives as
                         ' a dialog key in an open menu rather than as a key press.
                         Field(Of ContextMenuStrip)(MainForm(), "_cmIconMenuStrip").Show(0, 0)
                         box.Select()
                         Invoke(box, "ProcessDialogKey", Keys.Enter)
                     Case "second launch" : MainForm().StartupADAT(New ObjectModel.ReadOnlyCollection(Of String)({"callto://" & number & "/"}), False)
                     ' Any other way clicks the name label of the monitored row, which dials that
                     ' row's extension.
                     Case Else : Invoke(Field(Of Label)(row, "_lblName"), "OnClick", EventArgs.Empty)
                 End Select
             End Sub)
        ' The channel prefix proves the call was started from extension 201, not just that some
        ' originate named the number.
        WaitFor(Function() sent.Any(Function(e) e.Exten = number AndAlso e.Channel.StartsWith("SIP/201-")))
    End Sub

    <Fact>
    Public Sub AnOutgoingCallShowsABalloon()
        UseAccount()
        Connect()
        OnUi(Sub() Manager.SetupCall("0205550103"))
        ' The balloon text joins the caller ID name set by the originate ("ADAT: " plus the
        ' number) with the own extension in angle brackets.
        WaitFor(Function() Balloon("Outgoing call: ADAT: 0205550103 <201>") IsNot Nothing)
    End Sub

    <Fact>
    Public Sub AnIncomingCallShowsABalloonWhoseClickRunsTheRingClickEvent()
        ' The URI is the command that the event runs; its runs show up as lines in the file, which
        ' Lines reads back.
        Dim file As String = Nothing, uri = Recorder(file)
        ' On a balloon click during a ring, %%OA%% and %%OANAME%% are filled with the caller's
        ' number and name, here 300 and Bob.
        UseAccount(Sub(a) a.EventCatchList.Add(New ADAT.UserAttachedEventDefinition(uri & " clicked %%OA%% %%OANAME%%", OnBalloonClickOnRing)))
        Connect()
        CallFrom300("201", "Bob")
        WaitFor(Function() Balloon("Incoming call: Bob <300>") IsNot Nothing)
        ' Clicking the label inside the balloon is what runs the OnBalloonClickOnRing event.
        OnUi(Sub() Invoke(Field(Of Label)(Balloon("Incoming call: Bob <300>"), "_lblMessage"), "OnClick", EventArgs.Empty))
        WaitFor(Function() Lines(file).Contains("clicked 300 Bob"))
    End Sub

    <Fact>
    Public Sub UserEventsRunWithTheirPlaceholdersFilled()
        ' Two recorder files keep the time placeholders apart from the others, and opened collects
        ' what is handed to the desktop to open.
        Dim file As String = Nothing, uri = Recorder(file), opened = XdgOpenRecorder(), timeFile As String = Nothing, timeUri = Recorder(timeFile)
        ' The http entry is opened rather than run, so it ends up among the opened lines and not
        ' in file; the others are commands writing to file.
        UseAccount(Sub(a) a.EventCatchList.AddRange({
            New ADAT.UserAttachedEventDefinition(uri & " connected %%DA%%.", OnAccountConnected),
            New ADAT.UserAttachedEventDefinition(uri & " ring %%OA%% %%OANAME%% %%DA%%", OnRing),
            New ADAT.UserAttachedEventDefinition("http://127.0.0.1:8080/crm?caller=%%CALLERID%%", OnRing),
            New ADAT.UserAttachedEventDefinition(uri & " answer %%CALLERID%% %%OWNID%%", OnAnswered),
            New ADAT.UserAttachedEventDefinition(uri & " hangup %%OA%% %%DA%%", OnHangup),
            New ADAT.UserAttachedEventDefinition(timeUri & " %%d%% %%M%% %%m%% %%s%% %%dd%% %%MM%% %%mm%% %%ss%%", OnHangup)}))
        ' Connecting again after the event list changed makes OnAccountConnected fire with the new
        ' list.
        Disconnect()
        Connect()
        CallFrom300("201", "Carol")
        ' Four lines for the four command events in file, one URL opened and one time line;
        ' waiting on the counts avoids reading a half-written result.
        WaitFor(Function() Lines(file).Length = 4 AndAlso Lines(opened).Length = 1 AndAlso Lines(timeFile).Length = 1)
        ' %%DA%% is empty on connect, giving "connected ."; the caller is 300 and the own
        ' extension 201 for ring, answer and hangup.
        Assert.Equal({"connected .", "ring 300 Carol 201", "answer 300 201", "hangup 300 201"}, Lines(file))
        Assert.Equal({"http://127.0.0.1:8080/crm?caller=300"}, Lines(opened))
        ' The one-letter day, month, minute and second are the numbers without a leading zero.
        Dim time = Lines(timeFile)(0).Split(" "c)
        ' For example day 5, month 3, minute 7, second 9 give "5 3 7 9 05 03 07 09"; padding the
        ' first four to two digits must give the last four.
        Assert.Equal(time.Skip(4), time.Take(4).Select(Function(x) x.PadLeft(2, "0"c)))
    End Sub

    ''' <summary>
    ''' Two connect rules, "#PAUSE" and "#unpause", must each send one QueuePause action to the
    ''' server the account is pointed at.
    ''' </summary>
    <Fact>
    Public Sub PauseAndUnpauseRulesSendQueuePause()
        Disconnect()
        ' Recording returns the port of a server that records the AMI actions it receives; the
        ' account is pointed there instead of the usual one.
        Dim port As Integer, actions = Recording(port)
        UseAccount(Sub(a)
                       a.Port = port
                       a.EventCatchList.AddRange({New ADAT.UserAttachedEventDefinition("#PAUSE", OnAccountConnected),
                                                  New ADAT.UserAttachedEventDefinition("#unpause", OnAccountConnected)})
                   End Sub)
        ClickMenu("_ConnectToolStripMenuItem")
        ' A lambda, so each call reads the actions recorded so far and the wait sees new ones.
        Dim pauses = Function() actions.Where(Function(h) h("Action") = "QueuePause").ToArray()
        WaitFor(Function() pauses().Length = 2)
        ' Paused is "true" for the #PAUSE rule and "false" for #unpause, in the order the rules
        ' are listed.
        Assert.Equal({"true", "false"}, pauses().Select(Function(h) h("Paused")))
        ' Both actions name the own extension as a Local channel in the from-internal context.
        Assert.All(pauses(), Sub(h) Assert.Equal("local/201@from-internal/n", h("Interface")))
        ' Drops the connection to the recording server so later tests start disconnected.
        Disconnect()
    End Sub

    ''' <summary>The row follows the call (idle, ringing, in call, idle); showing the minimised (or hidden at start) bar again, as a tray click does, leaves that state.</summary>
    <Fact>
    Public Sub TheFlashPanelShowsAMonitoredExtensionAndFollowsItsCalls()
        Dim row = Monitor("300")
        ' Reconnecting makes the new monitored extension take effect.
        Disconnect()
        Connect()
        ' Icon 3 (idle) first; during the call from 300 the row must pass through 2 (ringing) and
        ' 0 (in call) and come back to 3.
        WaitFor(Function() ShowsIcon(row, 3))
        CallFrom300("201", "Dave")
        WaitFor(Function() ShowsIcon(row, 2))
        WaitFor(Function() ShowsIcon(row, 0))
        WaitFor(Function() ShowsIcon(row, 3))
        ' Mono leaves the minimised form out of OpenForms, so MainForm() is not asked meanwhile.
        Dim form = MainForm(), m = Manager
        ' The form is hidden and then shown again the way a tray click does, so the panel has to
        ' come back with its row.
        form.Invoke(Sub() form.showThisForm(False))
        form.Invoke(Sub() m.ShowADAT())
        OnUi(Sub() Application.DoEvents())
        Dim rows = Field(Of ListView)(Field(Of ADAT.frmFlashPanel)(m, "_mPanelFlash"), "_ListView1").Controls
        ' The same row object must still be in the panel's list and still show idle after the form
        ' is shown again.
        Assert.True(OnUi(Function() rows.Contains(row)) AndAlso ShowsIcon(row, 3))
    End Sub

    <Fact>
    Public Sub TheTrayIconRingsThenShowsTheCallThenConnectedAgain()
        UseAccount()
        Connect()
        CallFrom300("201", "Dave")
        ' While the phone rings, the tray manager's ringer timer runs; after that the icon must
        ' show the call and then go back to connected.
        WaitFor(Function() Field(Of Timers.Timer)(Field(Of Object)(Manager, "_adatTrayIcon"), "_m_ringertimer").Enabled)
        WaitFor(Function() TrayShows("InCallIcon"))
        WaitFor(Function() TrayShows("ConnectedIcon"))
    End Sub

    <Fact>
    Public Sub AnOriginateLandsInTheCallLogWithItsDialStatesAndHangup()
        UseAccount()
        Connect()
        Dim sent = Originates()
        OnUi(Sub() Manager.SetupCall("0205550104"))
        WaitFor(Function() sent.Any(Function(e) e.Exten = "0205550104"))
        ' The originate's UniqueId is the key that the call log rows for this call are found by.
        Dim id = sent.First(Function(e) e.Exten = "0205550104").UniqueId
        ' ORDER BY ID returns the states in the order they were written, so the check below also
        ' covers their order.
        Dim states = Function() Query("SELECT ChannelState FROM StateChanges WHERE uniqueid = '" & id & "' ORDER BY ID").Select(Function(r) CStr(r(0))).ToArray()
        WaitFor(Function() states().Contains("hangup"))
        ' Exactly these three states: the channel rings, is answered and hangs up, with nothing
        ' else logged for this call.
        Assert.Equal({"Ringing", "Up", "hangup"}, states())
        ' The originate (its ActionID replaced by the call's id), the originate response and the dial.
        Dim calls = Query("SELECT CallTo, Channel, calldirection FROM LoggedCalls WHERE '" & id & "' IN (callid, destinationid) ORDER BY ID")
        Assert.Equal(3, calls.Length)
        ' The originate's row holds the dialled number and the own channel without any per-call
        ' suffix.
        Assert.Equal({"0205550104", "SIP/201"}, {CStr(calls(0)(0)), CStr(calls(0)(1))})
        ' The dial's row holds the outgoing channel to the number, with the per-call suffix that
        ' follows the dash.
        Assert.StartsWith("SIP/0205550104-", CStr(calls(2)(0)))
        ' The database returns this column as a Long, so 0 is compared as 0L.
        Assert.Equal(0L, calls(2)(2))
    End Sub

    Private Function Query(sql As String) As DataRow()
        ' Runs the SQL through the data layer of the manager's own call logger and returns the
        ' rows of the first table of the result.
        Return Field(Of ADAT.CallLogger)(Manager, "_adatCallLogger").DataLayer.executeQuery(sql, True).Tables(0).Select()
    End Function

    Private Function Balloon(text As String) As Control
        Dim messages = Field(Of ADAT.frmMessaging)(Manager, "_mFormMessaging")
        ' Looks for a balloon whose message label matches the text exactly; Nothing when none is
        ' shown yet, which is what the callers poll on.
        Return OnUi(Function() Field(Of Panel)(messages, "_pnlInfoMessages").Controls.Cast(Of Control)().
            FirstOrDefault(Function(m) Field(Of Label)(m, "_lblMessage").Text = text))
    End Function

    ''' <summary>Makes the extension the account's one monitored extension; returns its flash panel row.</summary>
    Private Function Monitor(extension As String) As ADAT.FlashPanelContact
        ' One entry only, so Single below holds once LoadData has rebuilt the panel, and throws if
        ' the panel shows any other number of rows.
        UseAccount(Sub(a) a.MonitoringExtensions = {New ADAT.SettingsMonitoringExtension With {.Name = "X", .Extension = extension}})
        Dim panel = Field(Of ADAT.frmFlashPanel)(Manager, "_mPanelFlash")
        Return OnUi(Function()
                        panel.LoadData()
                        Return Field(Of ListView)(panel, "_ListView1").Controls.OfType(Of ADAT.FlashPanelContact)().Single()
                    End Function)
    End Function

    ''' <summary>True when the row shows status icon i (3 idle, 2 ringing, 0 in call; told apart by colour).</summary>
    Private Function ShowsIcon(row As ADAT.FlashPanelContact, i As Integer) As Boolean
        ' The pixel at (8, 8) of the shown image is compared with the same pixel of status icon i;
        ' the icons differ in colour there, so one pixel tells them apart.
        Return OnUi(Function() CType(Field(Of PictureBox)(row, "_PictureBox1").Image, Drawing.Bitmap).GetPixel(8, 8) =
                        CType(Field(Of ImageList)(row, "m_statusicons").Images(i), Drawing.Bitmap).GetPixel(8, 8))
    End Function
End Class

''' <summary>The rules the call jobs rest on: channel matching, call direction, number cleaning.</summary>
<Collection("Program")>
Public Class CallRuleTests
    ''' <summary>
    ''' A bare extension matches any technology ("SIP/", "PJSIP/") and the bare "201", but not
    ''' "SIP/2010-x", whose number only begins with 201; "SIP/201" limits the technology,
    ''' "SIP|IAX2/201" lists several, and an empty channel never matches.
    ''' </summary>
    <Theory>
    <InlineData("201", "SIP/201-00000001", True)>
    <InlineData("201", "PJSIP/201-x", True)>
    <InlineData("201", "201", True)>
    <InlineData("201", "SIP/2010-x", False)>
    <InlineData("SIP/201", "SIP/201-1", True)>
    <InlineData("SIP/201", "IAX2/201-1", False)>
    <InlineData("SIP|IAX2/201", "IAX2/201-1", True)>
    <InlineData("SIP|IAX2/201", "PJSIP/201-1", False)>
    <InlineData("201", "", False)>
    Public Sub AnExtensionMatchesOnlyItsOwnChannels(extension As String, channel As String, matches As Boolean)
        ' Invoke calls the non-public isAboutExtension by name on a new filter.
        Assert.Equal(matches, Invoke(New ADAT.ADATEventFilter, "isAboutExtension", extension, channel))
    End Sub

    ''' <summary>
    ''' With the own extension as the Dial destination the call is incoming, as the source outgoing,
    ''' and as both incoming; Newstate "Ringing" is in, "Ring" out, "Down" undefined.
    ''' </summary>
    <Theory>
    <InlineData("Dial", "SIP/300-1", "SIP/201-2", StateManager.CallDirection.callIn)>
    <InlineData("Dial", "SIP/201-1", "SIP/300-2", StateManager.CallDirection.callOut)>
    <InlineData("Dial", "SIP/201-1", "SIP/201-2", StateManager.CallDirection.callIn)>
    <InlineData("Newstate", "SIP/201-3", "Ringing", StateManager.CallDirection.callIn)>
    <InlineData("Newstate", "SIP/201-3", "Ring", StateManager.CallDirection.callOut)>
    <InlineData("Newstate", "SIP/201-3", "Down", StateManager.CallDirection.undefined)>
    Public Sub TheDirectionOfAnOwnCallFollowsItsEvent(kind As String, channel As String, other As String, direction As StateManager.CallDirection)
        UseAccount()
        ' A new state manager over the program's call logger, so only this test's handler hears
        ' its events.
        Dim states As New ADAT.ADATStateManager(Field(Of ADAT.CallLogger)(Manager, "_adatCallLogger"))
        Dim seen As New List(Of StateManager.CallDirection)
        AddHandler states.OwnExtensionStateChanged, Sub(s, e) seen.Add(e.CallDirection)
        ' A new GUID for each case, so every event carries a call id that no earlier case used.
        Dim source As New ManagerConnection("127.0.0.1", AmiPort, AmiUser, AmiSecret), id = Guid.NewGuid().ToString()
        If kind = "Dial" Then
            Invoke(states, "Monitoring_Dial", Nothing, New [Event].DialEvent With {.Source = source, .Channel = channel, .Destination = other, .UniqueId = id})
        Else
            Invoke(states, "Monitoring_NewState", Nothing, New [Event].NewStateEvent With {.Source = source, .Channel = channel, .ChannelStateDesc = other, .UniqueId = id})
        End If
        ' Single also checks that each event raised exactly one OwnExtensionStateChanged.
        Assert.Equal(CInt(direction), CInt(seen.Single()))
    End Sub

    ''' <summary>
    ''' Rules run in their order: "+31 (0)20 1234567" loses "(0)", gets "+31" replaced by "0", then
    ''' loses every non-digit, giving "0201234567"; an empty plain pattern and the bad regex "(["
    ''' leave the number as it was.
    ''' </summary>
    <Theory>
    <InlineData("+31201234567", "0201234567", "P|+31|0")>
    <InlineData("(020) 123-45 67", "0201234567", "R|[^0-9+]|")>
    <InlineData("020-1234567", "0201234567", "P|-|")>
    <InlineData("+31 (0)20 1234567", "0201234567", "R|\(0\)|", "P|+31|0", "R|\D|")>
    <InlineData("0201234567", "0201234567", "P||9")>
    <InlineData("020 123", "020 123", "R|([|")>
    Public Sub TheDialTransformRulesCleanTheNumberInTheirOrder(number As String, cleaned As String, ParamArray rules As String())
        ' An empty Replace cell is saved as Nothing, as the account page does.
        UseAccount(Sub(a) a.CleaningRows = rules.Select(Function(r) r.Split({"|"c}, 3)).Select(Function(p) _
            New ADAT.SettingsNumberCleaningRegex With {.isRegex = p(0) = "R", .Search = p(1), .Replace = If(p(2) = "", Nothing, p(2))}).ToArray())
        ' Each rule reads "R|search|replace" for a regex or "P|search|replace" for plain text;
        ' Split with a limit of 3 leaves any further bar in the replace part.
        Assert.Equal(cleaned, OnUi(Function() Invoke(Manager, "CleanPhoneNumber", number)))
    End Sub
End Class
