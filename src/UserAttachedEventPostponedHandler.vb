' Bundles an event type, an account and its parameters into one object with public fields;
' Generate is a shared shortcut to the three-argument constructor.
Imports ADAT.Events
Imports ADAT.Enums

Public Class UserAttachedEventPostponedHandler

    Public EventType As SettingsADATEventType
    Public account As SettingsAccount
    Public parameters As UserAttachedEventParameters

    ''' <summary>
    ''' Leaves EventType at value 0 and both references at Nothing.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(EventType As SettingsADATEventType, account As SettingsAccount, parameters As UserAttachedEventParameters)

        Me.EventType = EventType
        Me.account = account
        Me.parameters = parameters

    End Sub

    Public Shared Function Generate(EventType As SettingsADATEventType, account As SettingsAccount, parameters As UserAttachedEventParameters) As UserAttachedEventPostponedHandler

        Dim postponedHandler As New UserAttachedEventPostponedHandler(EventType, account, parameters)

        Return postponedHandler

    End Function

End Class
