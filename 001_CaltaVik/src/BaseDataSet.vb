''' <summary>
''' Tables the framework caches in Globals: the messages of the forms (istMessage) and the rules
''' the logged-in user may use (istRule).
''' </summary>
Public Class BaseDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Both typed tables are created once, in InitClass, and handed out by the read-only
    ''' properties. The references never change after that.
    ''' </summary>
    Private tableistMessage As istMessageDataTable

    Private tableistRule As istRuleDataTable

    ''' <summary>
    ''' The table properties return Nothing until InitClass has run, so it has to be called here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Browsable(False) keeps the table off the designer's property grid. Content makes the
    ''' designer serialize the table's contents instead of assigning the property, which is
    ''' read-only.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istMessage() As istMessageDataTable
        Get
            Return Me.tableistMessage
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istRule() As istRuleDataTable
        Get
            Return Me.tableistRule
        End Get
    End Property

    ''' <summary>
    ''' The DataSet's settings are set before the tables are added, so a table that sets no
    ''' Namespace of its own takes this one once it joins.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "BaseDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BaseDataSet.xsd"
        ' The two tables built here declare no keys or constraints, so this only matters for
        ' constraints added later.
        Me.EnforceConstraints = True
        Me.tableistMessage = New istMessageDataTable
        MyBase.Tables.Add(Me.tableistMessage)
        Me.tableistRule = New istRuleDataTable
        MyBase.Tables.Add(Me.tableistRule)
    End Sub

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over the members of this class instead of into
    ''' them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istMessageDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Each column field holds the DataColumn that InitClass creates. The typed row properties
        ''' index by these objects rather than by name.
        ''' </summary>
        Private columnmess_UniId As Global.System.Data.DataColumn

        Private columnmess_Form As Global.System.Data.DataColumn

        Private columnmess_NameHUN As Global.System.Data.DataColumn

        Private columnmess_NameENG As Global.System.Data.DataColumn

        Private columnmess_NameGER As Global.System.Data.DataColumn

        ''' <summary>
        ''' Tables(name) and adapter table mappings find this table by the name istMessage.
        ''' </summary>
        Public Sub New()
            MyBase.New("istMessage")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted, which stay there until
        ''' AcceptChanges.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property mess_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmess_UniId
            End Get
        End Property

        Friend ReadOnly Property mess_FormColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmess_Form
            End Get
        End Property

        Friend ReadOnly Property mess_NameHUNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmess_NameHUN
            End Get
        End Property

        Friend ReadOnly Property mess_NameENGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmess_NameENG
            End Get
        End Property

        Friend ReadOnly Property mess_NameGERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmess_NameGER
            End Get
        End Property

        ''' <summary>
        ''' Index runs from 0 to Count - 1; any other index makes DataRowCollection throw
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istMessageRow
            Get
                Return CType(Me.Rows(index), istMessageRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewistMessageRow of this table. Rows.Add rejects a row that is
        ''' already in this table or in another one.
        ''' </summary>
        Public Sub AddistMessageRow(ByVal row As istMessageRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The new row is Detached until AddistMessageRow adds it. The cast holds because
        ''' NewRowFromBuilder builds istMessageRow.
        ''' </summary>
        Public Function NewistMessageRow() As istMessageRow
            Return CType(Me.NewRow, istMessageRow)
        End Function

        Private Sub InitClass()
            ' A Fill matches query columns to these columns by name. With the default
            ' MissingSchemaAction, a query column with any other name is added as a new untyped
            ' column instead.
            Me.columnmess_UniId = New Global.System.Data.DataColumn("mess_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmess_UniId)
            Me.columnmess_Form = New Global.System.Data.DataColumn("mess_Form", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmess_Form)
            Me.columnmess_NameHUN = New Global.System.Data.DataColumn("mess_NameHUN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmess_NameHUN)
            Me.columnmess_NameENG = New Global.System.Data.DataColumn("mess_NameENG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmess_NameENG)
            Me.columnmess_NameGER = New Global.System.Data.DataColumn("mess_NameGER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmess_NameGER)
        End Sub

        ''' <summary>
        ''' This override is what makes NewRow, Fill and Clone produce istMessageRow objects.
        ''' Without it the casts in Item and NewistMessageRow would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istMessageRow(builder)
        End Function

        ''' <summary>
        ''' Tells DataTable which row type this table holds, for example when it creates arrays of
        ''' its rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istMessageRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istMessageRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The row's table never changes, so it is cast once here instead of in every property.
        ''' </summary>
        Private tableistMessage As istMessageDataTable

        ''' <summary>
        ''' Only DataTable builds rows, through NewRowFromBuilder, which is why this constructor is
        ''' Friend.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistMessage = CType(Me.Table, istMessageDataTable)
        End Sub

        Public Property mess_UniId() As Integer
            Get
                Try
                    ' CType of DBNull to Integer throws InvalidCastException, which is rethrown as
                    ' StrongTypingException with the original as inner exception. A row fresh from
                    ' NewRow holds DBNull in every column, since none has a default.
                    Return CType(Me(Me.tableistMessage.mess_UniIdColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistMessage.mess_UniIdColumn) = Value
            End Set
        End Property

        Public Property mess_Form() As String
            Get
                Try
                    ' VB cannot convert DBNull to String either, so an empty mess_Form throws here
                    ' instead of returning Nothing or "".
                    Return CType(Me(Me.tableistMessage.mess_FormColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistMessage.mess_FormColumn) = Value
            End Set
        End Property

        Public Property mess_NameHUN() As String
            Get
                Try
                    ' The three name columns are read the same way. Each throws separately, so a
                    ' row can have one name set and another still DBNull.
                    Return CType(Me(Me.tableistMessage.mess_NameHUNColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistMessage.mess_NameHUNColumn) = Value
            End Set
        End Property

        Public Property mess_NameENG() As String
            Get
                Try
                    Return CType(Me(Me.tableistMessage.mess_NameENGColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistMessage.mess_NameENGColumn) = Value
            End Set
        End Property

        Public Property mess_NameGER() As String
            Get
                Try
                    Return CType(Me(Me.tableistMessage.mess_NameGERColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistMessage.mess_NameGERColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A one-column table of rule ids. Its rows are added through AddistRuleRow or filled by an
    ''' adapter mapped to istRule.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istRuleDataTable
        Inherits Global.System.Data.DataTable

        Private columnrule_UniId As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istRule")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Includes rows marked Deleted, which stay in Rows until AcceptChanges.
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property rule_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnrule_UniId
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As istRuleRow
            Get
                Return CType(Me.Rows(index), istRuleRow)
            End Get
        End Property

        ''' <summary>
        ''' Takes a row made by NewistRuleRow of this same table. Rows.Add rejects rows that belong
        ''' to another table.
        ''' </summary>
        Public Sub AddistRuleRow(ByVal row As istRuleRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistRuleRow() As istRuleRow
            Return CType(Me.NewRow, istRuleRow)
        End Function

        Private Sub InitClass()
            ' rule_UniId is the only column. Filling from a query with more columns adds the extra
            ' ones untyped, under the default MissingSchemaAction.
            Me.columnrule_UniId = New Global.System.Data.DataColumn("rule_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnrule_UniId)
        End Sub

        ''' <summary>
        ''' This override makes NewRow and Fill create istRuleRow objects, so the cast in Item
        ''' holds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istRuleRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istRuleRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istRuleRow
        Inherits Global.System.Data.DataRow

        Private tableistRule As istRuleDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The table is cast once, because it never changes for a row.
            Me.tableistRule = CType(Me.Table, istRuleDataTable)
        End Sub

        Public Property rule_UniId() As Integer
            Get
                Try
                    ' A DBNull rule_UniId throws StrongTypingException, wrapping the
                    ' InvalidCastException from CType. No 0 is returned for a missing id.
                    Return CType(Me(Me.tableistRule.rule_UniIdColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistRule.rule_UniIdColumn) = Value
            End Set
        End Property
    End Class

End Class
