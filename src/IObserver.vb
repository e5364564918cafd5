''' <summary>
''' Receives notifications from an IObservable as an untyped object argument.
''' </summary>
Public Interface IObserver
    Sub Notify(ByVal anObject As Object)
End Interface
