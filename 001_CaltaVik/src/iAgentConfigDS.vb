''' <summary>
''' The agent settings that iAgentConfig keeps in one konfigT row and writes out as XML.
''' </summary>
Public Class iAgentConfigDS
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The set's only table. This field and Tables(0) refer to the same object.
    ''' </summary>
    Private tablekonfigT As konfigTDataTable

    ''' <summary>
    ''' The schema is built at construction, so konfigT and its ten columns exist before any row is
    ''' added.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property konfigT() As konfigTDataTable
        Get
            Return Me.tablekonfigT
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "iAgentConfigDS"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/iAgentConfigDS.xsd"
        ' No table here declares a constraint, so enforcement checks nothing. Any number of rows
        ' is accepted, duplicates included.
        Me.EnforceConstraints = True
        Me.tablekonfigT = New konfigTDataTable
        MyBase.Tables.Add(Me.tablekonfigT)
    End Sub

    ''' <summary>
    ''' Typed table of ten columns. Its rows come out as konfigTRow through the two overrides at its
    ''' end.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class konfigTDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' The connection fields are separate columns. Nothing in this table joins them into a
        ''' connection string.
        ''' </summary>
        Private columnsql_hostname As Global.System.Data.DataColumn

        Private columnsql_database As Global.System.Data.DataColumn

        Private columnsql_login As Global.System.Data.DataColumn

        ''' <summary>
        ''' Held as an ordinary String column like the others; this class applies no conversion to
        ''' it.
        ''' </summary>
        Private columnsql_password As Global.System.Data.DataColumn

        ''' <summary>
        ''' Boolean, DBNull until set; its getter throws while it is DBNull.
        ''' </summary>
        Private columnsql_encryption As Global.System.Data.DataColumn

        ''' <summary>
        ''' Integer with no range check, so 0 or a negative number is stored as given.
        ''' </summary>
        Private columnsql_packetsize As Global.System.Data.DataColumn

        ''' <summary>
        ''' Integer like sql_packetsize. The table imposes no unit or range on it.
        ''' </summary>
        Private columnsql_timeout As Global.System.Data.DataColumn

        Private columnosql_url As Global.System.Data.DataColumn

        ''' <summary>
        ''' Boolean flag. An unset value raises an exception when read; it does not read as False.
        ''' </summary>
        Private columndebug As Global.System.Data.DataColumn

        Private columncontrol_channel As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("konfigT")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count. It is 0 on a fresh set, so Item(0) throws until a row is added.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Friend accessors that konfigTRow uses to index by DataColumn object rather than by name.
        ''' </summary>
        Friend ReadOnly Property sql_hostnameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsql_hostname
            End Get
        End Property

        Friend ReadOnly Property sql_databaseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsql_database
            End Get
        End Property

        Friend ReadOnly Property sql_loginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsql_login
            End Get
        End Property

        Friend ReadOnly Property sql_passwordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsql_password
            End Get
        End Property

        Friend ReadOnly Property sql_encryptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsql_encryption
            End Get
        End Property

        Friend ReadOnly Property sql_packetsizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsql_packetsize
            End Get
        End Property

        Friend ReadOnly Property sql_timeoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsql_timeout
            End Get
        End Property

        Friend ReadOnly Property osql_urlColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnosql_url
            End Get
        End Property

        Friend ReadOnly Property debugColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndebug
            End Get
        End Property

        Friend ReadOnly Property control_channelColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncontrol_channel
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As konfigTRow
            Get
                ' An index outside 0 to Count - 1 throws from Rows. The cast holds because
                ' NewRowFromBuilder builds every row.
                Return CType(Me.Rows(index), konfigTRow)
            End Get
        End Property

        Public Sub AddkonfigTRow(ByVal row As konfigTRow)
            ' The row must come from NewkonfigTRow on this table. A row already in another table
            ' cannot be added.
            Me.Rows.Add(row)
        End Sub

        Public Function NewkonfigTRow() As konfigTRow
            ' The new row is detached and all ten fields are DBNull, so each must be set before
            ' its getter can be read.
            Return CType(Me.NewRow, konfigTRow)
        End Function

        Private Sub InitClass()
            ' The order of the adds here is the column order of the table, and so the element
            ' order of each row when the set is written as XML.
            Me.columnsql_hostname = New Global.System.Data.DataColumn("sql_hostname", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsql_hostname)
            Me.columnsql_database = New Global.System.Data.DataColumn("sql_database", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsql_database)
            Me.columnsql_login = New Global.System.Data.DataColumn("sql_login", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsql_login)
            Me.columnsql_password = New Global.System.Data.DataColumn("sql_password", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsql_password)
            Me.columnsql_encryption = New Global.System.Data.DataColumn("sql_encryption", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsql_encryption)
            Me.columnsql_packetsize = New Global.System.Data.DataColumn("sql_packetsize", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsql_packetsize)
            Me.columnsql_timeout = New Global.System.Data.DataColumn("sql_timeout", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsql_timeout)
            Me.columnosql_url = New Global.System.Data.DataColumn("osql_url", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnosql_url)
            Me.columndebug = New Global.System.Data.DataColumn("debug", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndebug)
            Me.columncontrol_channel = New Global.System.Data.DataColumn("control_channel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncontrol_channel)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Returning konfigTRow is what lets the CType casts in Item and NewkonfigTRow succeed.
            Return New konfigTRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(konfigTRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class konfigTRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table, cached once so each property reaches its column without casting
        ''' Me.Table.
        ''' </summary>
        Private tablekonfigT As konfigTDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablekonfigT = CType(Me.Table, konfigTDataTable)
        End Sub

        ''' <summary>
        ''' Assigning Nothing stores DBNull. After that, this getter throws StrongTypingException
        ''' instead of returning Nothing.
        ''' </summary>
        Public Property sql_hostname() As String
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.sql_hostnameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablekonfigT.sql_hostnameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same guard as sql_hostname: a DBNull value fails the cast and is rethrown as
        ''' StrongTypingException.
        ''' </summary>
        Public Property sql_database() As String
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.sql_databaseColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablekonfigT.sql_databaseColumn) = Value
            End Set
        End Property

        Public Property sql_login() As String
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.sql_loginColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablekonfigT.sql_loginColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored string unchanged. An unset value throws like the other getters.
        ''' </summary>
        Public Property sql_password() As String
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.sql_passwordColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablekonfigT.sql_passwordColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull flag throws rather than reading as False.
        ''' </summary>
        Public Property sql_encryption() As Boolean
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.sql_encryptionColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tablekonfigT.sql_encryptionColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Any Integer that was set is returned as is; only DBNull throws.
        ''' </summary>
        Public Property sql_packetsize() As Integer
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.sql_packetsizeColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablekonfigT.sql_packetsizeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same as sql_packetsize: the value is returned unchecked, and DBNull throws.
        ''' </summary>
        Public Property sql_timeout() As Integer
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.sql_timeoutColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablekonfigT.sql_timeoutColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' String like sql_hostname. An empty string is returned as it is; only DBNull throws.
        ''' </summary>
        Public Property osql_url() As String
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.osql_urlColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablekonfigT.osql_urlColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' An unset debug throws StrongTypingException, so callers must set it before reading it.
        ''' </summary>
        Public Property debug() As Boolean
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.debugColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tablekonfigT.debugColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The last column. Its getter follows the same DBNull rule as the other nine.
        ''' </summary>
        Public Property control_channel() As String
            Get
                Try
                    Return CType(Me(Me.tablekonfigT.control_channelColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablekonfigT.control_channelColumn) = Value
            End Set
        End Property
    End Class

End Class
