''' <summary>
''' Keeps registered observers in a hashtable and passes one object to each of them when
''' NotifyObservers is called.
''' </summary>
Public Class ObservableImpl
    Implements IObservable

    Dim _observerContainer As Hashtable = New Hashtable

    Public Sub Register(ByVal anObserver As IObserver) Implements IObservable.Register
        ' Hashtable.Add throws ArgumentException if the same observer is registered twice.
        _observerContainer.Add(anObserver, anObserver)
    End Sub

    Public Sub UnRegister(ByVal anObserver As IObserver) Implements IObservable.UnRegister
        _observerContainer.Remove(anObserver)
    End Sub

    Public Sub NotifyObservers(ByVal anObject As Object)
        ' The order follows the hashtable, not the order of registration.
        For Each observer As IObserver In _observerContainer.Keys
            observer.Notify(anObject)
        Next
    End Sub
End Class
