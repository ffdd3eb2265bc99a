''' <summary>
''' Shared date helpers. GetDateOnly keeps the year, month and day and sets the time to midnight.
''' IsDateInInterval is inclusive at both ends. IsDateIntervalInInterval reports overlap: it is true
''' when either end of the value range lies inside the reference range, or when the value range
''' covers it entirely. With reference days 10 to 20, a value range of 5 to 25 is true and 21 to 30
''' is false. The four-argument form compares dates only.
''' </summary>
Public Class DateTimeUtil
    Public Shared Function GetDateOnly(ByVal dateTimeValue As DateTime) As DateTime

        Return New DateTime(dateTimeValue.Year, dateTimeValue.Month, dateTimeValue.Day, 0, 0, 0)

    End Function
    Public Shared Function IsDateInInterval(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal dateValue As DateTime) As Boolean

        Return (startDate <= dateValue) AndAlso (dateValue <= endDate)

    End Function

Public Shared Function IsDateIntervalInInterval(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal startDateValue As DateTime, ByVal endDateValue As DateTime, ByVal useDateOnly As Boolean) As Boolean

If useDateOnly Then
startDate = DateTimeUtil.GetDateOnly(startDate)
endDate = DateTimeUtil.GetDateOnly(endDate)
startDateValue = DateTimeUtil.GetDateOnly(startDateValue)
endDateValue = DateTimeUtil.GetDateOnly(endDateValue)
End If

Return (IsDateInInterval(startDate, endDate, startDateValue) OrElse IsDateInInterval(startDate, endDate, endDateValue)) OrElse (startDateValue <= startDate AndAlso endDate <= endDateValue)

End Function

Public Shared Function IsDateIntervalInInterval(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal startDateValue As DateTime, ByVal endDateValue As DateTime) As Boolean

Return IsDateIntervalInInterval(startDate, endDate, startDateValue, endDateValue, True)

End Function

End Class
