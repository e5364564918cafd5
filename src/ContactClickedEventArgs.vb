''' <summary>
''' Holds event argument for the ContactClicked event.
''' </summary>
''' <remarks></remarks>
Public Class ContactClickedEventArgs
  Inherits EventArgs

  Private _extension As String
  Private _extensionName As String

  ''' <summary>
  ''' The extension of the contact that was clicked.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Extension() As String
    Get
      Return Me._extension
    End Get
    Set(value As String)
      Me._extension = value
    End Set
  End Property

  ''' <summary>
  ''' The name of the contact that was clicked.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property ExtensionName() As String
    Get
      Return Me._extensionName
    End Get
    Set(value As String)
      Me._extensionName = value
    End Set
  End Property

  ''' <summary>
  ''' Creates a new instance of the ClickedContactEventArgs class
  ''' </summary>
  ''' <param name="extension">The extension of the clicked contact</param>
  ''' <param name="extensionName">The name of the cliecked contact</param>
  ''' <remarks></remarks>
  Public Sub New(extension As String, extensionName As String)
    ' Both values go through the public setters, with no checks, so a null or empty extension or
    ' name passes through. Handlers can reassign either value later.
    Me.Extension = extension
    Me.ExtensionName = extensionName
  End Sub
End Class
