Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Accounts() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("Accounts"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("Accounts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property HotkeyAlt() As Boolean
            Get
                Return CType(Me("HotkeyAlt"),Boolean)
            End Get
            Set
                Me("HotkeyAlt") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HotkeyCtrl() As Boolean
            Get
                Return CType(Me("HotkeyCtrl"),Boolean)
            End Get
            Set
                Me("HotkeyCtrl") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HotkeyShift() As Boolean
            Get
                Return CType(Me("HotkeyShift"),Boolean)
            End Get
            Set
                Me("HotkeyShift") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("67")>  _
        Public Property HotkeyKey() As Integer
            Get
                Return CType(Me("HotkeyKey"),Integer)
            End Get
            Set
                Me("HotkeyKey") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property DefaultCalloutAccount() As Integer
            Get
                Return CType(Me("DefaultCalloutAccount"),Integer)
            End Get
            Set
                Me("DefaultCalloutAccount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowADATOnStart() As Boolean
            Get
                Return CType(Me("ShowADATOnStart"),Boolean)
            End Get
            Set
                Me("ShowADATOnStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoConnectOnCalling() As Boolean
            Get
                Return CType(Me("AutoConnectOnCalling"),Boolean)
            End Get
            Set
                Me("AutoConnectOnCalling") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property OnlyOwnExtensionEvents() As Boolean
            Get
                Return CType(Me("OnlyOwnExtensionEvents"),Boolean)
            End Get
            Set
                Me("OnlyOwnExtensionEvents") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MainformPosition() As Global.System.Drawing.Point
            Get
                Return CType(Me("MainformPosition"),Global.System.Drawing.Point)
            End Get
            Set
                Me("MainformPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoPickupOnDial() As Boolean
            Get
                Return CType(Me("AutoPickupOnDial"),Boolean)
            End Get
            Set
                Me("AutoPickupOnDial") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoConnectOnStartup() As Boolean
            Get
                Return CType(Me("AutoConnectOnStartup"),Boolean)
            End Get
            Set
                Me("AutoConnectOnStartup") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoReconnectOnFailure() As Boolean
            Get
                Return CType(Me("AutoReconnectOnFailure"),Boolean)
            End Get
            Set
                Me("AutoReconnectOnFailure") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property OpacityFocus() As UShort
            Get
                Return CType(Me("OpacityFocus"),UShort)
            End Get
            Set
                Me("OpacityFocus") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AlwaysOnTopIfOpened() As Boolean
            Get
                Return CType(Me("AlwaysOnTopIfOpened"),Boolean)
            End Get
            Set
                Me("AlwaysOnTopIfOpened") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HotkeyDirectDial() As Boolean
            Get
                Return CType(Me("HotkeyDirectDial"),Boolean)
            End Get
            Set
                Me("HotkeyDirectDial") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property SuggestItemCount() As UShort
            Get
                Return CType(Me("SuggestItemCount"),UShort)
            End Get
            Set
                Me("SuggestItemCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("80")>  _
        Public Property OpacityNonFocus() As UShort
            Get
                Return CType(Me("OpacityNonFocus"),UShort)
            End Get
            Set
                Me("OpacityNonFocus") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ContactsImportFromOutlook() As Boolean
            Get
                Return CType(Me("ContactsImportFromOutlook"),Boolean)
            End Get
            Set
                Me("ContactsImportFromOutlook") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ContactsImportURI() As String
            Get
                Return CType(Me("ContactsImportURI"),String)
            End Get
            Set
                Me("ContactsImportURI") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ContactsImportURIenabled() As Boolean
            Get
                Return CType(Me("ContactsImportURIenabled"),Boolean)
            End Get
            Set
                Me("ContactsImportURIenabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property HorizontalPopupsPosition() As Integer
            Get
                Return CType(Me("HorizontalPopupsPosition"),Integer)
            End Get
            Set
                Me("HorizontalPopupsPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PopupBLFonAcitivity() As Boolean
            Get
                Return CType(Me("PopupBLFonAcitivity"),Boolean)
            End Get
            Set
                Me("PopupBLFonAcitivity") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LogFileLocation() As String
            Get
                Return CType(Me("LogFileLocation"),String)
            End Get
            Set
                Me("LogFileLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HasBeenUpgraded() As Boolean
            Get
                Return CType(Me("HasBeenUpgraded"),Boolean)
            End Get
            Set
                Me("HasBeenUpgraded") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property HorizontalMessagesPosition() As Integer
            Get
                Return CType(Me("HorizontalMessagesPosition"),Integer)
            End Get
            Set
                Me("HorizontalMessagesPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PhonebookSuggestionsAbove() As Boolean
            Get
                Return CType(Me("PhonebookSuggestionsAbove"),Boolean)
            End Get
            Set
                Me("PhonebookSuggestionsAbove") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PhonebookDialOnClick() As Boolean
            Get
                Return CType(Me("PhonebookDialOnClick"),Boolean)
            End Get
            Set
                Me("PhonebookDialOnClick") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property LogWindowShowIncomming() As Boolean
            Get
                Return CType(Me("LogWindowShowIncomming"),Boolean)
            End Get
            Set
                Me("LogWindowShowIncomming") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property LogWindowShowOutgoing() As Boolean
            Get
                Return CType(Me("LogWindowShowOutgoing"),Boolean)
            End Get
            Set
                Me("LogWindowShowOutgoing") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SettingsChangeRequiresReinit() As Boolean
            Get
                Return CType(Me("SettingsChangeRequiresReinit"),Boolean)
            End Get
            Set
                Me("SettingsChangeRequiresReinit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowHistoryWindow() As Boolean
            Get
                Return CType(Me("ShowHistoryWindow"),Boolean)
            End Get
            Set
                Me("ShowHistoryWindow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property OldVersionOriginate() As Boolean
            Get
                Return CType(Me("OldVersionOriginate"),Boolean)
            End Get
            Set
                Me("OldVersionOriginate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DatabaseFileLocation() As String
            Get
                Return CType(Me("DatabaseFileLocation"),String)
            End Get
            Set
                Me("DatabaseFileLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property DefaultBalloonTimeout() As Integer
            Get
                Return CType(Me("DefaultBalloonTimeout"),Integer)
            End Get
            Set
                Me("DefaultBalloonTimeout") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                Return My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
