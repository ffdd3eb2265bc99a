''' <summary>
''' Holds one Boolean flag per program module; a new instance has every flag False, since Boolean
''' fields default to False.
''' </summary>
Public Structure ProgramModulesStruct
  Dim Reservation As Boolean
  Dim Finance As Boolean
  Dim Travelmaking As Boolean
  Dim Travelin As Boolean
  Dim FlightTickets As Boolean
  Dim BookKeeping As Boolean
  Dim Insurance As Boolean
  Dim LeadersInfo As Boolean
  Dim B2B As Boolean
  Dim B2C As Boolean
  Dim Stock As Boolean
  Dim HR As Boolean
  Dim Complaint As Boolean
End Structure
