Imports System.Reflection
Imports ADAT
Imports Microsoft.Win32

''' <summary>
''' The settings window as "Settings..." opens it, its pages as frmConfiguration joins them, Save
''' &amp;&amp; close / Cancel, and the rules the stored settings rest on.
''' </summary>
<Collection("Program")>
Public Class SettingsTests
    Public Sub New()
        TheProgram.Start()
    End Sub

    Private Shared ReadOnly Property Manager As ADATManager
        Get
            Return Field(Of ADATManager)(MainForm(), "_Manager")
        End Get
    End Property

    ''' <summary>Opens the window as "Settings..." does and selects the page of the given type.</summary>
    Private Shared Function Open(pageType As Type, ByRef frm As frmConfiguration) As Control
        OnUi(Sub() Manager.showSettings())
        Dim f = Field(Of frmConfiguration)(Manager, "_mFormConfiguration")
        frm = f
        Return OnUi(Function()
                        Dim page = f.pnlSettings.Controls.Cast(Of Control)().First(Function(c) pageType.IsInstanceOfType(c))
                        Dim text = If(TypeOf page Is cfsAccount, "Account", CType(page, ISettings).MenuDisplay)
                        f.settingsMenu.SelectedNode = f.settingsMenu.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
                        Return page
                    End Function)
    End Function

    Private Shared Sub Click(b As Button)
        OnUi(Sub() b.PerformClick())
    End Sub

    Private Shared Function Balloon(title As String) As Boolean
        Dim messages = Field(Of frmMessaging)(Manager, "_mFormMessaging")
        Return OnUi(Function() messages.pnlInfoMessages.Controls.OfType(Of InformationMessage)().Any(Function(m) m.lblTitle.Text.Contains(title)))
    End Function

    Private Shared Function Reg(key As String, name As String) As Object
        Return Registry.CurrentUser.OpenSubKey(key)?.GetValue(name)
    End Function

    Private Shared Sub Restore(account As SettingsAccount)
        OnUi(Sub()
                 SettingsAccountWrapper.saveAccount(account)
                 Settings.Save()
             End Sub)
    End Sub

    <Fact>
    Public Sub SaveStoresAndReinitialisesCancelKeepsAndSaveWarningsShowAsBalloon()
        Dim frm As frmConfiguration = Nothing
        Dim before = Settings.DefaultBalloonTimeout
        Dim page = CType(Open(GetType(cfsBehavior), frm), cfsBehavior)
        OnUi(Sub() page.nudDefaultBalloonTimeoutSetting.Value = before + 1)
        Click(frm.btnCancel)
        Assert.Equal(before, Settings.DefaultBalloonTimeout)

        page = CType(Open(GetType(cfsBehavior), frm), cfsBehavior)
        OnUi(Sub() page.nudDefaultBalloonTimeoutSetting.Value = before + 2)
        Click(frm.btnSaveClose)
        Assert.Equal(before + 2, Settings.DefaultBalloonTimeout)
        WaitFor(Function() Balloon("Reinitialize"))

        ' The IE script cannot be written where a folder of its name stands.
        Dim script = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "iedial.htm")
        If IO.File.Exists(script) Then IO.File.Delete(script)
        IO.Directory.CreateDirectory(script)
        Try
            Dim access = CType(Open(GetType(cfsAccessibility), frm), cfsAccessibility)
            OnUi(Sub() access.cbIntegrateIE.Checked = True)
            Click(frm.btnSaveClose)
            WaitFor(Function() Balloon("Problem while saving settings"))
        Finally
            IO.Directory.Delete(script)
            OnUi(Sub()
                     Settings.DefaultBalloonTimeout = before
                     Settings.Save()
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub AccountPageSavesItsFieldsMonitoringOrderAndEvents()
        Dim keep = SettingsAccountWrapper.getAccountByID(1)
        Dim frm As frmConfiguration = Nothing
        Dim page = CType(Open(GetType(cfsAccount), frm), cfsAccount)
        Try
            OnUi(Sub()
                     page.tbDescription.Text = "Desk"
                     page.tbContext.Text = "internal"
                     page.TabControl1.SelectedTab = page.tabMonitored
                     For Each ext In {"202", "203", "204"}
                         page.DataGridView1.Rows.Add("n" & ext, ext)
                     Next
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
            Assert.Equal({"Desk", "internal", "201"}, {saved.Description, saved.Context, saved.Extension})
            Assert.Equal({"204", "203"}, saved.MonitoringExtensions.Select(Function(m) m.Extension))
            Assert.Equal("echo %%OA%%", saved.EventCatchList.Single(Function(d) d.EventType = Enums.SettingsADATEventType.OnRing AndAlso d.Enabled).URI)
        Finally
            Restore(keep)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteThisAccountRemovesItAndTheWindowOffersABlankAccount()
        Dim keep = SettingsAccountWrapper.getAccountByID(1)
        OnUi(Sub() Manager.disconnect())
        Dim frm As frmConfiguration = Nothing
        Try
            Click(CType(Open(GetType(cfsAccount), frm), cfsAccount).btnDelete)
            Click(frm.btnSaveClose)
            Assert.Equal(0, SettingsAccountWrapper.getAccountsCount())
            Assert.True(CType(Open(GetType(cfsAccount), frm), cfsAccount).isNew)
            Click(frm.btnCancel)
        Finally
            Restore(keep)
        End Try
    End Sub

    <Fact>
    Public Sub DialTransformTemplateCleansTheDialledNumberAndABadRegexWarns()
        Dim keep = SettingsAccountWrapper.getAccountByID(1)
        Dim frm As frmConfiguration = Nothing
        Dim page = CType(Open(GetType(cfsAccount), frm), cfsAccount)
        Try
            OnUi(Sub()
                     page.TabControl1.SelectedTab = page.tabDialTransform
                     page.btnClnNumTemplate.PerformClick()
                     page.DataGridView2.Rows.Add("[0-9", "", True)
                     page.DataGridView2.Rows(7).Selected = True
                     page.btnClnNumSortBottom.PerformClick()
                 End Sub)
            Click(frm.btnSaveClose)
            Dim clean = GetType(ADATManager).GetMethod("CleanPhoneNumber", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.Equal("0612345678", OnUi(Function() clean.Invoke(Manager, {"+31 (0)6-1234 5678"})))
            WaitFor(Function() Balloon("Problem cleaning phonenumber"))
        Finally
            Restore(keep)
        End Try
    End Sub

    ''' <summary>Port -1 is the stand-in's, 0 a closed one.</summary>
    <Theory>
    <InlineData("127.0.0.1", -1, "ConnectionTestOK")>
    <InlineData("127.0.0.1", 0, "ConnectionTestTimeout")>
    <InlineData("0.0.0.0", -1, "ConnectionTestFailed")>
    Public Sub EditingServerOrPortShowsTheConnectionTest(server As String, port As Integer, picture As String)
        If port = -1 Then port = AmiPort
        If port = 0 Then
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
        End If
        Dim expected = CType(ADAT.My.Resources.ResourceManager.GetObject(picture), Drawing.Bitmap).GetPixel(5, 5)
        Dim frm As frmConfiguration = Nothing
        Dim page = CType(Open(GetType(cfsAccount), frm), cfsAccount)
        OnUi(Sub()
                 page.nudPortNumber.Value = port
                 page.tbServerName.Text = ""
                 page.tbServerName.Text = server
             End Sub)
        WaitFor(Function() OnUi(Function() page.PictureBox1.Image IsNot Nothing AndAlso CType(page.PictureBox1.Image, Drawing.Bitmap).GetPixel(5, 5) = expected))
        Click(frm.btnCancel)
    End Sub

    <Fact>
    Public Sub StartWithWindowsCalltoAndTheIEScriptAreRegisteredAndRemoved()
        Dim exe = GetType(ADATManager).Assembly.Location
        Dim script = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "iedial.htm")
        Const run = "Software\Microsoft\Windows\CurrentVersion\Run", ie = "Software\Microsoft\Internet Explorer\MenuExt\Dial with ADAT"
        Dim frm As frmConfiguration = Nothing
        Dim page = CType(Open(GetType(cfsAccessibility), frm), cfsAccessibility)
        Try
            OnUi(Sub()
                     page.cbAutoStartup.Checked = True
                     page.cbIntegrateIE.Checked = True
                     page.cbCalltoOnlyForMe.Checked = True
                 End Sub)
            Click(frm.btnSaveClose)
            Assert.Equal(exe, Reg(run, "ADAT"))
            Assert.Contains(Application.ExecutablePath, CStr(Reg("Software\Classes\callto\shell\open\command", "")))
            Assert.Equal("file:///" & script.Replace("\", "/"), Reg(ie, ""))
            Assert.Contains("""" & Application.ExecutablePath & """", IO.File.ReadAllText(script))

            page = CType(Open(GetType(cfsAccessibility), frm), cfsAccessibility)
            Assert.True(OnUi(Function() page.cbAutoStartup.Checked AndAlso page.cbIntegrateIE.Checked))
            OnUi(Sub()
                     page.cbAutoStartup.Checked = False
                     page.cbIntegrateIE.Checked = False
                 End Sub)
            Click(frm.btnSaveClose)
            Assert.Null(Reg(run, "ADAT"))
            Assert.Null(Registry.CurrentUser.OpenSubKey(ie))
        Finally
            ' The page names this test host's handler "another application", so it is removed here.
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
        Dim frm As frmConfiguration = Nothing
        Dim page = CType(Open(GetType(cfsAccessibility), frm), cfsAccessibility)
        Try
            OnUi(Sub() frm.ActiveControl = page.hsbHotkey)
            Assert.False(hotkey.Registered)
            OnUi(Sub()
                     page.hsbHotkey.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(page.hsbHotkey, {New KeyEventArgs(Keys.D Or Keys.Control Or Keys.Shift)})
                     frm.ActiveControl = frm.btnCancel
                 End Sub)
            Assert.True(hotkey.Registered)
            Click(frm.btnSaveClose)
            Assert.Equal({68, 1, 0, 1}, {Settings.HotkeyKey, -CInt(Settings.HotkeyCtrl), -CInt(Settings.HotkeyAlt), -CInt(Settings.HotkeyShift)})
            Assert.True(hotkey.Registered AndAlso hotkey.Hotkey.key = 68 AndAlso hotkey.Hotkey.ModifierControl)
        Finally
            OnUi(Sub()
                     Settings.HotkeyKey = 67 : Settings.HotkeyAlt = True : Settings.HotkeyCtrl = False : Settings.HotkeyShift = False
                     Settings.Save()
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub AppearancePreviewsOpacityAndSavesTopmostPositionsAndTheDefaultSpot()
        Dim form = MainForm()
        Dim scroll = GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance)
        OnUi(Sub() form.Location = New Drawing.Point(10, 10))
        Dim frm As frmConfiguration = Nothing
        Dim page = CType(Open(GetType(cfsAppearance), frm), cfsAppearance)
        Try
            OnUi(Sub()
                     For Each t In {page.trackOpacityFocus, page.trackOpacityNonfocus, page.trackHorizontalPos, page.trackHorizontalPosMessages}
                         t.Value = 40 + t.TabIndex
                         scroll.Invoke(t, {EventArgs.Empty})
                     Next
                     page.cbAlwaysOnTop.Checked = True
                     page.btnResetPosition.PerformClick()
                 End Sub)
            Assert.Equal(40 + page.trackOpacityFocus.TabIndex, form.OpacityOnFocus)
            Click(frm.btnSaveClose)
            Assert.Equal({page.trackOpacityFocus.Value, page.trackOpacityNonfocus.Value, page.trackHorizontalPos.Value, page.trackHorizontalPosMessages.Value},
                         {CInt(Settings.OpacityFocus), CInt(Settings.OpacityNonFocus), Settings.HorizontalPopupsPosition, Settings.HorizontalMessagesPosition})
            Assert.True(OnUi(Function() form.TopMost AndAlso form.Location = form.getDefaultPosition()))
        Finally
            OnUi(Sub()
                     Settings.OpacityFocus = 100 : Settings.OpacityNonFocus = 80 : Settings.AlwaysOnTopIfOpened = False
                     Settings.HorizontalPopupsPosition = 100 : Settings.HorizontalMessagesPosition = 100
                     Settings.Save()
                 End Sub)
        End Try
    End Sub

    ''' <summary>Every box of the page is flipped (and the other radio button chosen), saved, and flipped back.</summary>
    <Theory>
    <InlineData(GetType(cfsBehavior), "AutoConnectOnCalling AutoReconnectOnFailure AutoConnectOnStartup AutoPickupOnDial PopupBLFonAcitivity")>
    <InlineData(GetType(cfsContacts), "ContactsImportFromOutlook ContactsImportURIenabled PhonebookDialOnClick PhonebookSuggestionsAbove")>
    <InlineData(GetType(cfsExperimental), "ShowHistoryWindow LogWindowShowIncomming LogWindowShowOutgoing OldVersionOriginate")>
    Public Sub EachOptionOfThePageIsSavedUnderItsSetting(pageType As Type, names As String)
        Dim before = names.Split(" "c).ToDictionary(Function(n) n, Function(n) CBool(Settings(n)))
        For Each round In {1, 2}
            Dim frm As frmConfiguration = Nothing
            Dim page = Open(pageType, frm)
            OnUi(Sub() Flip(page))
            Click(frm.btnSaveClose)
            Assert.All(before, Sub(b) Assert.Equal(b.Value = (round = 2), CBool(Settings(b.Key))))
        Next
    End Sub

    Private Shared Sub Flip(parent As Control)
        Dim radio = parent.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) Not r.Checked)
        If radio IsNot Nothing Then radio.Checked = True
        For Each c As Control In parent.Controls
            If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = Not CType(c, CheckBox).Checked
            Flip(c)
        Next
    End Sub

    <Fact>
    Public Sub AccountXmlRoundTripKeepsEveryFieldAndTheOrderOfLists()
        Dim a As New SettingsAccount(7) With {.Server = "pbx", .Port = 5039, .Extension = "SIP/201", .Description = "d",
            .Username = "u", .Password = "p", .Context = "c",
            .MonitoringExtensions = {New SettingsMonitoringExtension With {.Name = "b", .Extension = "2"}, New SettingsMonitoringExtension With {.Name = "a", .Extension = "1"}},
            .CleaningRows = {New SettingsNumberCleaningRegex With {.Search = "x", .Replace = "y", .isRegex = True}, New SettingsNumberCleaningRegex With {.Search = "-"}}}
        a.EventCatchList.Add(New UserAttachedEventDefinition("run", Enums.SettingsADATEventType.OnHangup, False))
        Dim b = SettingsAccount.DeSerializeString(a.Serialize())
        Assert.Equal(a.Serialize(), b.Serialize())
        Assert.Equal({"2", "1"}, b.MonitoringExtensions.Select(Function(m) m.Extension))
        Assert.True(b.isNew)
        Assert.Null(SettingsAccount.DeSerializeString("<SettingsAccount"))
    End Sub

    ''' <summary>The rules of account 1 run in order on the dialled number, each on the last one's result.</summary>
    <Theory>
    <InlineData(False, "-", "", "06-12-34", "061234")>
    <InlineData(False, "+", "00", "+316", "00316")>
    <InlineData(True, "[^0-9+]", "", "(010) 123-45", "01012345")>
    <InlineData(True, "^0", "+31", "0612", "+31612")>
    Public Sub CleaningRulesChangeTheDialledNumber(isRegex As Boolean, search As String, replace As String, number As String, expected As String)
        Dim keep = SettingsAccountWrapper.getAccountByID(1)
        Dim rules = SettingsAccountWrapper.getAccountByID(1)
        rules.CleaningRows = {New SettingsNumberCleaningRegex With {.Search = search, .Replace = replace, .isRegex = isRegex},
                              New SettingsNumberCleaningRegex With {.Search = "", .Replace = "9"}}
        SettingsAccountWrapper.saveAccount(rules)
        Try
            Dim clean = GetType(ADATManager).GetMethod("CleanPhoneNumber", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.Equal(expected, OnUi(Function() clean.Invoke(Manager, {number})))
        Finally
            SettingsAccountWrapper.saveAccount(keep)
        End Try
    End Sub
End Class
