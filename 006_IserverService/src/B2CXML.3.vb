' Gives typed access to the columns of one isvReservationService_B2C row, so callers read and
' write prices, rule flags, unit-type flags, room-type counts and names without casting boxed
' cells themselves. Each getter finds its DataColumn through the tableisvReservationService_B2C
' reference, reads the boxed value with the DataRow indexer and converts it with CType. Each
' setter writes back through the same indexer, so the usual ADO.NET column type checks, change
' events and RowState tracking apply. Most getters wrap a failed conversion in a
' StrongTypingException; the servprice_UniId, servrule_UniId and unittype_UniId getters do not.
' Option Strict Off lets assignments to these properties narrow implicitly before the value
' reaches the row.
Option Strict Off
Option Explicit On

Partial Public Class B2CXML
    Inherits Global.System.Data.DataSet
    
    Partial Public Class isvReservationService_B2CRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Indexing by the DataColumn object instead of a column name string skips the name lookup
        ''' on every access. Every wrapped property below follows the same read path: look up the
        ''' cell, convert it, and rethrow any cast failure as StrongTypingException.
        ''' </summary>
        Public Property servprice_PricePercentBit() As Boolean
            Get
                ' The Try covers only the conversion. A DBNull cell has no conversion to Boolean,
                ' so CType raises InvalidCastException, and the Catch below handles it.
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_PricePercentBitColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    ' The original InvalidCastException is kept as InnerException. Because
                    ' StrongTypingException derives from DataException, callers can catch one type
                    ' for a failed read of any wrapped column in this row.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Outside BeginEdit, the value applies at once and an unchanged attached row
                ' becomes Modified. Inside an edit, it stays a proposed value until EndEdit. If
                ' the value cannot be converted to the column's DataType, the row raises
                ' ArgumentException.
                Me(Me.tableisvReservationService_B2C.servprice_PricePercentBitColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read as Decimal, so a cell holding 1250.50 comes back as 1250.50 with no rounding.
        ''' SumPrice and Amount further down are Integer instead.
        ''' </summary>
        Public Property servprice_PriceGross() As Decimal
            Get
                Try 
                    ' CType on an Object converts at run time, so any boxed number convertible to
                    ' Decimal succeeds. Only values with no conversion, such as DBNull, reach the
                    ' Catch.
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_PriceGrossColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' An Integer argument widens to Decimal before it is boxed. For example, 100
                ' arrives in the column as 100D.
                Me(Me.tableisvReservationService_B2C.servprice_PriceGrossColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' No range is checked here. Negative values or values above 100 pass through to the row
        ''' unchanged.
        ''' </summary>
        Public Property servprice_PricePercent() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_PricePercentColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    ' The message always mentions DBNull, but any InvalidCastException from the
                    ' conversion produces this same text.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Under Option Strict Off, a Decimal or Double argument is narrowed implicitly
                ' with banker's rounding. For example, 12.5 is stored as 12 and 13.5 as 14.
                Me(Me.tableisvReservationService_B2C.servprice_PricePercentColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' If the cell is DBNull, reading this property throws. Calling IsNull on the row with this
        ''' column tests for that case without an exception.
        ''' </summary>
        Public Property servprice_brokzonename_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_brokzonename_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_brokzonename_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Decimal column, read and written the same way as servprice_PriceGross, so fractional
        ''' amounts survive the round trip.
        ''' </summary>
        Public Property servprice_Brokerage() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_BrokerageColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_BrokerageColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Held as Decimal, unlike the Integer servprice_PricePercent. A value such as 2.5 is kept
        ''' exactly rather than rounded.
        ''' </summary>
        Public Property servprice_brokeragepercent() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_brokeragepercentColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_brokeragepercentColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column, separate from servprice_brokeragepercent. This code does not tie the two
        ''' together, so either one can be set without the other.
        ''' </summary>
        Public Property servprice_brokeragepercentbit() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_brokeragepercentbitColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_brokeragepercentbitColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Decimal. Nothing here relates it to servprice_PriceGross or servprice_Brokerage; each
        ''' column is stored and read on its own.
        ''' </summary>
        Public Property servprice_SupplyPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_SupplyPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_SupplyPriceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This getter has no Try. A DBNull cell raises a plain InvalidCastException, so a caller
        ''' that catches only StrongTypingException will not catch this failure.
        ''' </summary>
        Public Property servprice_UniId() As Integer
            Get
                ' The conversion failure propagates directly from CType, with the VB runtime's own
                ' message instead of the DBNull text used elsewhere in this row.
                Return CType(Me(Me.tableisvReservationService_B2C.servprice_UniIdColumn),Integer)
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer identifier, read with the wrapped pattern. DBNull here becomes a
        ''' StrongTypingException, not a zero.
        ''' </summary>
        Public Property servprice_pricecurr_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_pricecurr_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_pricecurr_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of servprice_pricecurr_UniId. The two Integers are stored separately, and
        ''' nothing here checks whether they match.
        ''' </summary>
        Public Property servprice_supplycurr_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_supplycurr_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_supplycurr_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each weekday is its own Boolean column. No property here combines them, so code testing
        ''' a date must map its DayOfWeek to the matching property itself.
        ''' </summary>
        Public Property servprice_Monday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_MondayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_MondayColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as servprice_Monday. A DBNull cell throws rather than reading as False.
        ''' </summary>
        Public Property servprice_Tuesday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_TuesdayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_TuesdayColumn) = value
            End Set
        End Property
        
        Public Property servprice_Wednesday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_WednesdayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_WednesdayColumn) = value
            End Set
        End Property
        
        Public Property servprice_Thursday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_ThursdayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_ThursdayColumn) = value
            End Set
        End Property
        
        Public Property servprice_Friday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_FridayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_FridayColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Seventh of the seven weekday flags. As with the others, a value written here changes
        ''' only this column.
        ''' </summary>
        Public Property servprice_Saturday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_SaturdayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_SaturdayColumn) = value
            End Set
        End Property
        
        Public Property servprice_Sunday() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_SundayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_SundayColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer. It is paired by name with servprice_ExtensionTo, but nothing here checks the
        ''' two against each other.
        ''' </summary>
        Public Property servprice_ExtensionFrom() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_ExtensionFromColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_ExtensionFromColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as given. For example, ExtensionFrom 10 with ExtensionTo 5 is accepted by both
        ''' setters without complaint.
        ''' </summary>
        Public Property servprice_ExtensionTo() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servprice_ExtensionToColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servprice_ExtensionToColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like servprice_UniId, this getter has no Try, so DBNull surfaces as a raw
        ''' InvalidCastException instead of StrongTypingException.
        ''' </summary>
        Public Property servrule_UniId() As Integer
            Get
                Return CType(Me(Me.tableisvReservationService_B2C.servrule_UniIdColumn),Integer)
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' For a DBNull cell the VB conversion to String fails, so this getter throws rather than
        ''' returning Nothing or an empty string.
        ''' </summary>
        Public Property servrule_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_NameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer identifier with the wrapped pattern. Reading it on a row where the cell is
        ''' DBNull throws StrongTypingException.
        ''' </summary>
        Public Property servrule_servruletype_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_servruletype_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_servruletype_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean read with the wrapped pattern. A DBNull cell never reads as False; it throws.
        ''' </summary>
        Public Property servrule_MainBed() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_MainBedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_MainBedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Separate Boolean column from servrule_MainBed. Both may be True or both False at once,
        ''' since nothing here relates them.
        ''' </summary>
        Public Property servrule_ExtraBed() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_ExtraBedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_ExtraBedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' One of three Booleans with servrule_WeekDays and servrule_Other. The setters do not make
        ''' them exclusive, so any combination can be stored.
        ''' </summary>
        Public Property servrule_Day() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_DayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_DayColumn) = value
            End Set
        End Property
        
        Public Property servrule_WeekDays() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_WeekDaysColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_WeekDaysColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same wrapped Boolean read. Its value is independent of servrule_Day and
        ''' servrule_WeekDays.
        ''' </summary>
        Public Property servrule_Other() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_OtherColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_OtherColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer count with no lower bound enforced. A value such as -1 is written and read back
        ''' unchanged.
        ''' </summary>
        Public Property servrule_AdultNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_AdultNumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_AdultNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer. Under Option Strict Off, a Double such as 2.5 is rounded to 2 before it is
        ''' stored.
        ''' </summary>
        Public Property servrule_ChildNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_ChildNumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_ChildNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer column read like servrule_ChildNumber. The two are separate cells, and nothing
        ''' keeps them in step.
        ''' </summary>
        Public Property servrule_ChildCounter() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_ChildCounterColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_ChildCounterColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean with the wrapped pattern. A DBNull cell raises StrongTypingException instead of
        ''' defaulting.
        ''' </summary>
        Public Property servrule_EachBedWithParent() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.servrule_EachBedWithParentColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.servrule_EachBedWithParentColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed Integer, unlike the Decimal price columns. A cell holding 99 reads as 99, and a
        ''' Decimal 99.5 assigned here is rounded to 100 by banker's rounding.
        ''' </summary>
        Public Property SumPrice() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.SumPriceColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.SumPriceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer with the same wrapped read. A DBNull cell throws StrongTypingException rather
        ''' than reading as 0.
        ''' </summary>
        Public Property Amount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.AmountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.AmountColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed Integer, not Boolean. Any whole number, such as 0, 1 or 7, is stored and returned
        ''' unchanged.
        ''' </summary>
        Public Property Selected() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.SelectedColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.SelectedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' One of four Booleans with unittype_Night, unittype_Day and unittype_Trip, plus
        ''' unittype_Person. None of the setters clears the others.
        ''' </summary>
        Public Property unittype_Unit() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.unittype_UnitColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.unittype_UnitColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Third getter without a Try. DBNull here raises InvalidCastException directly.
        ''' </summary>
        Public Property unittype_UniId() As Integer
            Get
                Return CType(Me(Me.tableisvReservationService_B2C.unittype_UniIdColumn),Integer)
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.unittype_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Wrapped Boolean read, independent of unittype_Unit and unittype_Day.
        ''' </summary>
        Public Property unittype_Night() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.unittype_NightColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.unittype_NightColumn) = value
            End Set
        End Property
        
        Public Property unittype_Day() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.unittype_DayColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.unittype_DayColumn) = value
            End Set
        End Property
        
        Public Property unittype_Trip() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.unittype_TripColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.unittype_TripColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String column. Reading a DBNull cell throws StrongTypingException; it does not return
        ''' Nothing.
        ''' </summary>
        Public Property unittype_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.unittype_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.unittype_NameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Wrapped Boolean. A value written here changes only this column and none of the other
        ''' unittype flags.
        ''' </summary>
        Public Property unittype_Person() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.unittype_PersonColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.unittype_PersonColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the three unwrapped identifier getters, this one converts a DBNull failure into
        ''' StrongTypingException.
        ''' </summary>
        Public Property accomroomtype_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accomroomtype_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.accomroomtype_UniIdColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer count with no range check. Zero and negative values are accepted by the setter
        ''' as written.
        ''' </summary>
        Public Property accomroomtype_Bed() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accomroomtype_BedColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.accomroomtype_BedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Separate Integer from accomroomtype_Bed. For example, Bed 2 and ExtraBed 1 are stored as
        ''' two independent cells.
        ''' </summary>
        Public Property accomroomtype_ExtraBed() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accomroomtype_ExtraBedColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.accomroomtype_ExtraBedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean with the wrapped pattern. A DBNull cell throws instead of reading as False.
        ''' </summary>
        Public Property accomroomtype_DateHandler() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accomroomtype_DateHandlerColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.accomroomtype_DateHandlerColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String read through the same VB conversion as the other name columns, so DBNull throws
        ''' StrongTypingException.
        ''' </summary>
        Public Property transgroup_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.transgroup_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.transgroup_NameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last typed column of the row. Like the other String getters, it converts the boxed cell
        ''' with CType and wraps a failure in StrongTypingException.
        ''' </summary>
        Public Property accom_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accom_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Written through the DataRow indexer. The table enforces any MaxLength or
                ' AllowDBNull settings on the column, not this setter.
                Me(Me.tableisvReservationService_B2C.accom_NameColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
