Imports System.Reflection

''' <summary>Job A5: phonebook suggestions in the dial bar, from Outlook and an XML file.</summary>
<Collection("Program")>
Public Class PhonebookTests
    ''' <summary>
    ''' Three contacts: Pat with company Maxwell AG and keyword golf, Anna whose keyword is her
    ''' number, and Max Nonumber with no numbers, which no suggestion or search below returns.
    ''' </summary>
    Private Const Xml As String = "<Contacts><Contact><Name>Pat O'Brien</Name><Company>Maxwell AG</Company><Numbers><NumberInfo><Number>0891</Number><Type>Home</Type></NumberInfo></Numbers><Keywords>golf</Keywords></Contact>" &
        "<Contact><Name>Anna Berg</Name><Company>Zeta</Company><Numbers><NumberInfo><Number>0892</Number></NumberInfo></Numbers><Keywords>0892</Keywords></Contact><Contact><Name>Max Nonumber</Name></Contact></Contacts>"

    ''' <summary>Points the program's settings and the Outlook stand-in at the given lines (Nothing: source off), runs f, restores.</summary>
    Private Shared Sub WithSources(outlook As String(), xmlText As String, f As Action)
        ' The Outlook lines go to a tab-separated file whose first line holds the column names,
        ' the XML to contacts.xml, both in DataFolder.
        Dim tsv = IO.Path.Combine(DataFolder, "outlook.tsv"), file = IO.Path.Combine(DataFolder, "contacts.xml")
        If outlook IsNot Nothing Then IO.File.WriteAllLines(tsv, outlook)
        If xmlText IsNot Nothing Then IO.File.WriteAllText(file, xmlText)
        ' The variable names the file that the Outlook source reads; it is set even when that
        ' source is switched off.
        Environment.SetEnvironmentVariable("ADAT_OUTLOOK_CONTACTS", tsv)
        Settings.ContactsImportFromOutlook = outlook IsNot Nothing
        Settings.ContactsImportURIenabled = xmlText IsNot Nothing
        Settings.ContactsImportURI = file
        Try
            f()
        Finally
            ' Fixed values are put back, not the ones found before the call.
            Environment.SetEnvironmentVariable("ADAT_OUTLOOK_CONTACTS", Nothing)
            Settings.ContactsImportFromOutlook = True
            Settings.ContactsImportURIenabled = False
            Settings.ContactsImportURI = ""
        End Try
    End Sub

    Private Shared Function Loaded(outlook As String(), xmlText As String) As ADAT.Contacts
        Dim c As New ADAT.Contacts
        ' The Contacts object reads its sources while these settings are in force, so the wait for
        ' Loaded happens inside f.
        WithSources(outlook, xmlText, Sub()
                                          c.LoadContactsData()
                                          WaitFor(Function() c.Status = ADAT.Enums.ContactDatastoreState.Loaded)
                                      End Sub)
        Return c
    End Function

    Private Shared Sub Raise(target As Control, name As String, e As EventArgs)
        ' Calls the protected On... method of Control by reflection, as if the event had happened
        ' on that control.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    <Fact>
    Public Sub TypingSuggestsContactsOfBothSourcesAndAClickDials()
        Dim form = TheProgram.Start()
        Dim manager = Field(Of ADAT.ADATManager)(form, "_Manager")
        Dim tb = Field(Of TextBox)(form, "_tbPhoneNumber")
        Dim account = Settings.Accounts(0)
        Dim dialled As String = Nothing
        Dim phone = TheProgram.Phone()
        ' Records the extension of each originate response, which the dial-on-click check polls
        ' for.
        AddHandler phone.OriginateResponse, Sub(s, e) dialled = e.Exten
        ' SetupCall cleans the number with the account's Dial Transform rules.
        Dim a = ADAT.SettingsAccountWrapper.getAccount(0)
        ' Stripping every non-digit is what turns the suggested numbers into the plain ones the
        ' assertions compare.
        a.CleaningRows = {New ADAT.SettingsNumberCleaningRegex With {.Search = "[^0-9]", .Replace = "", .isRegex = True}}
        ADAT.SettingsAccountWrapper.saveAccount(a)
        Settings.PhonebookDialOnClick = True
        Try
            ' Max Berg has a mobile and a primary number; Max Nophone has none and so is never
            ' suggested.
            WithSources({"FullName" & vbTab & "CompanyName" & vbTab & "MobileTelephoneNumber" & vbTab & "PrimaryTelephoneNumber",
                         "Max Berg" & vbTab & "Acme" & vbTab & "0171 5" & vbTab & "+49 (30) 1", "Max Nophone" & vbTab & "Acme"}, Xml,
                Sub()
                    OnUi(Sub() manager.InitializeAfterConfig(True))
                    WaitFor(Function() Field(Of ADAT.Contacts)(manager, "_ManagerContacts").Status = ADAT.Enums.ContactDatastoreState.Loaded)
                End Sub)
            Dim pb = Field(Of ADAT.ucPhoneBook)(form, "m_PhoneBook")
            Dim shown = Function() OnUi(Function() String.Join("|", pb.lvSuggest.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "," & i.SubItems(2).Text)))
            Dim press = Sub(k As Keys) OnUi(Sub() Raise(tb, "OnKeyDown", New KeyEventArgs(k)))
            Dim bottom = OnUi(Function() form.Bottom)
            OnUi(Sub() tb.Text = "max")
            ' The primary number comes first, "+49 (30) 1" written as "0049301"; Pat is found
            ' through her company Maxwell AG, while the two Max entries without numbers are
            ' absent.
            Assert.Equal("Max Berg,0049301|Pat O'Brien,0891", shown())
            ' The list opens by making the form taller while its bottom edge stays put, so it
            ' grows upwards.
            Assert.True(OnUi(Function() pb.Visible AndAlso form.Height > 60 AndAlso form.Bottom = bottom))
            press(Keys.Down)
            press(Keys.Tab)
            ' Down selects Max Berg and Tab moves that row to its next number, the mobile 01715.
            Assert.Equal("Max Berg,01715|Pat O'Brien,0891", shown())
            press(Keys.Enter)
            Assert.Equal("01715", OnUi(Function() tb.Text))
            OnUi(Sub() tb.Text = "o'b")
            press(Keys.Escape)
            ' The form goes back to the bar alone, the bar where it was.
            Assert.True(OnUi(Function() Not pb.Visible AndAlso form.Height < 60 AndAlso form.Bottom = bottom))
            ' A reload that fails (the file is gone) leaves the contacts loaded before in use.
            WithSources(Nothing, Xml, Sub()
                                          ' With the file gone the XML reload fails; the status
                                          ' still becomes Loaded and the contacts loaded before
                                          ' remain, so "golf" below still finds Pat.
                                          IO.File.Delete(IO.Path.Combine(DataFolder, "contacts.xml"))
                                          OnUi(Sub() manager.InitializeAfterConfig(True))
                                          WaitFor(Function() Field(Of ADAT.Contacts)(manager, "_ManagerContacts").Status = ADAT.Enums.ContactDatastoreState.Loaded)
                                      End Sub)
            ' The settings reload gives the bar a new suggestion list.
            pb = Field(Of ADAT.ucPhoneBook)(form, "m_PhoneBook")
            OnUi(Sub() tb.Text = "golf")
            ' Connecting lets the click on a suggestion actually dial.
            OnUi(Sub() Field(Of ToolStripMenuItem)(form, "_ConnectToolStripMenuItem").PerformClick())
            WaitFor(Function() manager.isConnected())
            Dim row = OnUi(Function() pb.lvSuggest.GetItemRect(0))
            ' The click lands inside the first row's rectangle, a few pixels in from its corner.
            OnUi(Sub() Raise(pb.lvSuggest, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, row.X + 5, row.Y + 3, 0)))
            WaitFor(Function() dialled = "0891")
            Assert.Equal("0891", OnUi(Function() tb.Text))
        Finally
            ' Cleanup puts back the saved account string and the dial-on-click setting,
            ' disconnects, clears the box and reloads the contacts.
            phone.Logoff()
            Settings.Accounts(0) = account
            Settings.PhonebookDialOnClick = True
            OnUi(Sub()
                     Field(Of ToolStripMenuItem)(form, "_DisconnectToolStripMenuItem").PerformClick()
                     tb.Text = ""
                     manager.testReloadContacts()
                 End Sub)
        End Try
    End Sub

    ''' <summary>getContacts matches name, company or keywords, ignoring case, quotes escaped, % and * dropped.</summary>
    <Theory>
    <InlineData("o'brien", "Pat O'Brien")>
    <InlineData("maxwell", "Pat O'Brien")>
    <InlineData("0892", "Anna Berg")>
    <InlineData("Ber*", "Anna Berg")>
    <InlineData("%", "Anna Berg|Pat O'Brien")>
    <InlineData("zzz", "")>
    Public Sub FilterMatchesNameCompanyOrKeywords(filter As String, names As String)
        ' Only the XML source is on; names are sorted so the order of the rows does not matter.
        Dim rows = Loaded(Nothing, Xml).getContacts(filter).Rows.Cast(Of DataRow)
        Assert.Equal(names, String.Join("|", rows.Select(Function(r) CStr(r("Name"))).OrderBy(Function(n) n)))
    End Sub

    ''' <summary>Outlook numbers: fixed, repeats dropped, the primary number first, joined as keywords.</summary>
    <Theory>
    <InlineData("+49 (30) 12-3", "0171 5", "", "004930123; 01715", ADAT.Enums.NumberType.Business)>
    <InlineData("030 1", "0171", "0171", "0171; 0301", ADAT.Enums.NumberType.Mobile)>
    <InlineData("", "", "", Nothing, Nothing)>
    Public Sub OutlookNumbersAreFixedAndOrdered(business As String, mobile As String, primary As String, keywords As String, firstType As ADAT.Enums.NumberType?)
        Dim rows = Loaded({"FullName" & vbTab & "BusinessTelephoneNumber" & vbTab & "MobileTelephoneNumber" & vbTab & "PrimaryTelephoneNumber",
                           String.Join(vbTab, "Kim", business, mobile, primary)}, Nothing).getContacts("Kim").Rows
        ' "0171" as mobile and primary is kept once with the primary first, giving "0171; 0301";
        ' with no numbers at all no row comes back, so both checks get Nothing.
        Assert.Equal(keywords, rows.Cast(Of DataRow).Select(Function(r) CStr(r("Keywords"))).FirstOrDefault())
        ' Cast to a nullable NumberType so that no row yields Nothing rather than the first enum
        ' value.
        Assert.Equal(firstType, rows.Cast(Of DataRow).Select(Function(r) CType(r("Numbers"), ADAT.NumberInfo())(0).Type).Cast(Of ADAT.Enums.NumberType?).FirstOrDefault())
    End Sub

    ''' <summary>Tab shows the selected contact's next number, Shift+Tab the previous, wrapping round.</summary>
    <Theory>
    <InlineData(False, 1, "2")>
    <InlineData(False, 3, "1")>
    <InlineData(True, 1, "3")>
    Public Sub TabCyclesTheContactsNumbers(back As Boolean, presses As Integer, shown As String)
        TheProgram.Start()
        Dim t As New DataTable("Contact")
        ' A table shaped like the one the contact lookup returns, with one contact holding numbers
        ' 1, 2 and 3.
        t.Columns.Add("Name") : t.Columns.Add("Company") : t.Columns.Add("Numbers", GetType(ADAT.NumberInfo())) : t.Columns.Add("Keywords")
        t.Rows.Add("Kim", "", {New ADAT.NumberInfo("1"), New ADAT.NumberInfo("2"), New ADAT.NumberInfo("3")}, "")
        Assert.Equal(shown, OnUi(Function()
                                     Using pb As New ADAT.ucPhoneBook With {.Visible = True}
                                         ' The lookup returns this table whatever the filter, so
                                         ' "k" suggests Kim and suggest_down selects her first
                                         ' number, 1.
                                         pb.SetContactFunction(Function(f) t)
                                         pb.doSuggest("k")
                                         pb.suggest_down()
                                         ' Tab once gives 2, three times wraps from 3 back to 1;
                                         ' Shift+Tab once from 1 wraps back to 3.
                                         For i = 1 To presses : pb.suggest_tab(back) : Next
                                         Return pb.getSelectedValue()
                                     End Using
                                 End Function))
    End Sub
End Class
