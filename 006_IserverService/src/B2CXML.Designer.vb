Option Strict Off
Option Explicit On

Partial Public Class B2CXML
    Inherits Global.System.Data.DataSet
    
    Partial Public Class isvReservationService_B2CRow
        Inherits Global.System.Data.DataRow
        
        Private tableisvReservationService_B2C As isvReservationService_B2CDataTable
        
        Public Property accom_Code() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accom_CodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.accom_CodeColumn) = value
            End Set
        End Property
        
        Public Property client_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.client_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.client_NameColumn) = value
            End Set
        End Property
        
        Public Property headcont_UniId() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.headcont_UniIdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.headcont_UniIdColumn) = value
            End Set
        End Property
        
        Public Property supply_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.supply_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.supply_NameColumn) = value
            End Set
        End Property
        
        Public Property progserv_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.progserv_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.progserv_NameColumn) = value
            End Set
        End Property
        
        Public Property accomcont_Free() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.accomcont_FreeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.accomcont_FreeColumn) = value
            End Set
        End Property
        
        Public Property headcount_Free() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.headcount_FreeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.headcount_FreeColumn) = value
            End Set
        End Property
        
        Public Property roomtype_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableisvReservationService_B2C.roomtype_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableisvReservationService_B2C.roomtype_NameColumn) = value
            End Set
        End Property
        
        Public Function Isprogserv_prog_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_prog_UniIdColumn)
        End Function
        
        Public Sub Setprogserv_prog_UniIdNull()
            Me(Me.tableisvReservationService_B2C.progserv_prog_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_RequiredNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_RequiredColumn)
        End Function
        
        Public Sub Setprogserv_RequiredNull()
            Me(Me.tableisvReservationService_B2C.progserv_RequiredColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_transgroup_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_transgroup_UniIdColumn)
        End Function
        
        Public Sub Setprogserv_transgroup_UniIdNull()
            Me(Me.tableisvReservationService_B2C.progserv_transgroup_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_client_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_client_TechIdColumn)
        End Function
        
        Public Sub Setprogserv_client_TechIdNull()
            Me(Me.tableisvReservationService_B2C.progserv_client_TechIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_realizeservice_TechIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_realizeservice_TechIdColumn)
        End Function
        
        Public Sub Setprogserv_realizeservice_TechIdNull()
            Me(Me.tableisvReservationService_B2C.progserv_realizeservice_TechIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_GroupNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_GroupColumn)
        End Function
        
        Public Sub Setprogserv_GroupNull()
            Me(Me.tableisvReservationService_B2C.progserv_GroupColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_SubGroupNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_SubGroupColumn)
        End Function
        
        Public Sub Setprogserv_SubGroupNull()
            Me(Me.tableisvReservationService_B2C.progserv_SubGroupColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_NonGroupNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_NonGroupColumn)
        End Function
        
        Public Sub Setprogserv_NonGroupNull()
            Me(Me.tableisvReservationService_B2C.progserv_NonGroupColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_InvoiceableNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_InvoiceableColumn)
        End Function
        
        Public Sub Setprogserv_InvoiceableNull()
            Me(Me.tableisvReservationService_B2C.progserv_InvoiceableColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_InsuredNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_InsuredColumn)
        End Function
        
        Public Sub Setprogserv_InsuredNull()
            Me(Me.tableisvReservationService_B2C.progserv_InsuredColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_servtype_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_servtype_UniIdColumn)
        End Function
        
        Public Sub Setprogserv_servtype_UniIdNull()
            Me(Me.tableisvReservationService_B2C.progserv_servtype_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccom_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accom_UniIdColumn)
        End Function
        
        Public Sub Setaccom_UniIdNull()
            Me(Me.tableisvReservationService_B2C.accom_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_supply_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_supply_UniIdColumn)
        End Function
        
        Public Sub Setprogserv_supply_UniIdNull()
            Me(Me.tableisvReservationService_B2C.progserv_supply_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_headcount_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_headcount_UniIdColumn)
        End Function
        
        Public Sub Setprogserv_headcount_UniIdNull()
            Me(Me.tableisvReservationService_B2C.progserv_headcount_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_DateFromNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_DateFromColumn)
        End Function
        
        Public Sub Setservprice_DateFromNull()
            Me(Me.tableisvReservationService_B2C.servprice_DateFromColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_DateToNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_DateToColumn)
        End Function
        
        Public Sub Setservprice_DateToNull()
            Me(Me.tableisvReservationService_B2C.servprice_DateToColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_MarginNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_MarginColumn)
        End Function
        
        Public Sub Setservprice_MarginNull()
            Me(Me.tableisvReservationService_B2C.servprice_MarginColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_PriceVATNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_PriceVATColumn)
        End Function
        
        Public Sub Setservprice_PriceVATNull()
            Me(Me.tableisvReservationService_B2C.servprice_PriceVATColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_PricePercentBitNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_PricePercentBitColumn)
        End Function
        
        Public Sub Setservprice_PricePercentBitNull()
            Me(Me.tableisvReservationService_B2C.servprice_PricePercentBitColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_PriceGrossNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_PriceGrossColumn)
        End Function
        
        Public Sub Setservprice_PriceGrossNull()
            Me(Me.tableisvReservationService_B2C.servprice_PriceGrossColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_PricePercentNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_PricePercentColumn)
        End Function
        
        Public Sub Setservprice_PricePercentNull()
            Me(Me.tableisvReservationService_B2C.servprice_PricePercentColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_brokzonename_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_brokzonename_UniIdColumn)
        End Function
        
        Public Sub Setservprice_brokzonename_UniIdNull()
            Me(Me.tableisvReservationService_B2C.servprice_brokzonename_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_BrokerageNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_BrokerageColumn)
        End Function
        
        Public Sub Setservprice_BrokerageNull()
            Me(Me.tableisvReservationService_B2C.servprice_BrokerageColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_brokeragepercentNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_brokeragepercentColumn)
        End Function
        
        Public Sub Setservprice_brokeragepercentNull()
            Me(Me.tableisvReservationService_B2C.servprice_brokeragepercentColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_brokeragepercentbitNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_brokeragepercentbitColumn)
        End Function
        
        Public Sub Setservprice_brokeragepercentbitNull()
            Me(Me.tableisvReservationService_B2C.servprice_brokeragepercentbitColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_SupplyPriceNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_SupplyPriceColumn)
        End Function
        
        Public Sub Setservprice_SupplyPriceNull()
            Me(Me.tableisvReservationService_B2C.servprice_SupplyPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_pricecurr_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_pricecurr_UniIdColumn)
        End Function
        
        Public Sub Setservprice_pricecurr_UniIdNull()
            Me(Me.tableisvReservationService_B2C.servprice_pricecurr_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_supplycurr_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_supplycurr_UniIdColumn)
        End Function
        
        Public Sub Setservprice_supplycurr_UniIdNull()
            Me(Me.tableisvReservationService_B2C.servprice_supplycurr_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_MondayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_MondayColumn)
        End Function
        
        Public Sub Setservprice_MondayNull()
            Me(Me.tableisvReservationService_B2C.servprice_MondayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_TuesdayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_TuesdayColumn)
        End Function
        
        Public Sub Setservprice_TuesdayNull()
            Me(Me.tableisvReservationService_B2C.servprice_TuesdayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_WednesdayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_WednesdayColumn)
        End Function
        
        Public Sub Setservprice_WednesdayNull()
            Me(Me.tableisvReservationService_B2C.servprice_WednesdayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_ThursdayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_ThursdayColumn)
        End Function
        
        Public Sub Setservprice_ThursdayNull()
            Me(Me.tableisvReservationService_B2C.servprice_ThursdayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_FridayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_FridayColumn)
        End Function
        
        Public Sub Setservprice_FridayNull()
            Me(Me.tableisvReservationService_B2C.servprice_FridayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_SaturdayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_SaturdayColumn)
        End Function
        
        Public Sub Setservprice_SaturdayNull()
            Me(Me.tableisvReservationService_B2C.servprice_SaturdayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_SundayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_SundayColumn)
        End Function
        
        Public Sub Setservprice_SundayNull()
            Me(Me.tableisvReservationService_B2C.servprice_SundayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_ExtensionFromNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_ExtensionFromColumn)
        End Function
        
        Public Sub Setservprice_ExtensionFromNull()
            Me(Me.tableisvReservationService_B2C.servprice_ExtensionFromColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservprice_ExtensionToNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servprice_ExtensionToColumn)
        End Function
        
        Public Sub Setservprice_ExtensionToNull()
            Me(Me.tableisvReservationService_B2C.servprice_ExtensionToColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_NameColumn)
        End Function
        
        Public Sub Setservrule_NameNull()
            Me(Me.tableisvReservationService_B2C.servrule_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_servruletype_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_servruletype_UniIdColumn)
        End Function
        
        Public Sub Setservrule_servruletype_UniIdNull()
            Me(Me.tableisvReservationService_B2C.servrule_servruletype_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_MainBedNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_MainBedColumn)
        End Function
        
        Public Sub Setservrule_MainBedNull()
            Me(Me.tableisvReservationService_B2C.servrule_MainBedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_ExtraBedNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_ExtraBedColumn)
        End Function
        
        Public Sub Setservrule_ExtraBedNull()
            Me(Me.tableisvReservationService_B2C.servrule_ExtraBedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_DayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_DayColumn)
        End Function
        
        Public Sub Setservrule_DayNull()
            Me(Me.tableisvReservationService_B2C.servrule_DayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_WeekDaysNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_WeekDaysColumn)
        End Function
        
        Public Sub Setservrule_WeekDaysNull()
            Me(Me.tableisvReservationService_B2C.servrule_WeekDaysColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_OtherNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_OtherColumn)
        End Function
        
        Public Sub Setservrule_OtherNull()
            Me(Me.tableisvReservationService_B2C.servrule_OtherColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_AdultNumberNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_AdultNumberColumn)
        End Function
        
        Public Sub Setservrule_AdultNumberNull()
            Me(Me.tableisvReservationService_B2C.servrule_AdultNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_ChildNumberNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_ChildNumberColumn)
        End Function
        
        Public Sub Setservrule_ChildNumberNull()
            Me(Me.tableisvReservationService_B2C.servrule_ChildNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_ChildCounterNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_ChildCounterColumn)
        End Function
        
        Public Sub Setservrule_ChildCounterNull()
            Me(Me.tableisvReservationService_B2C.servrule_ChildCounterColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isservrule_EachBedWithParentNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.servrule_EachBedWithParentColumn)
        End Function
        
        Public Sub Setservrule_EachBedWithParentNull()
            Me(Me.tableisvReservationService_B2C.servrule_EachBedWithParentColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsSumPriceNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.SumPriceColumn)
        End Function
        
        Public Sub SetSumPriceNull()
            Me(Me.tableisvReservationService_B2C.SumPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAmountNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.AmountColumn)
        End Function
        
        Public Sub SetAmountNull()
            Me(Me.tableisvReservationService_B2C.AmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsSelectedNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.SelectedColumn)
        End Function
        
        Public Sub SetSelectedNull()
            Me(Me.tableisvReservationService_B2C.SelectedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isunittype_UnitNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.unittype_UnitColumn)
        End Function
        
        Public Sub Setunittype_UnitNull()
            Me(Me.tableisvReservationService_B2C.unittype_UnitColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isunittype_NightNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.unittype_NightColumn)
        End Function
        
        Public Sub Setunittype_NightNull()
            Me(Me.tableisvReservationService_B2C.unittype_NightColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isunittype_DayNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.unittype_DayColumn)
        End Function
        
        Public Sub Setunittype_DayNull()
            Me(Me.tableisvReservationService_B2C.unittype_DayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isunittype_TripNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.unittype_TripColumn)
        End Function
        
        Public Sub Setunittype_TripNull()
            Me(Me.tableisvReservationService_B2C.unittype_TripColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isunittype_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.unittype_NameColumn)
        End Function
        
        Public Sub Setunittype_NameNull()
            Me(Me.tableisvReservationService_B2C.unittype_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isunittype_PersonNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.unittype_PersonColumn)
        End Function
        
        Public Sub Setunittype_PersonNull()
            Me(Me.tableisvReservationService_B2C.unittype_PersonColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomroomtype_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accomroomtype_UniIdColumn)
        End Function
        
        Public Sub Setaccomroomtype_UniIdNull()
            Me(Me.tableisvReservationService_B2C.accomroomtype_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomroomtype_BedNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accomroomtype_BedColumn)
        End Function
        
        Public Sub Setaccomroomtype_BedNull()
            Me(Me.tableisvReservationService_B2C.accomroomtype_BedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomroomtype_ExtraBedNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accomroomtype_ExtraBedColumn)
        End Function
        
        Public Sub Setaccomroomtype_ExtraBedNull()
            Me(Me.tableisvReservationService_B2C.accomroomtype_ExtraBedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomroomtype_DateHandlerNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accomroomtype_DateHandlerColumn)
        End Function
        
        Public Sub Setaccomroomtype_DateHandlerNull()
            Me(Me.tableisvReservationService_B2C.accomroomtype_DateHandlerColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Istransgroup_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.transgroup_NameColumn)
        End Function
        
        Public Sub Settransgroup_NameNull()
            Me(Me.tableisvReservationService_B2C.transgroup_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccom_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accom_NameColumn)
        End Function
        
        Public Sub Setaccom_NameNull()
            Me(Me.tableisvReservationService_B2C.accom_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccom_CodeNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accom_CodeColumn)
        End Function
        
        Public Sub Setaccom_CodeNull()
            Me(Me.tableisvReservationService_B2C.accom_CodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isclient_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.client_NameColumn)
        End Function
        
        Public Sub Setclient_NameNull()
            Me(Me.tableisvReservationService_B2C.client_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isheadcont_UniIdNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.headcont_UniIdColumn)
        End Function
        
        Public Sub Setheadcont_UniIdNull()
            Me(Me.tableisvReservationService_B2C.headcont_UniIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Issupply_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.supply_NameColumn)
        End Function
        
        Public Sub Setsupply_NameNull()
            Me(Me.tableisvReservationService_B2C.supply_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isprogserv_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.progserv_NameColumn)
        End Function
        
        Public Sub Setprogserv_NameNull()
            Me(Me.tableisvReservationService_B2C.progserv_NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isaccomcont_FreeNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.accomcont_FreeColumn)
        End Function
        
        Public Sub Setaccomcont_FreeNull()
            Me(Me.tableisvReservationService_B2C.accomcont_FreeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isheadcount_FreeNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.headcount_FreeColumn)
        End Function
        
        Public Sub Setheadcount_FreeNull()
            Me(Me.tableisvReservationService_B2C.headcount_FreeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function Isroomtype_NameNull() As Boolean
            Return Me.IsNull(Me.tableisvReservationService_B2C.roomtype_NameColumn)
        End Function
        
        Public Sub Setroomtype_NameNull()
            Me(Me.tableisvReservationService_B2C.roomtype_NameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Partial Public Class isvReservationService_B2CRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As isvReservationService_B2CRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
    End Class
    
End Class
