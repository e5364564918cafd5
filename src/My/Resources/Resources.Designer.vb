Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Een sterk getypte resourceklasse, gebruikt om teruggegeven strings enz. op te zoeken.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Retourneert de in de cache opgeslagen ResourceManager-exemplaar die door deze klasse wordt gebruikt.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ADAT.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Hiermee overschrijft u de CurrentUICulture-eigenschap van de huidige thread voor al
        '''  resourcetoewijzingen door gebruik te maken van deze sterk getypte resourceklasse.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AsteriskOriginatePrefix() As String
            Get
                Return ResourceManager.GetString("AsteriskOriginatePrefix", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property baloon_bg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("baloon_bg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property baloon_bg_adat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("baloon_bg_adat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property baloon_bg_error() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("baloon_bg_error", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property baloon_bg_info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("baloon_bg_info", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property baloon_bg_warning() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("baloon_bg_warning", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property baloon_close() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("baloon_close", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnDefaults() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("btnDefaults", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CompanyLogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CompanyLogo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ConnectionTestA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConnectionTestA", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ConnectionTestB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConnectionTestB", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ConnectionTestFailed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConnectionTestFailed", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ConnectionTestOK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConnectionTestOK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ConnectionTestTimeout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConnectionTestTimeout", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ERRCalltoCannotBeSet() As String
            Get
                Return ResourceManager.GetString("ERRCalltoCannotBeSet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERRContextMenuInIECannotBeSet() As String
            Get
                Return ResourceManager.GetString("ERRContextMenuInIECannotBeSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ico_delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property ico_Log_CalledIn() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_Log_CalledIn", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property ico_Log_CalledOut() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_Log_CalledOut", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property ico_Log_MissingIn() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_Log_MissingIn", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property ico_Log_MissingOut() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_Log_MissingOut", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property icoDefault() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoDefault", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property icoDisconnected() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoDisconnected", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property icoError() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoError", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property icoInCall() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoInCall", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property icoRingingL() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoRingingL", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property icoRingingR() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icoRingingR", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property IEDIAL() As String
            Get
                Return ResourceManager.GetString("IEDIAL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MainFormDialButton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MainFormDialButton", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MainFormHandleRight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MainFormHandleRight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property move_bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("move_bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property move_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("move_down", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property move_top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("move_top", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property move_up() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("move_up", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RegAutorunValueName() As String
            Get
                Return ResourceManager.GetString("RegAutorunValueName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RegIEContextMenuEntryText() As String
            Get
                Return ResourceManager.GetString("RegIEContextMenuEntryText", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_Create_AllTables() As String
            Get
                Return ResourceManager.GetString("SQL_Create_AllTables", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_FILTER_GetCallLog_DirectionFilter() As String
            Get
                Return ResourceManager.GetString("SQL_FILTER_GetCallLog_DirectionFilter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_Insert_CallRegistration() As String
            Get
                Return ResourceManager.GetString("SQL_Insert_CallRegistration", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_Insert_DialedNumbers() As String
            Get
                Return ResourceManager.GetString("SQL_Insert_DialedNumbers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_Insert_StateRegistration() As String
            Get
                Return ResourceManager.GetString("SQL_Insert_StateRegistration", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_RESET_StateInfo() As String
            Get
                Return ResourceManager.GetString("SQL_RESET_StateInfo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_SELECT_CallDirectionByAsteriskID() As String
            Get
                Return ResourceManager.GetString("SQL_SELECT_CallDirectionByAsteriskID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_SELECT_CalllogByAsteriskid() As String
            Get
                Return ResourceManager.GetString("SQL_SELECT_CalllogByAsteriskid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_SELECT_CalllogByAsteriskidForHangup() As String
            Get
                Return ResourceManager.GetString("SQL_SELECT_CalllogByAsteriskidForHangup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_SELECT_COUNT_CalllogsWithID() As String
            Get
                Return ResourceManager.GetString("SQL_SELECT_COUNT_CalllogsWithID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_SELECT_COUNT_StateInfoRecords() As String
            Get
                Return ResourceManager.GetString("SQL_SELECT_COUNT_StateInfoRecords", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_SELECT_COUNT_TablesNamedLoggedCalls() As String
            Get
                Return ResourceManager.GetString("SQL_SELECT_COUNT_TablesNamedLoggedCalls", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_SELECT_GetCallLog() As String
            Get
                Return ResourceManager.GetString("SQL_SELECT_GetCallLog", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SQL_UPDATE_UpdateAdatID() As String
            Get
                Return ResourceManager.GetString("SQL_UPDATE_UpdateAdatID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TooMuchData() As String
            Get
                Return ResourceManager.GetString("TooMuchData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountAsteriskContext() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountAsteriskContext", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountAsteriskPassword() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountAsteriskPassword", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountAsteriskUsername() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountAsteriskUsername", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDeleteAccount() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDeleteAccount", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDescription() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDescription", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDialTransformLoadTemplate() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDialTransformLoadTemplate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDialTransformRemoveRow() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDialTransformRemoveRow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDialTransformSortDown() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDialTransformSortDown", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDialTransformSortToBottom() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDialTransformSortToBottom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDialTransformSortToTop() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDialTransformSortToTop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountDialTransformSortUp() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountDialTransformSortUp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleIncommingBalloon() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleIncommingBalloon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnAnswer() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnAnswer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnConnect() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnConnect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnHangup() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnHangup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnInitiated() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnInitiated", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnLogoff() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnLogoff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnRing() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnRing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnSessionLock() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnSessionLock", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOnSessionUnlock() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOnSessionUnlock", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountEventToggleOutgoingBalloon() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountEventToggleOutgoingBalloon", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountExtension() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountExtension", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountMonitorGrid() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountMonitorGrid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountMonitorRemove() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountMonitorRemove", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountPortNumber() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountPortNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountServerName() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountServerName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountSortDown() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountSortDown", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountSortToBottom() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountSortToBottom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountSortToTop() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountSortToTop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAccountSortUp() As String
            Get
                Return ResourceManager.GetString("TTSettingsAccountSortUp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAppearanceAlwaysOnTop() As String
            Get
                Return ResourceManager.GetString("TTSettingsAppearanceAlwaysOnTop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAppearanceOpacityWhenActive() As String
            Get
                Return ResourceManager.GetString("TTSettingsAppearanceOpacityWhenActive", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAppearanceOpacityWhenInactive() As String
            Get
                Return ResourceManager.GetString("TTSettingsAppearanceOpacityWhenInactive", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAppearancePositionHorizontal() As String
            Get
                Return ResourceManager.GetString("TTSettingsAppearancePositionHorizontal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAppearancePositionMessagesHorizontal() As String
            Get
                Return ResourceManager.GetString("TTSettingsAppearancePositionMessagesHorizontal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAppearanceResetPosition() As String
            Get
                Return ResourceManager.GetString("TTSettingsAppearanceResetPosition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAutoConnectOnConnectFail() As String
            Get
                Return ResourceManager.GetString("TTSettingsAutoConnectOnConnectFail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAutoConnectOnDial() As String
            Get
                Return ResourceManager.GetString("TTSettingsAutoConnectOnDial", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsAutoConnectOnStartup() As String
            Get
                Return ResourceManager.GetString("TTSettingsAutoConnectOnStartup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsCalltoCurrentSituation() As String
            Get
                Return ResourceManager.GetString("TTSettingsCalltoCurrentSituation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsCalltoSetForAllUsers() As String
            Get
                Return ResourceManager.GetString("TTSettingsCalltoSetForAllUsers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsCalltoSetOnlyForCurrentUSer() As String
            Get
                Return ResourceManager.GetString("TTSettingsCalltoSetOnlyForCurrentUSer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsContactsActionAfterChoosingNumber() As String
            Get
                Return ResourceManager.GetString("TTSettingsContactsActionAfterChoosingNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsContactsContactImportLocation() As String
            Get
                Return ResourceManager.GetString("TTSettingsContactsContactImportLocation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsContactsContactImportToggle() As String
            Get
                Return ResourceManager.GetString("TTSettingsContactsContactImportToggle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsContactsOutlookIntegration() As String
            Get
                Return ResourceManager.GetString("TTSettingsContactsOutlookIntegration", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsContactsSuggestionsAbove() As String
            Get
                Return ResourceManager.GetString("TTSettingsContactsSuggestionsAbove", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsContactsSuggestionsBelow() As String
            Get
                Return ResourceManager.GetString("TTSettingsContactsSuggestionsBelow", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsContactsSuggestionsLimit() As String
            Get
                Return ResourceManager.GetString("TTSettingsContactsSuggestionsLimit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsDefaultBalloonTimeout() As String
            Get
                Return ResourceManager.GetString("TTSettingsDefaultBalloonTimeout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsExperimentalSelfOriginatingDial() As String
            Get
                Return ResourceManager.GetString("TTSettingsExperimentalSelfOriginatingDial", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsExperimentalShowHistory() As String
            Get
                Return ResourceManager.GetString("TTSettingsExperimentalShowHistory", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsExperimentalShowIncommingCalls() As String
            Get
                Return ResourceManager.GetString("TTSettingsExperimentalShowIncommingCalls", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsExperimentalShowOutgoingCalls() As String
            Get
                Return ResourceManager.GetString("TTSettingsExperimentalShowOutgoingCalls", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsFileDialogFilter() As String
            Get
                Return ResourceManager.GetString("TTSettingsFileDialogFilter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsFileDialogTitle() As String
            Get
                Return ResourceManager.GetString("TTSettingsFileDialogTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsFrameCancel() As String
            Get
                Return ResourceManager.GetString("TTSettingsFrameCancel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsFrameConfigFile() As String
            Get
                Return ResourceManager.GetString("TTSettingsFrameConfigFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsFrameLogo() As String
            Get
                Return ResourceManager.GetString("TTSettingsFrameLogo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsFrameSaveClose() As String
            Get
                Return ResourceManager.GetString("TTSettingsFrameSaveClose", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsHotkeyAutoRedirect() As String
            Get
                Return ResourceManager.GetString("TTSettingsHotkeyAutoRedirect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsHotkeyChoose() As String
            Get
                Return ResourceManager.GetString("TTSettingsHotkeyChoose", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsHotkeyNoAutoRedirect() As String
            Get
                Return ResourceManager.GetString("TTSettingsHotkeyNoAutoRedirect", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsIntegrateInInternetExplorer() As String
            Get
                Return ResourceManager.GetString("TTSettingsIntegrateInInternetExplorer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsPopupBLF() As String
            Get
                Return ResourceManager.GetString("TTSettingsPopupBLF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsSendAutoPickup() As String
            Get
                Return ResourceManager.GetString("TTSettingsSendAutoPickup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsStartMaximized() As String
            Get
                Return ResourceManager.GetString("TTSettingsStartMaximized", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TTSettingsStartOnWindowsStart() As String
            Get
                Return ResourceManager.GetString("TTSettingsStartOnWindowsStart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property URLCompanyURL() As String
            Get
                Return ResourceManager.GetString("URLCompanyURL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property URLContactFileSpecification() As String
            Get
                Return ResourceManager.GetString("URLContactFileSpecification", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property URLDefaultNamespace() As String
            Get
                Return ResourceManager.GetString("URLDefaultNamespace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventInfoMessageDANameReplace() As String
            Get
                Return ResourceManager.GetString("UserEventInfoMessageDANameReplace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventInfoMessageDAReplace() As String
            Get
                Return ResourceManager.GetString("UserEventInfoMessageDAReplace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventInfoMessageOANameReplace() As String
            Get
                Return ResourceManager.GetString("UserEventInfoMessageOANameReplace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventInfoMessageOAReplace() As String
            Get
                Return ResourceManager.GetString("UserEventInfoMessageOAReplace", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventReplaceStringDA() As String
            Get
                Return ResourceManager.GetString("UserEventReplaceStringDA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventReplaceStringDAName() As String
            Get
                Return ResourceManager.GetString("UserEventReplaceStringDAName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventReplaceStringOA() As String
            Get
                Return ResourceManager.GetString("UserEventReplaceStringOA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserEventReplaceStringOAName() As String
            Get
                Return ResourceManager.GetString("UserEventReplaceStringOAName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WMRegistryProblemIERegOtherException() As String
            Get
                Return ResourceManager.GetString("WMRegistryProblemIERegOtherException", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WMRegistryProblemIERegSecurityException() As String
            Get
                Return ResourceManager.GetString("WMRegistryProblemIERegSecurityException", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WMRegistryProblemIERegStructure() As String
            Get
                Return ResourceManager.GetString("WMRegistryProblemIERegStructure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WMSaveProblemBalloonHeader() As String
            Get
                Return ResourceManager.GetString("WMSaveProblemBalloonHeader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WMSaveProblemCaseSaveFailed() As String
            Get
                Return ResourceManager.GetString("WMSaveProblemCaseSaveFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WMSaveProblemCaseSaveSucces() As String
            Get
                Return ResourceManager.GetString("WMSaveProblemCaseSaveSucces", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
