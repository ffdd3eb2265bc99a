''' <summary>
''' The exchange rates the MNB web service answers (GetCurrentExchangeRates): one row a currency,
''' Day = the Day element's date, Curr = the Rate element's curr, Unit = its unit, Rate = its value
''' (the HUF price of Unit pieces). MNBImporter fills it and takes the rates into istCurrencyRate.
''' </summary>
Public Class MNBCurrExRates
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The set's only table. InitClass creates it once and adds it to Tables, so this field and
    ''' Tables(0) are the same object for the life of the set.
    ''' </summary>
    Private tableMNBCurrExchangeRates As MNBCurrExchangeRatesDataTable

    ''' <summary>
    ''' InitClass runs in the constructor, so the table and its four columns exist before any caller
    ''' can add a row.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property MNBCurrExchangeRates() As MNBCurrExchangeRatesDataTable
        Get
            Return Me.tableMNBCurrExchangeRates
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "MNBCurrExRates"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/MNBCurrExRates.xsd"
        ' The table declares no constraints, so enforcement has nothing to check here: two rows
        ' with the same Day and Curr are both kept.
        Me.EnforceConstraints = True
        Me.tableMNBCurrExchangeRates = New MNBCurrExchangeRatesDataTable
        MyBase.Tables.Add(Me.tableMNBCurrExchangeRates)
    End Sub

    ''' <summary>
    ''' Typed table over Day, Curr, Unit and Rate. The two overrides at its end make NewRow produce
    ''' MNBCurrExchangeRatesRow, and the casts in Item and NewMNBCurrExchangeRatesRow rely on that.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class MNBCurrExchangeRatesDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnDay As Global.System.Data.DataColumn

        Private columnCurr As Global.System.Data.DataColumn

        Private columnUnit As Global.System.Data.DataColumn

        Private columnRate As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("MNBCurrExchangeRates")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every row in Rows. It is 0 until MNBImporter.Import has added rows.
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property DayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDay
            End Get
        End Property

        Friend ReadOnly Property CurrColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurr
            End Get
        End Property

        Friend ReadOnly Property UnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUnit
            End Get
        End Property

        Friend ReadOnly Property RateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRate
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row. An index outside 0 to Count - 1 throws from the
        ''' Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As MNBCurrExchangeRatesRow
            Get
                Return CType(Me.Rows(index), MNBCurrExchangeRatesRow)
            End Get
        End Property

        Public Sub AddMNBCurrExchangeRatesRow(ByVal row As MNBCurrExchangeRatesRow)
            ' The row must come from NewMNBCurrExchangeRatesRow on this table. Adding a row that
            ' already belongs to another table throws.
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The new row is detached and all four fields are DBNull until set, so reading one before
        ''' assigning it throws StrongTypingException.
        ''' </summary>
        Public Function NewMNBCurrExchangeRatesRow() As MNBCurrExchangeRatesRow
            Return CType(Me.NewRow, MNBCurrExchangeRatesRow)
        End Function

        ''' <summary>
        ''' Lets For Each walk the table directly. Each item is a DataRow that the loop casts to the
        ''' typed row, as MNBImporter does.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            ' No column has a default value or forbids DBNull, so a row added with a field left
            ' unset keeps DBNull there.
            Me.columnDay = New Global.System.Data.DataColumn("Day", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDay)
            Me.columnCurr = New Global.System.Data.DataColumn("Curr", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurr)
            Me.columnUnit = New Global.System.Data.DataColumn("Unit", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUnit)
            ' Decimal keeps the parsed rate digit for digit, so the equality test on currrate_Rate
            ' in MNBImporter compares the exact value read from the service.
            Me.columnRate = New Global.System.Data.DataColumn("Rate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRate)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Called by NewRow and when rows are loaded. Returning the typed row here is what
            ' makes the CType casts in this table succeed.
            Return New MNBCurrExchangeRatesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MNBCurrExchangeRatesRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class MNBCurrExchangeRatesRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table, cached once so each property reaches its DataColumn without casting
        ''' Me.Table again.
        ''' </summary>
        Private tableMNBCurrExchangeRates As MNBCurrExchangeRatesDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMNBCurrExchangeRates = CType(Me.Table, MNBCurrExchangeRatesDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        ''' <summary>
        ''' The getter goes through Field, so an unset Day throws instead of returning a default
        ''' date.
        ''' </summary>
        Public Property Day() As Date
            Get
                Return CType(Me.Field(Me.tableMNBCurrExchangeRates.DayColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableMNBCurrExchangeRates.DayColumn) = Value
            End Set
        End Property

        Public Property Curr() As String
            Get
                Return CType(Me.Field(Me.tableMNBCurrExchangeRates.CurrColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableMNBCurrExchangeRates.CurrColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Unit and Rate are stored as a pair and the importer compares both, so a change in Unit
        ''' alone, with the same Rate, counts as a new rate.
        ''' </summary>
        Public Property Unit() As Integer
            Get
                Return CType(Me.Field(Me.tableMNBCurrExchangeRates.UnitColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableMNBCurrExchangeRates.UnitColumn) = Value
            End Set
        End Property

        Public Property Rate() As Decimal
            Get
                Return CType(Me.Field(Me.tableMNBCurrExchangeRates.RateColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableMNBCurrExchangeRates.RateColumn) = Value
            End Set
        End Property
    End Class

End Class
