''' <summary>
''' Holds a fixed pair of dates set in the constructor; IsValidInterval accepts equal dates, so a
''' range whose start equals its end is valid.
''' </summary>
Public Class DateTimeInterval
	Private _dateFrom As Date
	Private _dateTo As Date

	Public Sub New(ByVal dateFrom As Date, ByVal dateTo As Date)
		_dateFrom = dateFrom
		_dateTo = dateTo
	End Sub

	Public ReadOnly Property DateFrom() As Date
		Get
			Return _dateFrom
		End Get
	End Property

	Public ReadOnly Property DateTo() As Date
		Get
			Return _dateTo
		End Get
	End Property

       Public Function IsValidInterval() As Boolean
           Return Me.DateFrom <= Me.DateTo
       End Function

End Class
