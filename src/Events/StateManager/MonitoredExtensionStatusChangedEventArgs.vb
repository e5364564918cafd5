Imports Asterisk.NET.Manager.Event ' for now i reuse datatypes from ANM... I don't wish to change al this now...
Namespace Events.StateManager
''' <summary>
''' A status change of a watched extension: which extension, what kind of change, and the event that
''' caused it. TriggeringEvent is typed as EventArgs, so a handler must check and cast it to the
''' concrete type before reading its fields.
''' </summary>
Public Class MonitoredExtensionStatusChangedEventArgs
    Inherits EventArgs

#Region "Private Members"

    ''' <summary>
    ''' The Event that triggered the StatusChanged Event from the internal StateManager... The integration layer should analyze this to verify changes.
    ''' </summary>
    ''' <remarks></remarks>
    Private _TriggeringEvent As EventArgs


    ''' <summary>
    ''' A description of what has happened according to the state- or one of the other managers.
    ''' </summary>
    ''' <remarks></remarks>
    Private _EventType As Enums.StateManager.StatusChangedType


    Private _AboutExtension As String

#End Region


    ''' <summary>
    ''' The argument order is extension, trigger, type. This differs from
    ''' OwnExtensionStateChangedEventArgs, which puts the trigger after the caller details.
    ''' </summary>
    Sub New(ByVal IsAboutExtension As String, ByVal isTriggeredBy As EventArgs, ByVal isEventType As Enums.StateManager.StatusChangedType)
        Me.TriggeringEvent = isTriggeredBy
        Me.EventType = isEventType
        Me.AboutExtension = IsAboutExtension
    End Sub

    Public Property TriggeringEvent() As EventArgs
        Get
            Return Me._TriggeringEvent
        End Get
        Set(ByVal value As EventArgs)
            Me._TriggeringEvent = value
        End Set
    End Property

    Public Property EventType() As Enums.StateManager.StatusChangedType
        Get
            Return _EventType
        End Get
        Set(ByVal value As Enums.StateManager.StatusChangedType)
            _EventType = value
        End Set
    End Property

    Public Property AboutExtension() As String
        Get
            Return Me._AboutExtension
        End Get
        Set(ByVal value As String)
            Me._AboutExtension = value
        End Set
    End Property


End Class
End Namespace
