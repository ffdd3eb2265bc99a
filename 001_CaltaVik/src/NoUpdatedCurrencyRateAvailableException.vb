''' <summary>
''' Exception with a fixed Hungarian message saying no fresh currency rate is available.
''' </summary>
Public Class NoUpdatedCurrencyRateAvailableException

  Inherits Exception

  Public Sub New()
    MyBase.New("Nincs friss valutaárfolyam!")
  End Sub

End Class
