Imports System.Reflection
Imports ADAT
Imports Microsoft.Win32

''' <summary>
''' The settings window as "Settings..." opens it, its pages as frmConfiguration joins them, Save
''' &amp;&amp; close / Cancel, and the rules the stored settings rest on.
''' </summary>
<Collection("Program")>
Public Class SettingsTests
    Private Const Hidden = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' The non-public CleanPhoneNumber, looked up once and invoked on the current manager.
    ''' </summary>
    Private Shared ReadOnly Clean As MethodInfo = GetType(ADATManager).GetMethod("CleanPhoneNumber", Hidden)
    ''' <summary>
    ''' Set by Open; tests must open a page before clicking Save &amp; close or Cancel through it.
    ''' </summary>
    Private frm As frmConfiguration
    ''' <summary>
    ''' xUnit makes a new instance for each test, so this is account 1 as it stood before the test,
    ''' written back by RestoreAccount.
    ''' </summary>
    Private ReadOnly keep As SettingsAccount

    Public Sub New()
        TheProgram.Start()
        keep = SettingsAccountWrapper.getAccountByID(1)
    End Sub

    Private Shared ReadOnly Property Manager As ADATManager
        Get
            ' Read from the main form each time rather than kept in a field.
            Return Field(Of ADATManager)(MainForm(), "_Manager")
        End Get
    End Property

    ''' <summary>Opens the window as "Settings..." does and selects the page of the given type.</summary>
    Private Function Open(pageType As Type) As Control
        OnUi(Sub() Manager.showSettings())
        Dim f = Field(Of frmConfiguration)(Manager, "_mFormConfiguration")
        frm = f
        Return OnUi(Function()
                        Dim page = f.pnlSettings.Controls.Cast(Of Control)().First(Function(c) pageType.IsInstanceOfType(c))
                        ' The account page is listed under "Account"; every other page under its
                        ' own MenuDisplay text.
                        Dim text = If(TypeOf page Is cfsAccount, "Account", CType(page, ISettings).MenuDisplay)
                        ' Selecting the node is what shows the page; First throws when no node has
                        ' that text.
                        f.settingsMenu.SelectedNode = f.settingsMenu.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
                        Return page
                    End Function)
    End Function

    Private Function Open(Of T As Control)() As T
        Return CType(Open(GetType(T)), T)
    End Function

    Private Sub Click(b As Button)
        OnUi(Sub() b.PerformClick())
    End Sub

    Private Shared Function Balloon(title As String) As Boolean
        Dim messages = Field(Of frmMessaging)(Manager, "_mFormMessaging")
        ' Matches on the title only, and on part of it.
        Return OnUi(Function() messages.pnlInfoMessages.Controls.OfType(Of InformationMessage)().Any(Function(m) m.lblTitle.Text.Contains(title)))
    End Function

    Private Shared Function Reg(key As String, Optional name As String = "") As Object
        ' The ?. gives Nothing when the key does not exist; an empty name reads the key's default
        ' value.
        Return Registry.CurrentUser.OpenSubKey(key)?.GetValue(name)
    End Function

    Private Shared Sub SaveSettings(Optional apply As Action = Nothing)
        OnUi(Sub()
                 ' Applied and saved on the UI thread, so the change is on disk for the next part
                 ' of the test.
                 apply?.Invoke()
                 Settings.Save()
             End Sub)
    End Sub

    Private Sub RestoreAccount()
        SaveSettings(Sub() SettingsAccountWrapper.saveAccount(keep))
    End Sub

    <Fact>
    Public Sub SaveStoresAndReinitialisesCancelKeepsAndSaveWarningsShowAsBalloon()
        Dim before = Settings.DefaultBalloonTimeout
        ' Cancel is tried with before + 1 and saving with before + 2, so the stored value shows
        ' which one took effect.
        OnUi(Sub() Open(Of cfsBehavior)().nudDefaultBalloonTimeoutSetting.Value = before + 1)
        Click(frm.btnCancel)
        Assert.Equal(before, Settings.DefaultBalloonTimeout)
        OnUi(Sub() Open(Of cfsBehavior)().nudDefaultBalloonTimeoutSetting.Value = before + 2)
        Click(frm.btnSaveClose)
        Assert.Equal(before + 2, Settings.DefaultBalloonTimeout)
        WaitFor(Function() Balloon("Reinitialize"))

        ' The IE script cannot be written where a folder of its name stands.
        Dim script = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "iedial.htm")
        If IO.File.Exists(script) Then IO.File.Delete(script)
        ' A folder with the script's name makes writing the script fail, which must show up as a
        ' warning balloon instead of an exception.
        IO.Directory.CreateDirectory(script)
        Try
            OnUi(Sub() Open(Of cfsAccessibility)().cbIntegrateIE.Checked = True)
            Click(frm.btnSaveClose)
            WaitFor(Function() Balloon("Problem while saving settings"))
        Finally
            IO.Directory.Delete(script)
            SaveSettings(Sub() Settings.DefaultBalloonTimeout = before)
        End Try
    End Sub

    <Fact>
    Public Sub AccountPageSavesItsFieldsMonitoringOrderAndEvents()
        Dim page = Open(Of cfsAccount)()
        Try
            OnUi(Sub()
                     page.tbDescription.Text = "Desk"
                     page.tbContext.Text = "internal"
                     page.TabControl1.SelectedTab = page.tabMonitored
                     For Each ext In {"202", "203", "204"}
                         page.DataGridView1.Rows.Add("n" & ext, ext)
                     Next
                     ' Row 2 holds 204 and goes to the top, giving 204, 202, 203; row 1 is then
                     ' 202, and Button1 removes it, leaving 204, 203 as saved.
                     page.DataGridView1.Rows(2).Selected = True
                     page.btnMonExtSortTop.PerformClick()
                     page.DataGridView1.ClearSelection()
                     page.DataGridView1.Rows(1).Selected = True
                     page.Button1.PerformClick()
                     page.ECOnRingEnabled.Checked = True
                     page.ECOnRingURI.Text = "echo %%OA%%"
                 End Sub)
            Click(frm.btnSaveClose)
            Dim saved = SettingsAccountWrapper.getAccountByID(1)
            ' The extension is not edited on the page and must stay 201.
            Assert.Equal({"Desk", "internal", "201"}, {saved.Description, saved.Context, saved.Extension})
            Assert.Equal({"204", "203"}, saved.MonitoringExtensions.Select(Function(m) m.Extension))
            ' Exactly one enabled OnRing event is saved, with the URI typed on the page.
            Assert.Equal("echo %%OA%%", saved.EventCatchList.Single(Function(d) d.EventType = Enums.SettingsADATEventType.OnRing AndAlso d.Enabled).URI)
        Finally
            RestoreAccount()
        End Try
    End Sub

    <Fact>
    Public Sub DeleteThisAccountRemovesItAndTheWindowOffersABlankAccount()
        Try
            Click(Open(Of cfsAccount)().btnDelete)
            Click(frm.btnSaveClose)
            ' After saving, no account is left, and reopening the page offers a new one.
            Assert.Equal(0, SettingsAccountWrapper.getAccountsCount())
            Assert.True(Open(Of cfsAccount)().isNew)
            ' Cancelled so the blank account is not saved.
            Click(frm.btnCancel)
        Finally
            RestoreAccount()
        End Try
    End Sub

    <Fact>
    Public Sub DialTransformTemplateCleansTheDialledNumberAndABadRegexWarns()
        Dim page = Open(Of cfsAccount)()
        Try
            OnUi(Sub()
                     page.TabControl1.SelectedTab = page.tabDialTransform
                     page.btnClnNumTemplate.PerformClick()
                     page.DataGridView2.Rows.Add("[0-9", "", True)
                     page.DataGridView2.Rows(7).Selected = True
                     page.btnClnNumSortBottom.PerformClick()
                     ' Moved up and then to the top, the rule stays a regular expression.
                     page.btnClnNumSortUp.PerformClick()
                     page.btnClnNumSortTop.PerformClick()
                 End Sub)
            Click(frm.btnSaveClose)
            ' Even with the bad pattern among the rules, the template's rules still turn "+31
            ' (0)6-1234 5678" into "0612345678", and the bad one only warns.
            Assert.Equal("0612345678", OnUi(Function() Clean.Invoke(Manager, {"+31 (0)6-1234 5678"})))
            WaitFor(Function() Balloon("Problem cleaning phonenumber"))
        Finally
            RestoreAccount()
        End Try
    End Sub

    ''' <summary>Port 0 stands for the stand-in's; port 1 is closed. Any failed connect reads as Timeout.</summary>
    <Theory>
    <InlineData("127.0.0.1", 0, "ConnectionTestOK")>
    <InlineData("127.0.0.1", 1, "ConnectionTestTimeout")>
    <InlineData("0.0.0.0", 0, "ConnectionTestFailed")>
    Public Sub EditingServerOrPortShowsTheConnectionTest(server As String, port As Integer, picture As String)
        ' Port 0 in the cases means the AMI port the tests use.
        If port = 0 Then port = AmiPort
        ' The expected picture is told apart by the colour of its pixel at (5, 5).
        Dim expected = CType(ADAT.My.Resources.ResourceManager.GetObject(picture), Drawing.Bitmap).GetPixel(5, 5)
        Dim page = Open(Of cfsAccount)()
        OnUi(Sub()
                 page.nudPortNumber.Value = port
                 ' Clearing first makes the server text change even when it is already the wanted
                 ' one, so the page runs its connection test again.
                 page.tbServerName.Text = ""
                 page.tbServerName.Text = server
             End Sub)
        ' The ?. covers the time before the picture box has an image.
        WaitFor(Function() OnUi(Function() expected.Equals(CType(page.PictureBox1.Image, Drawing.Bitmap)?.GetPixel(5, 5))))
        ' Cancel leaves the account as it was.
        Click(frm.btnCancel)
    End Sub

    ''' <summary>In-process the handlers name this test host, which the page takes for another application's.</summary>
    <Fact>
    Public Sub StartWithWindowsCalltoAndTheIEScriptAreRegisteredAndRemoved()
        Dim script = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "iedial.htm")
        Const run = "Software\Microsoft\Windows\CurrentVersion\Run", ie = "Software\Microsoft\Internet Explorer\MenuExt\Dial with ADAT"
        Dim page = Open(Of cfsAccessibility)()
        Try
            OnUi(Sub()
                     page.cbAutoStartup.Checked = True
                     page.cbIntegrateIE.Checked = True
                     page.cbCalltoOnlyForMe.Checked = True
                 End Sub)
            Click(frm.btnSaveClose)
            ' Run holds an "ADAT" value with the assembly's location; the callto command and the
            ' IE script both name the running executable.
            Assert.Equal(GetType(ADATManager).Assembly.Location, Reg(run, "ADAT"))
            Assert.Contains(Application.ExecutablePath, CStr(Reg("Software\Classes\callto\shell\open\command")))
            ' The IE menu entry points at the script as a file URL with forward slashes.
            Assert.Equal("file:///" & script.Replace("\", "/"), Reg(ie))
            Assert.Contains("""" & Application.ExecutablePath & """", IO.File.ReadAllText(script))

            page = Open(Of cfsAccessibility)()
            OnUi(Sub()
                     Assert.True(page.cbAutoStartup.Checked AndAlso page.cbIntegrateIE.Checked)
                     page.cbAutoStartup.Checked = False
                     page.cbIntegrateIE.Checked = False
                 End Sub)
            Click(frm.btnSaveClose)
            ' Unchecking both boxes and saving removes the Run value and the whole IE menu key.
            Assert.Null(Reg(run, "ADAT"))
            Assert.Null(Registry.CurrentUser.OpenSubKey(ie))
        Finally
            ' Removing the callto handler must succeed and leave no callto key for the current
            ' user.
            Assert.True(RegistryEdit.CallTo_Remove(True))
            Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Classes\callto"))
            RegistryEdit.AutoRun_Remove_CurrentUser()
            RegistryEdit.IEContextMenu_Remove()
            IO.File.Delete(script)
        End Try
    End Sub

    <Fact>
    Public Sub HotkeyIsOffWhilePickingAndThePickedOneIsSavedAndRegistered()
        Dim hotkey = Field(Of TTT.WindowsControls.Hotkey)(Manager, "_TTTHotKey")
        Dim page = Open(Of cfsAccessibility)()
        Try
            ' Focusing the hotkey box must unregister the hotkey while a new one is picked.
            OnUi(Sub() frm.ActiveControl = page.hsbHotkey)
            Assert.False(hotkey.Registered)
            OnUi(Sub()
                     page.hsbHotkey.GetType().GetMethod("OnKeyDown", Hidden).Invoke(page.hsbHotkey, {New KeyEventArgs(Keys.D Or Keys.Control Or Keys.Shift)})
                     ' Leaving the box registers the picked combination again before anything is
                     ' saved.
                     frm.ActiveControl = frm.btnCancel
                 End Sub)
            Assert.True(hotkey.Registered)
            Click(frm.btnSaveClose)
            ' Keys.D is 68; a VB True is -1 as an Integer, so negating gives 1 for Ctrl and Shift
            ' and 0 for Alt.
            Assert.Equal({68, 1, 0, 1}, {Settings.HotkeyKey, -CInt(Settings.HotkeyCtrl), -CInt(Settings.HotkeyAlt), -CInt(Settings.HotkeyShift)})
            Assert.True(hotkey.Registered AndAlso hotkey.Hotkey.key = 68 AndAlso hotkey.Hotkey.ModifierControl)
        Finally
            SaveSettings(Sub()
                             ' Put back to key 67 with Alt alone.
                             Settings.HotkeyKey = 67 : Settings.HotkeyAlt = True : Settings.HotkeyCtrl = False : Settings.HotkeyShift = False
                         End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub AppearancePreviewsOpacityAndSavesTopmostPositionsAndTheDefaultSpot()
        Dim form = MainForm()
        ' Moved away first, so the reset button visibly brings the form to its default spot.
        OnUi(Sub() form.Location = New Drawing.Point(10, 10))
        Dim page = Open(Of cfsAppearance)()
        Dim tracks = {page.trackOpacityFocus, page.trackOpacityNonfocus, page.trackHorizontalPos, page.trackHorizontalPosMessages}
        Try
            OnUi(Sub()
                     For Each t In tracks
                         ' 40 plus the tab index gives each track bar its own value, so a setting
                         ' saved from the wrong bar would show.
                         t.Value = 40 + t.TabIndex
                         ' Raising Scroll makes the page apply the value as a preview, as dragging
                         ' the bar does.
                         GetType(TrackBar).GetMethod("OnScroll", Hidden).Invoke(t, {EventArgs.Empty})
                     Next
                     page.cbAlwaysOnTop.Checked = True
                     page.btnResetPosition.PerformClick()
                 End Sub)
            ' The opacity preview reaches the form before anything is saved.
            Assert.Equal(tracks(0).Value, form.OpacityOnFocus)
            Click(frm.btnSaveClose)
            Assert.Equal(tracks.Select(Function(t) t.Value),
                         {CInt(Settings.OpacityFocus), CInt(Settings.OpacityNonFocus), Settings.HorizontalPopupsPosition, Settings.HorizontalMessagesPosition})
            Assert.True(OnUi(Function() form.TopMost AndAlso form.Location = form.getDefaultPosition()))
        Finally
            SaveSettings(Sub()
                             Settings.OpacityFocus = 100 : Settings.OpacityNonFocus = 80 : Settings.AlwaysOnTopIfOpened = False
                             Settings.HorizontalPopupsPosition = 100 : Settings.HorizontalMessagesPosition = 100
                         End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' D12: with unsaved changes the link asks first. Cancel neither saves nor opens; Yes saves, then
    ''' hands the local user.config folder to the desktop (xdg-open under Mono).
    ''' </summary>
    <Fact>
    Public Sub ConfigurationLocationLinkOffersToSaveBeforeOpeningTheFolder()
        Dim before = Settings.DefaultBalloonTimeout, opened = XdgOpenRecorder()
        Try
            For Each answer In {"Cancel", "Yes"}
                OnUi(Sub() Open(Of cfsBehavior)().nudDefaultBalloonTimeoutSetting.Value = before + 1)
                ' The link shows a modal question that blocks the UI thread, so it is clicked from
                ' a separate task while the test thread answers the box.
                Dim link = Threading.Tasks.Task.Run(Sub() OnUi(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Hidden).Invoke(frm.lblConfigFile, {New LinkLabelLinkClickedEventArgs(Nothing, MouseButtons.Left)})))
                ClickMessageBox(answer)
                ' Up to 15 seconds for the click to finish once the box is answered.
                Assert.True(link.Wait(15000))
                ' Cancel keeps the old timeout; Yes saves before + 1.
                Assert.Equal(If(answer = "Yes", before + 1, before), Settings.DefaultBalloonTimeout)
            Next
            ' What was opened is the folder path, one line per open.
            WaitFor(Function() Lines(opened).Length > 0)
            ' The folder holds the user.config that Yes saved to.
            Dim saved = XDocument.Load(IO.Path.Combine(Lines(opened).Single(), "user.config")).Descendants("setting").Single(Function(s) s.Attribute("name").Value = "DefaultBalloonTimeout")
            Assert.Equal(CStr(before + 1), saved.Value.Trim())
        Finally
            ' Closes the window left open by the last round.
            Click(frm.btnCancel)
            SaveSettings(Sub() Settings.DefaultBalloonTimeout = before)
        End Try
    End Sub

    ''' <summary>Every box of the page is flipped (and the other radio button chosen), saved, and flipped back.</summary>
    <Theory>
    <InlineData(GetType(cfsBehavior), "AutoConnectOnCalling AutoReconnectOnFailure AutoConnectOnStartup AutoPickupOnDial PopupBLFonAcitivity")>
    <InlineData(GetType(cfsContacts), "ContactsImportFromOutlook ContactsImportURIenabled PhonebookDialOnClick PhonebookSuggestionsAbove")>
    <InlineData(GetType(cfsExperimental), "ShowHistoryWindow LogWindowShowIncomming LogWindowShowOutgoing OldVersionOriginate")>
    Public Sub EachOptionOfThePageIsSavedUnderItsSetting(pageType As Type, names As String)
        ' The stored value of each named setting before the page is touched.
        Dim before = names.Split(" "c).ToDictionary(Function(n) n, Function(n) CBool(Settings(n)))
        For Each round In {1, 2}
            OnUi(Sub() Flip(Open(pageType)))
            Click(frm.btnSaveClose)
            ' After the first round every setting is the opposite of its value before; after the
            ' second it is back to the value before.
            Assert.All(before, Sub(b) Assert.Equal(b.Value = (round = 2), CBool(Settings(b.Key))))
        Next
    End Sub

    Private Shared Sub Flip(parent As Control)
        ' Checks the first unchecked radio button among the direct children, so a pair of them
        ' switches to the other one each round.
        Dim radio = parent.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) Not r.Checked)
        If radio IsNot Nothing Then radio.Checked = True
        ' Every check box is toggled, and the walk goes down through all children so boxes inside
        ' groups and tabs are reached.
        For Each c As Control In parent.Controls
            If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = Not CType(c, CheckBox).Checked
            Flip(c)
        Next
    End Sub

    <Fact>
    Public Sub AccountXmlRoundTripKeepsEveryFieldAndTheOrderOfLists()
        Dim a As New SettingsAccount(7) With {.Server = "pbx", .Port = 5039, .Extension = "SIP/201", .Description = "d",
            .Username = "u", .Password = "p", .Context = "c",
            .MonitoringExtensions = {New SettingsMonitoringExtension With {.Extension = "2"}, New SettingsMonitoringExtension With {.Name = "a", .Extension = "1"}},
            .CleaningRows = {New SettingsNumberCleaningRegex With {.Search = "x", .Replace = "y", .isRegex = True}, New SettingsNumberCleaningRegex With {.Search = "-"}}}
        a.EventCatchList.Add(New UserAttachedEventDefinition("run", Enums.SettingsADATEventType.OnHangup, False))
        ' The account must serialize to exactly the same text after one round trip, the monitored
        ' list keeping its order 2, 1.
        Dim b = SettingsAccount.DeSerializeString(a.Serialize())
        Assert.Equal(a.Serialize(), b.Serialize())
        Assert.Equal({"2", "1"}, b.MonitoringExtensions.Select(Function(m) m.Extension))
        ' A string that is not a whole account reads back as Nothing.
        Assert.Null(SettingsAccount.DeSerializeString("<SettingsAccount"))
        ' A stored string that does not read back is passed over; the other accounts still load and save.
        SaveSettings(Sub() Settings.Accounts.Insert(0, "<SettingsAccount"))
        Try
            ' Account 1 is still found and saved as Changed despite the bad entry before it.
            Assert.Equal(SettingsAccountWrapper.AppliedActionType.Changed, SettingsAccountWrapper.saveAccount(SettingsAccountWrapper.getAccountByID(1)))
        Finally
            SaveSettings(Sub() Settings.Accounts.RemoveAt(0))
        End Try
    End Sub

    ''' <summary>Account 1's rules run in order on the number to dial; a rule with no pattern is skipped.</summary>
    <Theory>
    <InlineData(False, "-", "", "06-12-34", "061234")>
    <InlineData(False, "+", "00", "+316", "00316")>
    <InlineData(True, "[^0-9+]", "", "(010) 123-45", "01012345")>
    <InlineData(True, "^0", "+31", "0612", "+31612")>
    Public Sub CleaningRulesChangeTheDialledNumber(isRegex As Boolean, search As String, replace As String, number As String, expected As String)
        Dim rules = SettingsAccountWrapper.getAccountByID(1)
        ' The second rule has no pattern and is skipped; otherwise its "9" would show up in the
        ' results.
        rules.CleaningRows = {New SettingsNumberCleaningRegex With {.Search = search, .Replace = replace, .isRegex = isRegex},
                              New SettingsNumberCleaningRegex With {.Search = "", .Replace = "9"}}
        SettingsAccountWrapper.saveAccount(rules)
        Try
            ' "06-12-34" loses each "-", "+316" has its "+" replaced by "00", and "^0" only
            ' touches a leading zero, so "0612" becomes "+31612".
            Assert.Equal(expected, OnUi(Function() Clean.Invoke(Manager, {number})))
        Finally
            SettingsAccountWrapper.saveAccount(keep)
        End Try
    End Sub
End Class
