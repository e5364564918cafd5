' Presents contacts settings as editable controls: it copies values from My.Settings into the
' controls on load and back into My.Settings on save. The Load handler fills the controls,
' attaches tooltips and adjusts texts. Every control change handler funnels into SetChanged, which
' sets the dirty flag and raises SettingsChanged. Change detection stays off until LoadSettings
' has filled every control, so the first population is not reported as a user edit, and
' SaveSettings writes nothing unless the flag is set.
#Region "Imports"

Imports ADAT_Common

Imports ADAT.Events


#End Region

Namespace Settings
Public Class cfsContacts
  Implements ISettings

#Region "Private Variables"

  ''' <summary>
  ''' Dirty flag read through Changed; SetChanged sets it and nothing here clears it.
  ''' </summary>
  Private _changed As Boolean = False
  ''' <summary>
  ''' Stays False until the end of LoadSettings, so change events fired while the controls are being
  ''' filled do not count as edits.
  ''' </summary>
  Private _enableChangeDetection As Boolean = False

#End Region

#Region "Public Events"

  Public Event SettingsChanged(sender As Object, e As SettingsChangedEventArgs) Implements ISettings.SettingsChanged
  Public Event WarningDuringSave(sender As Object, e As WarningDuringSaveEventArgs) Implements ISettings.WarningDuringSave

#End Region


#Region "Constructors"
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub
#End Region ' Constructors

#Region "Public Properties"

  ''' <summary>
  ''' Decimal text of the control's window handle; reading Handle creates the handle if it does not
  ''' exist yet.
  ''' </summary>
  Public ReadOnly Property Key As String Implements ISettings.Key
    Get
      Return CStr(CInt(Me.Handle))
    End Get
  End Property

  Public ReadOnly Property MenuDisplay As String Implements ISettings.MenuDisplay
    Get
      Return "Contacts data"
    End Get
  End Property

  Public ReadOnly Property HeaderDisplay As String Implements ISettings.HeaderDisplay
    Get
      Return MenuDisplay
    End Get
  End Property

#End Region

#Region "Private Event Handling"

  Private Sub cfsAccountExtension_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    ' Load current settings data
    LoadSettings()

    ' Load Tooltips to elements
    LoadTooltips()

    LoadCustomTexts()
  End Sub

  Private Sub LoadCustomTexts()
    ' Add application name to import groupbox title
    grpContactDataImport.Text = "Import of contacts data at startup" & " of " & My.Application.Info.ProductName

    ' hide LinkLabel for import file specifications if no URL exists in My.Resources
    If String.IsNullOrEmpty(My.Resources.Resources.URLContactFileSpecification) Then
      llContactsImportSpecificationLink.Visible = False
    End If
  End Sub

  Private Sub LoadTooltips()
    ' A new ToolTip is created on each call and holds every tooltip set below.
    Dim tt As New ToolTip

    tt.SetToolTip(cbAllowMSOutlook, My.Resources.TTSettingsContactsOutlookIntegration)
    tt.SetToolTip(cbImportContactsAtStartup, My.Resources.TTSettingsContactsContactImportToggle)
    tt.SetToolTip(tbContactsImportURI, My.Resources.TTSettingsContactsContactImportLocation)
    tt.SetToolTip(nudSuggestCount, My.Resources.TTSettingsContactsSuggestionsLimit)
    tt.SetToolTip(cbDialAfterClick, My.Resources.TTSettingsContactsActionAfterChoosingNumber)
    tt.SetToolTip(rbSuggestionsAbove, My.Resources.TTSettingsContactsSuggestionsAbove)
    tt.SetToolTip(rbSuggestionsBelow, My.Resources.TTSettingsContactsSuggestionsBelow)

  End Sub

  Public Sub LoadSettings() Implements ISettings.LoadSettings
    ' Each assignment that alters a control fires that control's change handler, and SetChanged
    ' ignores those calls because detection is still off.
    cbAllowMSOutlook.Checked = My.Settings.ContactsImportFromOutlook
    cbImportContactsAtStartup.Checked = My.Settings.ContactsImportURIenabled
    tbContactsImportURI.Text = My.Settings.ContactsImportURI
    nudSuggestCount.Value = My.Settings.SuggestItemCount
    rbSuggestionsAbove.Checked = My.Settings.PhonebookSuggestionsAbove
    ' Set to the opposite of the button above, so exactly one of the pair ends up checked.
    rbSuggestionsBelow.Checked = Not (My.Settings.PhonebookSuggestionsAbove)
    cbDialAfterClick.Checked = My.Settings.PhonebookDialOnClick

    ' enable change detection now that all settings are loaded
    _enableChangeDetection = True
  End Sub

  Public Sub SaveSettings() Implements ISettings.SaveSettings
    ' An unchanged page writes nothing, and the flag stays set after a save.
    If Changed Then
      My.Settings.ContactsImportFromOutlook = cbAllowMSOutlook.Checked
      My.Settings.ContactsImportURIenabled = cbImportContactsAtStartup.Checked
      My.Settings.ContactsImportURI = tbContactsImportURI.Text
      ' CUShort rounds a fractional Decimal to the nearest whole number with ties to even (6.5
      ' becomes 6, 7.5 becomes 8), and it throws OverflowException outside 0 to 65535.
      My.Settings.SuggestItemCount = CUShort(nudSuggestCount.Value)
      My.Settings.PhonebookSuggestionsAbove = rbSuggestionsAbove.Checked
      My.Settings.PhonebookDialOnClick = cbDialAfterClick.Checked
    End If


  End Sub

  Public ReadOnly Property Changed As Boolean Implements ISettings.Changed
    Get
      Return _changed
    End Get
  End Property

  Private Sub SetChanged()
    ' Calls made while LoadSettings is still filling the controls return here with no effect.
    If _enableChangeDetection = True Then
      ' set changed flag
      _changed = True

      ' raise changed event
      RaiseEvent SettingsChanged(Me, New SettingsChangedEventArgs(_changed, False))
    End If
  End Sub

  ''' <summary>
  ''' Also runs during LoadSettings when the loaded value differs from the current state, so the
  ''' text box's enabled state follows the stored setting.
  ''' </summary>
  Private Sub cbImportContactsAtStartup_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbImportContactsAtStartup.CheckedChanged
    ' TextBox containing the file/URI can only be edited when checkbox is active
    tbContactsImportURI.Enabled = cbImportContactsAtStartup.Checked

    SetChanged()
  End Sub

  Private Sub tbContactsImportURI_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbContactsImportURI.TextChanged
    SetChanged()
  End Sub

  Private Sub cbAllowMSOutlook_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbAllowMSOutlook.CheckedChanged
    SetChanged()
  End Sub

  Private Sub llContactsImportSpecificationLink_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llContactsImportSpecificationLink.LinkClicked
    ' Guards the launch in case the link is clicked while the resource is empty; a URL passed to
    ' Process.Start opens in the shell's default handler.
    If Not String.IsNullOrEmpty(My.Resources.Resources.URLContactFileSpecification) Then
      System.Diagnostics.Process.Start(My.Resources.Resources.URLContactFileSpecification)
    End If
  End Sub

  Private Sub nudSuggestCount_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudSuggestCount.ValueChanged
    SetChanged()
  End Sub

  ''' <summary>
  ''' When the selection moves between the two buttons, both handlers can fire; a repeated
  ''' SetChanged only sets the same flag again and raises the event again.
  ''' </summary>
  Private Sub rbSuggestionsBelow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbSuggestionsBelow.CheckedChanged
    SetChanged()
  End Sub

  Private Sub rbSuggestionsAbove_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbSuggestionsAbove.CheckedChanged
    SetChanged()
  End Sub

  Private Sub cbDialAfterClick_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbDialAfterClick.CheckedChanged
    SetChanged()
  End Sub

  Private Sub btnContactsImportBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnContactsImportBrowse.Click
    Dim ofd As OpenFileDialog = New OpenFileDialog()

    ofd.Filter = My.Resources.TTSettingsFileDialogFilter
    ofd.RestoreDirectory = True
    ofd.Title = My.Resources.TTSettingsFileDialogTitle
    ofd.Multiselect = False

    If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
      ' Setting the path and checking the box fire their handlers, which enable the text box and
      ' mark the page changed, while cancelling the dialog leaves everything as it was.
      tbContactsImportURI.Text = ofd.FileName
      cbImportContactsAtStartup.Checked = True
    End If
  End Sub

#End Region

End Class
End Namespace
