''' <summary>
''' Holds event arguments for the CountStatusChange event
''' </summary>
''' <remarks></remarks>
Public Class CallLoggerEventArgs
  Inherits EventArgs

  ''' <summary>
  ''' The parameterless constructor leaves this Nothing until Data is set.
  ''' </summary>
  Private _data As String

  ''' <summary>
  ''' Gets or sets the data for the event, such as a phone number or call action
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Data As String
    Get
      Return _data
    End Get
    Set(value As String)
      _data = value
    End Set
  End Property

  ''' <summary>
  ''' Creates a new instance of the CallLoggerEventArgs class
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a new instance of the CallLoggerEventArgs class using a status code
  ''' </summary>
  ''' <param name="status"></param>
  ''' <remarks></remarks>
  Public Sub New(status As String)
    ' The status string goes into Data, so status codes and phone numbers share one field.
    Me._data = status
  End Sub
End Class
