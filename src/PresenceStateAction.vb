' Builds an AsterNET manager action named PresenceState whose Provider is the extension given to
' the constructor with a CustomPresence: prefix.
Imports AsterNET
Imports AsterNET.Manager.Action

''' <summary>
''' Represents a PresenceState action
''' </summary>
''' <remarks></remarks>
Public Class PresenceStateAction
  Inherits ManagerAction

  Private _Action As String = "PresenceState"

  Public Overrides ReadOnly Property Action As String
    Get
      Return _Action
    End Get
  End Property

  Public Property Provider As String
    Get
      ' The prefix is added on every read, so the setter stores only the bare extension; for
      ' example, extension 101 reads back as CustomPresence:101.
      Return "CustomPresence:" & providerValue
    End Get
    Set(value As String)
      providerValue = value
    End Set
  End Property

  Private providerValue As String

  Public Sub New(extension As String)
    Provider = extension
  End Sub
End Class
