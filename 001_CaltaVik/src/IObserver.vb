' Declares an observer notified through Update, with or without an argument object.
Option Explicit On 

Public Interface IObserver

    Overloads Sub Update()
    Overloads Sub Update(ByVal Args As Object)

End Interface
