''' <summary>
''' Contract for adding and removing IObserver instances, the counterpart to IObserver.Notify.
''' </summary>
Public Interface IObservable
    Sub Register(ByVal anObserver As IObserver)
    Sub UnRegister(ByVal anObserver As IObserver)
End Interface
