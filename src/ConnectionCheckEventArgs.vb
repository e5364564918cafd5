Imports ADAT.Enums

''' <summary>
''' Holds event arguments for the connection status changed event.
''' </summary>
''' <remarks></remarks>
Public Class ConnectionCheckEventArgs
  Inherits EventArgs

  ''' <summary>
  ''' ReadOnly and assigned only in the constructor, so the status cannot change once the event args
  ''' exist.
  ''' </summary>
  Private ReadOnly _status As ConnectionCheckStatus

  ''' <summary>
  ''' Gets the new ConnectionCheckStatus that the status changed to.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property Status As ConnectionCheckStatus
    Get
      Return Me._status
    End Get
  End Property

  ''' <summary>
  ''' Creates a new instance of the ConnectionCheckEventArgs class
  ''' </summary>
  ''' <param name="status">The new ConnectionCheckStatus</param>
  ''' <remarks></remarks>
  Public Sub New(status As ConnectionCheckStatus)
    Me._status = status
  End Sub
End Class
