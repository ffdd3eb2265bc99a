''' <summary>
''' The agent's configuration row (istCenterConfig), filled by istCenterConfigSP_Select. A blank row
''' (the service's fallback when the table is empty) gets the defaults: no cycle update, 300 seconds.
''' </summary>
Public Class CenterConfigDS
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The set's only table. InitClass creates it once and the istCenterConfig property returns
    ''' that same instance, so every caller reads and writes the same rows.
    ''' </summary>
    Private tableistCenterConfig As istCenterConfigDataTable

    ''' <summary>
    ''' The constructor builds the whole schema at once. A new set therefore holds an empty
    ''' istCenterConfig table with all six columns and its key in place, ready for a fill or for
    ''' rows added through the typed methods.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Browsable(False) keeps the table off designer property grids. Content tells the designer to
    ''' serialize what the table holds rather than the reference to it.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istCenterConfig() As istCenterConfigDataTable
        Get
            Return Me.tableistCenterConfig
        End Get
    End Property

    ''' <summary>
    ''' DataSetName and Namespace become the root element name and its namespace when the set is
    ''' written with WriteXml or GetXml. The empty Prefix writes that namespace as the default one.
    ''' EnforceConstraints = True makes the UniId key checked each time a row is added.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CenterConfigDS"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CenterConfigDS.xsd"
        Me.EnforceConstraints = True
        Me.tableistCenterConfig = New istCenterConfigDataTable
        MyBase.Tables.Add(Me.tableistCenterConfig)
    End Sub

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this table's members instead of into them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCenterConfigDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columncenterconf_UniId As Global.System.Data.DataColumn

        Private columncenterconf_CycleUpdate As Global.System.Data.DataColumn

        Private columncenterconf_UdpUpdate As Global.System.Data.DataColumn

        Private columncenterconf_CycleTimer As Global.System.Data.DataColumn

        Private columncenterconf_ModuleCode As Global.System.Data.DataColumn

        Private columncenterconf_MiteniaPubKey As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istCenterConfig")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Count is Rows.Count. A row marked Deleted is still counted until AcceptChanges removes
        ''' it.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The Friend column accessors let the typed row properties index by DataColumn object
        ''' instead of looking a name up on each read. They are visible only inside this assembly.
        ''' </summary>
        Friend ReadOnly Property centerconf_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenterconf_UniId
            End Get
        End Property

        Friend ReadOnly Property centerconf_CycleUpdateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenterconf_CycleUpdate
            End Get
        End Property

        Friend ReadOnly Property centerconf_UdpUpdateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenterconf_UdpUpdate
            End Get
        End Property

        Friend ReadOnly Property centerconf_CycleTimerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenterconf_CycleTimer
            End Get
        End Property

        Friend ReadOnly Property centerconf_ModuleCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenterconf_ModuleCode
            End Get
        End Property

        Friend ReadOnly Property centerconf_MiteniaPubKeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenterconf_MiteniaPubKey
            End Get
        End Property

        ''' <summary>
        ''' Valid indexes run from 0 to Count-1, and any other index fails in Rows before the cast.
        ''' The cast itself holds because NewRowFromBuilder makes every row of this table an
        ''' istCenterConfigRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istCenterConfigRow
            Get
                Return CType(Me.Rows(index), istCenterConfigRow)
            End Get
        End Property

        ''' <summary>
        ''' Rows.Add attaches the row and checks the UniId key. A row whose centerconf_UniId matches
        ''' another row's throws ConstraintException, and a row that already belongs to a table
        ''' makes Add throw.
        ''' </summary>
        Public Sub AddistCenterConfigRow(ByVal row As istCenterConfigRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The returned row is detached: it has this table's schema but is not in Rows until
        ''' AddistCenterConfigRow. It already reads False, False and 300 for the three defaulted
        ''' columns.
        ''' </summary>
        Public Function NewistCenterConfigRow() As istCenterConfigRow
            Return CType(Me.NewRow, istCenterConfigRow)
        End Function

        ''' <summary>
        ''' For Each over the table yields the rows themselves, typed, in Rows order. Deleted rows
        ''' are included, and reading their current values throws.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Private Sub InitClass()
            ' MappingType.Element makes each column a child element of its row in XML rather than
            ' an attribute. The Nothing argument means no expression, so every column stores a
            ' value instead of computing one.
            Me.columncenterconf_UniId = New Global.System.Data.DataColumn("centerconf_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenterconf_UniId)
            Me.columncenterconf_CycleUpdate = New Global.System.Data.DataColumn("centerconf_CycleUpdate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenterconf_CycleUpdate)
            Me.columncenterconf_UdpUpdate = New Global.System.Data.DataColumn("centerconf_UdpUpdate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenterconf_UdpUpdate)
            Me.columncenterconf_CycleTimer = New Global.System.Data.DataColumn("centerconf_CycleTimer", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenterconf_CycleTimer)
            Me.columncenterconf_ModuleCode = New Global.System.Data.DataColumn("centerconf_ModuleCode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenterconf_ModuleCode)
            Me.columncenterconf_MiteniaPubKey = New Global.System.Data.DataColumn("centerconf_MiteniaPubKey", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenterconf_MiteniaPubKey)
            ' The defaults are copied into each row when it is created, so a blank row reads
            ' CycleUpdate False, UdpUpdate False and CycleTimer 300 without any set. ModuleCode
            ' and MiteniaPubKey get no default and stay DBNull.
            Me.columncenterconf_CycleUpdate.DefaultValue = False
            Me.columncenterconf_UdpUpdate.DefaultValue = False
            Me.columncenterconf_CycleTimer.DefaultValue = 300
            ' The id is the database's identity: new rows count down from -1, and the ids the
            ' rows refer to each other by stay apart from the ones the database gives on insert.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columncenterconf_UniId}, True))
            ' Worked ids: rows created one after another get centerconf_UniId -1, then -2, then
            ' -3.
            Me.columncenterconf_UniId.AutoIncrement = True
            Me.columncenterconf_UniId.AutoIncrementSeed = -1
            Me.columncenterconf_UniId.AutoIncrementStep = -1
            ' AllowDBNull = False together with the primary-key constraint guarantees an attached
            ' row has an id. This is why the centerconf_UniId getter can skip the DBNull check
            ' that Field makes.
            Me.columncenterconf_UniId.AllowDBNull = False
            Me.columncenterconf_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' DataTable calls this for every row it creates, for NewRow and for a fill alike, so all
        ''' rows in the table are istCenterConfigRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istCenterConfigRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses GetRowType to build typed arrays, so Select on this table returns
        ''' istCenterConfigRow elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istCenterConfigRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCenterConfigRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table is cached once in the constructor, so each property reaches its column
        ''' without casting Me.Table again.
        ''' </summary>
        Private tableistCenterConfig As istCenterConfigDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistCenterConfig = CType(Me.Table, istCenterConfigDataTable)
        End Sub

        ' The value of a column; DBNull is reported as StrongTypingException, as typed rows do.
        Private Function Field(ByVal column As Global.System.Data.DataColumn) As Object
            ' Worked case: on a blank row, centerconf_ModuleCode is DBNull, so this throws instead
            ' of returning 0. Callers test IsNull first or set the value beforehand.
            If Me.IsNull(column) Then Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", Nothing)
            Return Me(column)
        End Function

        Public Property centerconf_UniId() As Integer
            Get
                ' There is no Field call here because the column cannot hold DBNull in an attached
                ' row. Casting DBNull would fail with InvalidCastException rather than
                ' StrongTypingException.
                Return CType(Me(Me.tableistCenterConfig.centerconf_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistCenterConfig.centerconf_UniIdColumn) = Value
            End Set
        End Property

        Public Property centerconf_CycleUpdate() As Boolean
            Get
                Return CType(Me.Field(Me.tableistCenterConfig.centerconf_CycleUpdateColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistCenterConfig.centerconf_CycleUpdateColumn) = Value
            End Set
        End Property

        Public Property centerconf_UdpUpdate() As Boolean
            Get
                Return CType(Me.Field(Me.tableistCenterConfig.centerconf_UdpUpdateColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistCenterConfig.centerconf_UdpUpdateColumn) = Value
            End Set
        End Property

        Public Property centerconf_CycleTimer() As Integer
            Get
                Return CType(Me.Field(Me.tableistCenterConfig.centerconf_CycleTimerColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistCenterConfig.centerconf_CycleTimerColumn) = Value
            End Set
        End Property

        Public Property centerconf_ModuleCode() As Integer
            Get
                ' ModuleCode has no default, so on the blank fallback row this getter throws
                ' StrongTypingException until a value is stored.
                Return CType(Me.Field(Me.tableistCenterConfig.centerconf_ModuleCodeColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistCenterConfig.centerconf_ModuleCodeColumn) = Value
            End Set
        End Property

        Public Property centerconf_MiteniaPubKey() As String
            Get
                ' The public key has no default either, so a blank row throws here. An empty
                ' string, by contrast, is a stored value and is returned as is.
                Return CType(Me.Field(Me.tableistCenterConfig.centerconf_MiteniaPubKeyColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistCenterConfig.centerconf_MiteniaPubKeyColumn) = Value
            End Set
        End Property
    End Class

End Class
