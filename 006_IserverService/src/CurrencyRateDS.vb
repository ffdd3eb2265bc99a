''' <summary>
''' The active currency rates (istCurrencyRate) with the currency's name (curr_Name from istCurrency).
''' </summary>
Public Class CurrencyRateDS
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The set's only table. It is created once in InitClass and shared by everyone who reads the
    ''' istCurrencyRate property.
    ''' </summary>
    Private tableistCurrencyRate As istCurrencyRateDataTable

    ''' <summary>
    ''' The schema is built at construction, so a new set holds the empty table with its seven
    ''' columns and key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istCurrencyRate() As istCurrencyRateDataTable
        Get
            Return Me.tableistCurrencyRate
        End Get
    End Property

    ''' <summary>
    ''' DataSetName and Namespace give the root element name and namespace in WriteXml and GetXml
    ''' output. With constraints enforced, the currrate_UniId key is checked on every add.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CurrencyRateDS"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CurrencyRateDS.xsd"
        Me.EnforceConstraints = True
        Me.tableistCurrencyRate = New istCurrencyRateDataTable
        MyBase.Tables.Add(Me.tableistCurrencyRate)
    End Sub

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this table's members.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCurrencyRateDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columncurrrate_UniId As Global.System.Data.DataColumn

        Private columncurrrate_SysActive As Global.System.Data.DataColumn

        Private columncurrrate_curr_UniId As Global.System.Data.DataColumn

        Private columncurrrate_Date As Global.System.Data.DataColumn

        Private columncurrrate_Rate As Global.System.Data.DataColumn

        Private columncurrrate_Amount As Global.System.Data.DataColumn

        ''' <summary>
        ''' curr_Name sits in the same row as the rate fields. The set holds no currency table and
        ''' no relation, so the name is stored as given.
        ''' </summary>
        Private columncurr_Name As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istCurrencyRate")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes run from 0 to Count-1, and the cast holds because NewRowFromBuilder builds every
        ''' row of this table.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istCurrencyRateRow
            Get
                Return CType(Me.Rows(index), istCurrencyRateRow)
            End Get
        End Property

        ''' <summary>
        ''' A row whose currrate_UniId duplicates another row's throws ConstraintException when
        ''' added.
        ''' </summary>
        Public Sub AddistCurrencyRateRow(ByVal row As istCurrencyRateRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistCurrencyRateRow() As istCurrencyRateRow
            Return CType(Me.NewRow, istCurrencyRateRow)
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' No column gets a default or an expression, so every value except the generated id stays
        ''' DBNull until written. Ordinals follow this order, from currrate_UniId at 0 to curr_Name
        ''' at 6.
        ''' </summary>
        Private Sub InitClass()
            Me.columncurrrate_UniId = New Global.System.Data.DataColumn("currrate_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrrate_UniId)
            Me.columncurrrate_SysActive = New Global.System.Data.DataColumn("currrate_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrrate_SysActive)
            Me.columncurrrate_curr_UniId = New Global.System.Data.DataColumn("currrate_curr_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrrate_curr_UniId)
            Me.columncurrrate_Date = New Global.System.Data.DataColumn("currrate_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrrate_Date)
            ' Rate and amount are Decimal columns, stored exactly as given with no rounding or
            ' scale applied here.
            Me.columncurrrate_Rate = New Global.System.Data.DataColumn("currrate_Rate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrrate_Rate)
            Me.columncurrrate_Amount = New Global.System.Data.DataColumn("currrate_Amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrrate_Amount)
            Me.columncurr_Name = New Global.System.Data.DataColumn("curr_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurr_Name)
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columncurrrate_UniId}, True))
            ' Rows created in turn get currrate_UniId -1, -2, -3.
            Me.columncurrrate_UniId.AutoIncrement = True
            Me.columncurrrate_UniId.AutoIncrementSeed = -1
            Me.columncurrrate_UniId.AutoIncrementStep = -1
            Me.columncurrrate_UniId.AllowDBNull = False
            Me.columncurrrate_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' Every row the table creates, by NewRow or by a fill, becomes an istCurrencyRateRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istCurrencyRateRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istCurrencyRateRow)
        End Function
    End Class

    ''' <summary>
    ''' The row class has no typed properties. Values are read through the untyped indexer, for
    ''' example row("currrate_Rate"), which returns DBNull for an unset column instead of throwing,
    ''' so callers check for it themselves.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCurrencyRateRow
        Inherits Global.System.Data.DataRow

        Private tableistCurrencyRate As istCurrencyRateDataTable

        ''' <summary>
        ''' Only this table's NewRowFromBuilder builds the row, so the cast of Me.Table holds.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistCurrencyRate = CType(Me.Table, istCurrencyRateDataTable)
        End Sub
    End Class

End Class
