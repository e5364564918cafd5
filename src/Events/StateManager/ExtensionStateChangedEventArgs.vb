Namespace Events.StateManager
''' <summary>
''' Represends the argument for the EstensionStatusChanged event in the StateManager
''' </summary>
''' <remarks></remarks>
Public Class ExtensionStateChangedEventArgs
  Inherits EventArgs

  ''' <summary>
  ''' Gets or sets the extension for which the status changed
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Extension As String

  ''' <summary>
  ''' Gets or sets the  new status for the extension
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property State As Enums.ApplicationStatus

  ''' <summary>
  ''' Gets or sets a setting which determines if the EventArgs represent a state change for the currently logged on account or one of its monitored extensions
  ''' </summary>
  ''' <value>True if this extension is the one owned by current account; otherwise False</value>
  ''' <returns>True for the account that is currently signed in; otherwise False</returns>
  ''' <remarks></remarks>
  Public Property AboutCurrentAccount As Boolean

  ''' <summary>
  ''' Creates a new instance of ExtensionStateChangedEventArgs
  ''' </summary>
  ''' <param name="extension">The extension that changed it status</param>
  ''' <param name="state">The new status for the extension</param>
  ''' <param name="aboutCurrentAccount">True if this extension is the one owned by current account; otherwise False</param>
  ''' <remarks></remarks>
  Public Sub New(extension As String, state As Enums.ApplicationStatus, aboutCurrentAccount As Boolean)
    ' The values are not checked. Because the properties have public setters, handlers can still
    ' change extension, state and the current-account flag after construction.
    Me.Extension = extension
    Me.State = state
    Me.AboutCurrentAccount = aboutCurrentAccount
  End Sub
End Class
End Namespace
