Imports System.Reflection

''' <summary>Jobs A4 (hotkey), A7 (dial bar), E3 (debug console), E4 (About), E5 (tray icon), E7 (logging).</summary>
<Collection("Program")>
Public Class BarTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so these fields are read afresh each time: the
    ''' running form, then its manager, hotkey object and number box, taken by private field name
    ''' through Field.
    ''' </summary>
    Private ReadOnly form As ADAT.frmADAT = TheProgram.Start()
    Private ReadOnly manager As ADAT.ADATManager = Field(Of ADAT.ADATManager)(form, "_Manager")
    Private ReadOnly hk As TTT.WindowsControls.Hotkey = Field(Of TTT.WindowsControls.Hotkey)(manager, "_TTTHotKey")
    Private ReadOnly tb As TextBox = Field(Of TextBox)(form, "_tbPhoneNumber")

    ''' <summary>On the form's thread, also while the bar is hidden (OnUi is not).</summary>
    Private Function Ui(Of T)(f As Func(Of T)) As T
        ' Invoke runs the delegate on the form's thread, waits for it and returns its result as
        ' Object, hence the cast to T.
        Return CType(form.Invoke(f), T)
    End Function

    Private Sub Ui(a As Action)
        form.Invoke(a)
    End Sub

    Private Shared Sub Raise(target As Object, name As String, e As EventArgs)
        ' Calls the protected On… method of that name directly, so the control's own handling runs
        ' as if the event had come from the user.
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>Saves the changed settings as the Settings window does: the program reinitialises.</summary>
    Private Shared Sub Reinit()
        ' The reinit flag is set only around this one Save and cleared right after, so a later
        ' Save made by another test just stores values.
        OnUi(Sub()
                 Settings.SettingsChangeRequiresReinit = True
                 Settings.Save()
                 Settings.SettingsChangeRequiresReinit = False
             End Sub)
    End Sub

    ''' <summary>
    ''' All four parts are written before the single Reinit, so the program re-reads one complete
    ''' combination.
    ''' </summary>
    Private Shared Sub SetHotkey(key As Keys, ctrl As Boolean, alt As Boolean, shift As Boolean)
        Settings.HotkeyKey = key
        Settings.HotkeyCtrl = ctrl
        Settings.HotkeyAlt = alt
        Settings.HotkeyShift = shift
        Reinit()
    End Sub

    ''' <summary>Visible, and mapped on the X display (Mono's own window record).</summary>
    Private Function Shown() As Boolean
        ' Visible alone can be True while the X window is unmapped, so Mono's internal Hwnd record
        ' is looked up by handle and its Mapped read late-bound; this works only on Mono's
        ' System.Windows.Forms.
        Return Ui(Function() form.Visible AndAlso CBool(Type.GetType("System.Windows.Forms.Hwnd, System.Windows.Forms").GetMethod("ObjectFromHandle").Invoke(Nothing, {form.Handle}).Mapped))
    End Function

    ''' <summary>
    ''' Direct libX11 calls: one turns a keysym into the display's keycode, the other delivers a
    ''' hand-built event to a window.
    ''' </summary>
    Private Declare Function XKeysymToKeycode Lib "libX11" (display As IntPtr, keysym As IntPtr) As Byte
    Private Declare Function XSendEvent Lib "libX11" (display As IntPtr, window As IntPtr, propagate As Boolean, mask As IntPtr, e As Long()) As Integer

    ''' <summary>Presses the keys (X keysyms) together on the bar's X window, as a user's key presses reach the program.</summary>
    Private Sub PressKeys(ParamArray keysyms As Integer())
        ' A separate display connection only for sending the events; it is closed after the last
        ' one.
        Dim display = ADAT.NativeMethods.XOpenDisplay(IntPtr.Zero)
        Dim window = Ui(Function() form.Handle)
        ' KeyPress (2, mask 1) of each key, then KeyRelease (3, mask 2) in reverse. An XKeyEvent in
        ' longs: type, serial, send_event, display, window, root, subwindow, time, x y, x_root y_root,
        ' state keycode, same_screen.
        For Each type In {2, 3}
            ' Keys are pressed in the given order and released in reverse, so the modifiers are
            ' still down when the last key goes down and up.
            For Each sym In If(type = 2, keysyms, keysyms.Reverse())
                ' 24 longs give the 192 bytes of an XEvent. State and keycode share index 10,
                ' keycode in the upper 32 bits, with state 0, so modifier state comes only from
                ' the modifier keys sent before. Index 11 sets same_screen.
                Dim e(23) As Long
                e(0) = type : e(3) = display.ToInt64() : e(4) = window.ToInt64() : e(10) = CLng(XKeysymToKeycode(display, sym)) << 32 : e(11) = 1
                ' The event mask is type − 1: 1 (KeyPressMask) for KeyPress 2, 2 (KeyReleaseMask)
                ' for KeyRelease 3.
                XSendEvent(display, window, True, type - 1, e)
            Next
        Next
        ADAT.NativeMethods.XCloseDisplay(display)
    End Sub

    <Fact>
    Public Sub HotkeyFollowsTheSettingsAndShowsOrDialsTheSelection()
        ' Control_L, Alt_L, F9
        Dim press = Sub() PressKeys(&HFFE3, &HFFE9, &HFFC6)
        ' Starts from Alt+C, the combination the Finally block sets back.
        Assert.True(hk.Registered AndAlso hk.Hotkey.key = Keys.C AndAlso hk.Hotkey.ModifierAlt)
        Dim dialled As String = Nothing
        Dim phone = TheProgram.Phone()
        AddHandler phone.OriginateResponse, Sub(s, e) dialled = e.Exten
        Try
            ' Ctrl+Alt+F9, the same three keys that press sends.
            SetHotkey(Keys.F9, True, True, False)
            Assert.True(hk.Registered AndAlso hk.Hotkey.key = Keys.F9 AndAlso hk.Hotkey.ModifierControl)
            ' The clipboard stands in for another program's selection.
            OnUi(Sub() Clipboard.SetText("0612345"))
            ' Hidden first, so showing the bar is the hotkey's doing.
            Ui(Sub() manager.HideADAT())
            press()
            WaitFor(Function() Shown() AndAlso Ui(Function() tb.Text) = "0612345")
            ' CleanPhoneNumber fails without a Dial Transform row (job A1).
            Dim a = ADAT.SettingsAccountWrapper.getAccount(0)
            a.CleaningRows = {New ADAT.SettingsNumberCleaningRegex With {.Search = " ", .Replace = ""}}
            ADAT.SettingsAccountWrapper.saveAccount(a)
            OnUi(Sub() manager.connect())
            WaitFor(Function() manager.isConnected())
            ' With direct dial on, the same key press dials the clipboard text instead of just
            ' showing it.
            Settings.HotkeyDirectDial = True
            OnUi(Sub() Clipboard.SetText("06 99"))
            press()
            WaitFor(Function() dialled = "0699")
        Finally
            ' Undone in reverse: disconnect, drop the second connection, then direct dial and the
            ' hotkey, so later tests find Alt+C and no call.
            OnUi(Sub() manager.disconnect())
            phone.Logoff()
            Settings.HotkeyDirectDial = False
            SetHotkey(Keys.C, False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Rows: F9 with Shift is valid; C without modifiers is not; ShiftKey is itself a modifier;
    ''' None is no key even with Ctrl and Alt.
    ''' </summary>
    <Theory>
    <InlineData(Keys.F9, False, False, True, True)>
    <InlineData(Keys.C, False, False, False, False)>
    <InlineData(Keys.ShiftKey, False, False, True, False)>
    <InlineData(Keys.None, True, True, False, False)>
    Public Sub OnlyAValidHotkeyIsRegistered(key As Keys, ctrl As Boolean, alt As Boolean, shift As Boolean, registered As Boolean)
        Try
            SetHotkey(key, ctrl, alt, shift)
            Assert.Equal(registered, hk.Registered)
        Finally
            SetHotkey(Keys.C, False, True, False)
        End Try
        ' Restoring Alt+C must register again, whatever the row left behind.
        Assert.True(hk.Registered)
    End Sub

    <Fact>
    Public Sub DialBarTakesDroppedTextEscapesSavesItsPlaceAndFadesOffFocus()
        ' The "System.String" format holds the dropped number as plain text; Effect starts as None
        ' so the assertion shows the drag handlers set it.
        Dim drag As New DragEventArgs(New DataObject("System.String", "0612345"), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Dim escape = Sub() OnUi(Sub() Raise(tb, "OnKeyDown", New KeyEventArgs(Keys.Escape)))
        Try
            OnUi(Sub()
                     tb.Clear()
                     ' DragOver comes first, as in a real drag, and sets the effect that DragDrop
                     ' then follows.
                     Raise(tb, "OnDragOver", drag)
                     Raise(tb, "OnDragDrop", drag)
                 End Sub)
            Assert.True(drag.Effect = DragDropEffects.Move AndAlso OnUi(Function() tb.Text) = "0612345")
            ' Escape clears the box, and on an empty box hides the bar.
            escape()
            Assert.True(Shown() AndAlso OnUi(Function() tb.Text) = "")
            ' The box is now empty, so this second Escape hides the bar.
            escape()
            Assert.False(Shown())
            Ui(Sub() manager.ShowADAT())
            ' Letting go of the dragged bar saves its place.
            OnUi(Sub()
                     form.Location = New Drawing.Point(200, 300)
                     ' The mouse-up on the base panel is what stores the position; a new
                     ' MySettings reads the stored value, not the form's location.
                     Raise(form.pnlADATbase, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                 End Sub)
            Assert.Equal(New Drawing.Point(200, 300), New ADAT.My.MySettings().MainformPosition)
            Settings.OpacityFocus = 60
            Settings.OpacityNonFocus = 50
            Reinit()
            ' 60 and 50 percent give 0.6 and 0.5; which applies depends on whether the form is
            ' active, compared to two decimal places.
            Assert.Equal(If(OnUi(Function() Windows.Forms.Form.ActiveForm Is form), 0.6, 0.5), OnUi(Function() form.Opacity), 2)
        Finally
            Ui(Sub() manager.ShowADAT())
            Settings.OpacityFocus = 100
            Settings.OpacityNonFocus = 80
            ' An empty point restores the default corner placement at the Reinit below.
            Settings.MainformPosition = Drawing.Point.Empty
            Reinit()
        End Try
    End Sub

    ''' <summary>A stored position on a screen is used; (0,0) or one on no screen puts the whole bar in the working area's bottom-right corner.</summary>
    <Theory>
    <InlineData(200, 300, False)>
    <InlineData(0, 0, True)>
    <InlineData(5000, 5000, True)>
    Public Sub StoredPositionIsUsedOnlyOnAScreen(x As Integer, y As Integer, isDefault As Boolean)
        Dim area = Screen.PrimaryScreen.WorkingArea
        Settings.MainformPosition = New Drawing.Point(x, y)
        ' setConfigLocation places the form from the stored point; the stored point is reset and
        ' the form placed again before asserting, so a failure leaves the default place behind.
        Dim placed = OnUi(Function()
                              form.setConfigLocation()
                              Return form.Location
                          End Function)
        Settings.MainformPosition = Drawing.Point.Empty
        OnUi(Sub() form.setConfigLocation())
        ' Default: the bar's bottom-right at the working area's bottom-right, e.g. a 1024×768 area
        ' and a 300×40 bar give (724, 728).
        Assert.Equal(If(isDefault, New Drawing.Point(area.Right - form.Width, area.Bottom - form.Height), New Drawing.Point(x, y)), placed)
    End Sub

    <Fact>
    Public Sub TrayIconShowsTheHiddenOrMinimisedBar()
        Dim icon = Field(Of NotifyIcon)(Field(Of ADAT.TrayManager)(manager, "_adatTrayIcon"), "_newNotifier")
        ' Hidden by Escape, or minimised (the Resize handler's call; Xvfb has no window manager).
        For Each hide As Action In {Sub() manager.HideADAT(), Sub() form.showThisForm(False)}
            Ui(hide)
            ' Both ways must leave the bar not shown or off the taskbar.
            Assert.False(Shown() AndAlso Ui(Function() form.ShowInTaskbar))
            ' A mouse move comes before the click, as when the user points at the icon.
            Ui(Sub() Raise(icon, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)))
            Ui(Sub() Raise(icon, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            Assert.True(Shown() AndAlso Ui(Function() form.ShowInTaskbar))
        Next
    End Sub

    <Fact>
    Public Sub DebugConsoleShowsWhatTheOnScreenLoggerWrote()
        ' The Debug menu item is hidden until the console is opened through the manager.
        Assert.False(OnUi(Function() Field(Of ToolStripMenuItem)(form, "_DebugToolStripMenuItem").Available))
        OnUi(Sub() manager.showDebug())
        Dim console = Field(Of ADAT.frmDebugConsole)(manager, "mFormHistoryDebug")
        ' Exported only if the console shows its debug tab, otherwise "not shown", which the
        ' pattern below cannot match.
        Dim text = OnUi(Function() If(console.Visible AndAlso console.tcTabs.SelectedTab Is console.tpDebug, console.ExportDebug(), "not shown"))
        OnUi(Sub() console.Close())
        Assert.Matches("\[Onscreen Debug\] [-0-9]+ [:0-9]+: Initializing LogSystem \(errorlevel: ""Information""\)", text)
    End Sub

    <Fact>
    Public Sub AboutShowsVersionCompanyAndLinkOfTheAssembly()
        Dim asm = GetType(ADAT.frmADAT).Assembly
        Dim company = asm.GetCustomAttribute(Of AssemblyCompanyAttribute)().Company
        OnUi(Sub() Field(Of ToolStripMenuItem)(form, "_AboutToolStripMenuItem").PerformClick())
        Dim about = Field(Of ADAT.frmAbout)(manager, "mFormAbout")
        Dim shown = OnUi(Function() String.Join("|", about.Visible, about.LabelVersion.Text, about.LabelCompanyName.Text, about.llCompanyLink.Text, about.llCompanyLink.Visible))
        OnUi(Sub() about.Close())
        ' Expected text built from the assembly itself: version, file product version, company,
        ' and the company's name plus " website" as link text.
        Assert.Equal(String.Join("|", True, String.Format("Version {0} ({1})", asm.GetName().Version, FileVersionInfo.GetVersionInfo(asm.Location).ProductVersion), company, company & " website", True), shown)
    End Sub

    ''' <summary>The event log where it works (Mono: MONO_EVENTLOG_TYPE names a folder), else the dated file in LogFileLocation or the user.config folder.</summary>
    <Theory>
    <InlineData("local:{0}", "")>
    <InlineData("unsupported", "logs")>
    <InlineData("unsupported", "")>
    Public Sub LoggingCanBeReadAfterwards(eventLogType As String, logFolder As String)
        Dim dir = IO.Path.Combine(DataFolder, Guid.NewGuid().ToString("N"))
        Dim message = "E7 " & Guid.NewGuid().ToString("N")
        ' "local:" plus a folder makes Mono's event log write files there; "unsupported" makes it
        ' fail, so the program's file log is used.
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", String.Format(eventLogType, dir))
        ' Empty means no set folder, so the file goes to the user.config folder found below.
        Settings.LogFileLocation = If(logFolder = "", "", IO.Path.Combine(dir, logFolder))
        Try
            Call New ADAT.ADATLogManager().WriteEntry(message)
            ' The user.config folder as ConfigurationManager reports it to the program.
            Dim folder = If(logFolder = "", CStr(GetType(ADAT.ADATFileLogger).GetProperty("LogFileFolder", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(New ADAT.ADATFileLogger())), Settings.LogFileLocation)
            ' The event log may nest its files, so all .log files under the folder are searched;
            ' otherwise one dated file, with month and day unpadded.
            Dim files = If(eventLogType.StartsWith("local"), IO.Directory.GetFiles(dir, "*.log", IO.SearchOption.AllDirectories), {IO.Path.Combine(folder, String.Format("ADAT_{0}_{1}_{2}.log", Now.Year, Now.Month, Now.Day))})
            Assert.Contains(files, Function(f) IO.File.ReadAllText(f).Contains(": " & message))
        Finally
            ' Cleared again, so later tests use the default event log and folder.
            Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", Nothing)
            Settings.LogFileLocation = ""
        End Try
    End Sub
End Class
