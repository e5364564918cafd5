Imports ADAT.Settings

Namespace Events
''' <summary>
''' Represents an event argument for the AccountDeleted event. Holds the deleted account.
''' </summary>
''' <remarks></remarks>
Public Class AccountDeletedEventArgs
  Inherits EventArgs

  ''' <summary>
  ''' Set only by the constructor. The property has no setter, so handlers cannot replace the
  ''' account. A null account is stored as given.
  ''' </summary>
  Private _ForAccount As SettingsAccount

  ''' <summary>
  ''' Gets the SettingsAccount that was deleted
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ForAccount As SettingsAccount
    Get
      Return _ForAccount
    End Get
  End Property

  ''' <summary>
  ''' Creates n new instance of the AccountDeletedEventArgs class
  ''' </summary>
  ''' <param name="account">The SettingsAccount that was deleted</param>
  ''' <remarks></remarks>
  Public Sub New(account As SettingsAccount)
    Me._ForAccount = account
  End Sub
End Class
End Namespace
