''' <summary>
''' Az abstract Observerable osztálynak a gyerekei figyelhető típusúak lesznek.
''' Egy IObserver objektum regisztrálhatja magát úgy, hogy meghívja a AddObserver(Me) metódust az Observable példánynál.
''' Ha az adatok az Observable-n belül változnak, akkor ő maga meghívhatja a Me.NotifyAll() metódust.
''' Ez meghívja az összes regisztrált objektumra az IObserver.Update() metódust, amiből az IObserver megtudhatja,
''' hogy valami változott. Ez a technika teszi lehetővé, hogy az egyes View osztályok szinkronban maradjanak.
''' </summary>
Public MustInherit Class Observerable
   ''' <summary>
   ''' An ArrayList allows duplicates, so an observer added twice is notified twice. Remove drops
   ''' only its first occurrence.
   ''' </summary>
   Private Observers As New System.Collections.ArrayList

   Public Sub AddObserver(ByVal Observer As IObserver)
      Me.Observers.Add(Observer)
   End Sub

   Public Sub RemoveObserver(ByVal Observer As IObserver)
      Me.Observers.Remove(Observer)
   End Sub

   Public Sub RemoveAllObservers()
      Me.Observers.Clear()
   End Sub

   Protected Sub NotifyAll()
      ' Observers are called in registration order. Adding or removing an observer inside
      ' Update changes the list mid-loop, and the enumerator then throws.
      For Each Observer As IObserver In Me.Observers
         Observer.Update()
      Next
   End Sub

   Protected Sub NotifyAll(ByVal args As Object)
      For Each Observer As IObserver In Me.Observers
         Observer.Update(args)
      Next
   End Sub
End Class
