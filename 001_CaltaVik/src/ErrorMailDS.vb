''' <summary>
''' Error-mail settings of the central server (nutErrorMailSettings), the centers they apply to
''' (nutErrorMailCenter, linked by emc_ems_UniId) and the list of centers (nutCenter).
''' </summary>
Public Class ErrorMailDS
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Each of the three table fields is set once by InitClass and never replaced, so each table
    ''' property returns the same instance for the life of the DataSet.
    ''' </summary>
    Private tablenutErrorMailSettings As nutErrorMailSettingsDataTable

    Private tablenutErrorMailCenter As nutErrorMailCenterDataTable

    Private tablenutCenter As nutCenterDataTable

    ''' <summary>
    ''' Builds all three tables and their key constraints before returning; a new instance holds no
    ''' rows until something fills it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Browsable(False) hides the table from property grids, and Content visibility makes a
    ''' designer serialize the table's contents instead of assigning a new table; the getter only
    ''' returns the field set in InitClass.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property nutErrorMailSettings() As nutErrorMailSettingsDataTable
        Get
            Return Me.tablenutErrorMailSettings
        End Get
    End Property

    ''' <summary>
    ''' Returns the table that pairs settings ids with center ids.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property nutErrorMailCenter() As nutErrorMailCenterDataTable
        Get
            Return Me.tablenutErrorMailCenter
        End Get
    End Property

    ''' <summary>
    ''' Returns the center table: one row per center, with its flags, address, last access time and
    ''' two byte-array columns.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property nutCenter() As nutCenterDataTable
        Get
            Return Me.tablenutCenter
        End Get
    End Property

    ''' <summary>
    ''' Tables are added in this order, so they sit at Tables(0), Tables(1) and Tables(2); code that
    ''' reaches a table by position depends on this order.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace name the root element and its namespace when the set is
        ' written to or read from XML, and an empty Prefix writes that namespace without a prefix.
        Me.DataSetName = "ErrorMailDS"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ErrorMailDS.xsd"
        ' With EnforceConstraints on, each table's unique key is checked on every add and on every
        ' id change, so a duplicate id throws ConstraintException at once.
        Me.EnforceConstraints = True
        ' Each table builds its columns and constraint in its own constructor, so it is complete
        ' before it joins the collection.
        Me.tablenutErrorMailSettings = New nutErrorMailSettingsDataTable
        MyBase.Tables.Add(Me.tablenutErrorMailSettings)
        ' No DataRelation or ForeignKeyConstraint joins nutErrorMailCenter to the other two
        ' tables, so its two id columns match their targets only by the values written into them;
        ' a link row may name an id that no row has.
        Me.tablenutErrorMailCenter = New nutErrorMailCenterDataTable
        MyBase.Tables.Add(Me.tablenutErrorMailCenter)
        Me.tablenutCenter = New nutCenterDataTable
        MyBase.Tables.Add(Me.tablenutCenter)
    End Sub

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this table's members instead of into them.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class nutErrorMailSettingsDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Each column field is created in InitClass and exposed through a Friend accessor, so the
        ''' row class indexes by DataColumn and not by name.
        ''' </summary>
        Private columnems_UniId As Global.System.Data.DataColumn

        Private columnems_name As Global.System.Data.DataColumn

        Private columnems_Email As Global.System.Data.DataColumn

        Private columnems_Subject As Global.System.Data.DataColumn

        Private columnems_SmtpServer As Global.System.Data.DataColumn

        ''' <summary>
        ''' Passes the table name to the base, the name under which the table appears in the
        ''' DataSet's Tables collection and in XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("nutErrorMailSettings")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, and that includes rows marked Deleted until AcceptChanges
        ''' removes them, so it can exceed the number of live rows.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The column accessors are Friend, so code outside the assembly reaches columns only by
        ''' name, for example row.IsNull("ems_name") before reading a value that may be DBNull.
        ''' </summary>
        Friend ReadOnly Property ems_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnems_UniId
            End Get
        End Property

        Friend ReadOnly Property ems_nameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnems_name
            End Get
        End Property

        Friend ReadOnly Property ems_EmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnems_Email
            End Get
        End Property

        Friend ReadOnly Property ems_SubjectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnems_Subject
            End Get
        End Property

        Friend ReadOnly Property ems_SmtpServerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnems_SmtpServer
            End Get
        End Property

        ''' <summary>
        ''' An index below zero or at or past Rows.Count throws from the row collection; the cast
        ''' always holds because NewRowFromBuilder makes every row of this table a
        ''' nutErrorMailSettingsRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As nutErrorMailSettingsRow
            Get
                Return CType(Me.Rows(index), nutErrorMailSettingsRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewnutErrorMailSettingsRow on this table and not yet be attached;
        ''' adding it checks the unique key, so a row whose ems_UniId already exists throws
        ''' ConstraintException and is not added.
        ''' </summary>
        Public Sub AddnutErrorMailSettingsRow(ByVal row As nutErrorMailSettingsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Returns a detached row with ems_UniId already taken from the descending counter, while
        ''' the other columns start as DBNull and their getters throw until they are set.
        ''' </summary>
        Public Function NewnutErrorMailSettingsRow() As nutErrorMailSettingsRow
            Return CType(Me.NewRow, nutErrorMailSettingsRow)
        End Function

        Private Sub InitClass()
            ' The four arguments are name, type, expression and mapping: Nothing makes a stored,
            ' not computed, column, and MappingType.Element writes the column as a child element
            ' in XML.
            Me.columnems_UniId = New Global.System.Data.DataColumn("ems_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnems_UniId)
            Me.columnems_name = New Global.System.Data.DataColumn("ems_name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnems_name)
            Me.columnems_Email = New Global.System.Data.DataColumn("ems_Email", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnems_Email)
            Me.columnems_Subject = New Global.System.Data.DataColumn("ems_Subject", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnems_Subject)
            Me.columnems_SmtpServer = New Global.System.Data.DataColumn("ems_SmtpServer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnems_SmtpServer)
            ' The id is the database's identity: SqlCommandInitializer finds it as the AutoIncrement,
            ' Unique column. New rows count down from -1 until a save reads back the real id.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnems_UniId}, True))
            ' With seed -1 and step -1, new rows get -1, -2, -3 in turn, none of which can equal
            ' an id of zero or above; the True given to the constraint just added also makes
            ' ems_UniId the table's PrimaryKey, so Rows.Find(id) works.
            Me.columnems_UniId.AutoIncrement = True
            Me.columnems_UniId.AutoIncrementSeed = -1
            Me.columnems_UniId.AutoIncrementStep = -1
            ' AllowDBNull False is why the ems_UniId getter has no DBNull guard, unlike every
            ' other getter in the row class.
            Me.columnems_UniId.AllowDBNull = False
            ' Unique agrees with the primary-key constraint already added, so the column reports
            ' itself as unique to code that inspects it.
            Me.columnems_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' The base table calls this for every row it creates, whether from NewRow or while
        ''' loading, so every row of this table is a nutErrorMailSettingsRow; the casts in Item and
        ''' NewnutErrorMailSettingsRow rely on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New nutErrorMailSettingsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row class this table holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(nutErrorMailSettingsRow)
        End Function
    End Class

    ''' <summary>
    ''' Each property of this row reads or writes one column of nutErrorMailSettings through the
    ''' DataColumn the table exposes.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class nutErrorMailSettingsRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The row caches its typed table here, so each property reaches its column without casting
        ''' Me.Table again.
        ''' </summary>
        Private tablenutErrorMailSettings As nutErrorMailSettingsDataTable

        ''' <summary>
        ''' Friend, and called only from the table's NewRowFromBuilder, so no row is built apart
        ''' from a table; for the same reason the cast to the typed table cannot fail.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablenutErrorMailSettings = CType(Me.Table, nutErrorMailSettingsDataTable)
        End Sub

        ''' <summary>
        ''' Setting an id that another attached row already has throws ConstraintException; writing
        ''' the real id after a save replaces the negative placeholder that NewRow gave.
        ''' </summary>
        Public Property ems_UniId() As Integer
            Get
                Return CType(Me(Me.tablenutErrorMailSettings.ems_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablenutErrorMailSettings.ems_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull value fails the CType to String with InvalidCastException, which is rethrown as
        ''' StrongTypingException with the first exception as its inner exception.
        ''' </summary>
        Public Property ems_name() As String
            Get
                Try
                    Return CType(Me(Me.tablenutErrorMailSettings.ems_nameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Writing through the indexer marks an attached Unchanged row as Modified, so
                ' GetChanges and a later save see the change.
                Me(Me.tablenutErrorMailSettings.ems_nameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same DBNull guard as ems_name; on a new row the value stays DBNull until it is set.
        ''' </summary>
        Public Property ems_Email() As String
            Get
                Try
                    Return CType(Me(Me.tablenutErrorMailSettings.ems_EmailColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablenutErrorMailSettings.ems_EmailColumn) = Value
            End Set
        End Property

        Public Property ems_Subject() As String
            Get
                Try
                    Return CType(Me(Me.tablenutErrorMailSettings.ems_SubjectColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablenutErrorMailSettings.ems_SubjectColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same DBNull guard; the string is stored as given, and nothing here checks its form.
        ''' </summary>
        Public Property ems_SmtpServer() As String
            Get
                Try
                    Return CType(Me(Me.tablenutErrorMailSettings.ems_SmtpServerColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablenutErrorMailSettings.ems_SmtpServerColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Each row of this table ties one error-mail settings row to one center by holding both of
    ''' their ids.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class nutErrorMailCenterDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Own id of the link row; it counts down from -1 like the ids of the other two tables.
        ''' </summary>
        Private columnemc_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds an ems_UniId value; because no relation is defined, a settings row's real id from
        ''' a save is not cascaded here, and a link row made while the settings row was new keeps
        ''' the negative id until code changes it.
        ''' </summary>
        Private columnemc_ems_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Holds a center_UniId value from nutCenter, matched by value only.
        ''' </summary>
        Private columnemc_center_UniId As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("nutErrorMailCenter")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Like the settings Count, this includes rows marked Deleted.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property emc_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnemc_UniId
            End Get
        End Property

        Friend ReadOnly Property emc_ems_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnemc_ems_UniId
            End Get
        End Property

        Friend ReadOnly Property emc_center_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnemc_center_UniId
            End Get
        End Property

        ''' <summary>
        ''' Throws for an index out of range; the cast depends on NewRowFromBuilder below.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As nutErrorMailCenterRow
            Get
                Return CType(Me.Rows(index), nutErrorMailCenterRow)
            End Get
        End Property

        ''' <summary>
        ''' A duplicate emc_UniId throws ConstraintException; two link rows with the same settings
        ''' id and center id are both accepted, because only emc_UniId is unique.
        ''' </summary>
        Public Sub AddnutErrorMailCenterRow(ByVal row As nutErrorMailCenterRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Both id columns of the new row start as DBNull, so set them before reading them back, or
        ''' the getters throw StrongTypingException.
        ''' </summary>
        Public Function NewnutErrorMailCenterRow() As nutErrorMailCenterRow
            Return CType(Me.NewRow, nutErrorMailCenterRow)
        End Function

        Private Sub InitClass()
            Me.columnemc_UniId = New Global.System.Data.DataColumn("emc_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnemc_UniId)
            Me.columnemc_ems_UniId = New Global.System.Data.DataColumn("emc_ems_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnemc_ems_UniId)
            Me.columnemc_center_UniId = New Global.System.Data.DataColumn("emc_center_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnemc_center_UniId)
            ' The id is the database's identity: SqlCommandInitializer finds it as the AutoIncrement,
            ' Unique column. New rows count down from -1 until a save reads back the real id.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnemc_UniId}, True))
            ' Example: three new link rows made in turn get emc_UniId -1, -2 and -3, and the
            ' primary key blocks a fourth row with any of those values.
            Me.columnemc_UniId.AutoIncrement = True
            Me.columnemc_UniId.AutoIncrementSeed = -1
            Me.columnemc_UniId.AutoIncrementStep = -1
            Me.columnemc_UniId.AllowDBNull = False
            Me.columnemc_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' Makes every row of this table a nutErrorMailCenterRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New nutErrorMailCenterRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row class this table holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(nutErrorMailCenterRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class nutErrorMailCenterRow
        Inherits Global.System.Data.DataRow

        Private tablenutErrorMailCenter As nutErrorMailCenterDataTable

        ''' <summary>
        ''' Called only from the table's NewRowFromBuilder, so the cast to the typed table holds.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablenutErrorMailCenter = CType(Me.Table, nutErrorMailCenterDataTable)
        End Sub

        ''' <summary>
        ''' No DBNull guard is needed: the column does not allow DBNull.
        ''' </summary>
        Public Property emc_UniId() As Integer
            Get
                Return CType(Me(Me.tablenutErrorMailCenter.emc_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablenutErrorMailCenter.emc_UniIdColumn) = Value
            End Set
        End Property

        Public Property emc_ems_UniId() As Integer
            Get
                Try
                    ' CType of DBNull to Integer throws InvalidCastException; the Catch turns it
                    ' into StrongTypingException, so a link row added without its settings id
                    ' fails on read and not on add.
                    Return CType(Me(Me.tablenutErrorMailCenter.emc_ems_UniIdColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablenutErrorMailCenter.emc_ems_UniIdColumn) = Value
            End Set
        End Property

        Public Property emc_center_UniId() As Integer
            Get
                Try
                    ' Same guard; a center id left unset reads as StrongTypingException, never as
                    ' zero.
                    Return CType(Me(Me.tablenutErrorMailCenter.emc_center_UniIdColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablenutErrorMailCenter.emc_center_UniIdColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per center; only center_UniId carries a constraint, and every other column accepts
    ''' DBNull.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class nutCenterDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' The key column; the other twelve column fields below it each hold one plain value per
        ''' center.
        ''' </summary>
        Private columncenter_UniId As Global.System.Data.DataColumn

        Private columncenter_SysActive As Global.System.Data.DataColumn

        Private columncenter_NALogin As Global.System.Data.DataColumn

        ''' <summary>
        ''' Like center_NALogin, this column holds raw bytes; the table stores them as given and
        ''' does nothing with their content.
        ''' </summary>
        Private columncenter_NAPassword As Global.System.Data.DataColumn

        Private columncenter_Name As Global.System.Data.DataColumn

        Private columncenter_IP As Global.System.Data.DataColumn

        Private columncenter_FixIP As Global.System.Data.DataColumn

        ''' <summary>
        ''' Typed as Date, so a value set through the row property keeps its full date and time.
        ''' </summary>
        Private columncenter_LastAccess As Global.System.Data.DataColumn

        Private columncenter_SessionId As Global.System.Data.DataColumn

        Private columncenter_AgentVersion As Global.System.Data.DataColumn

        Private columncenter_Iserver As Global.System.Data.DataColumn

        Private columncenter_NU3 As Global.System.Data.DataColumn

        Private columncenter_TransDayDiff As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("nutCenter")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Includes rows marked Deleted until AcceptChanges.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Friend, like every column accessor here; callers outside the assembly use column names.
        ''' </summary>
        Friend ReadOnly Property center_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniId
            End Get
        End Property

        Friend ReadOnly Property center_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_SysActive
            End Get
        End Property

        Friend ReadOnly Property center_NALoginColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_NALogin
            End Get
        End Property

        Friend ReadOnly Property center_NAPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_NAPassword
            End Get
        End Property

        Friend ReadOnly Property center_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Name
            End Get
        End Property

        Friend ReadOnly Property center_IPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_IP
            End Get
        End Property

        Friend ReadOnly Property center_FixIPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_FixIP
            End Get
        End Property

        Friend ReadOnly Property center_LastAccessColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_LastAccess
            End Get
        End Property

        Friend ReadOnly Property center_SessionIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_SessionId
            End Get
        End Property

        Friend ReadOnly Property center_AgentVersionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_AgentVersion
            End Get
        End Property

        Friend ReadOnly Property center_IserverColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Iserver
            End Get
        End Property

        Friend ReadOnly Property center_NU3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_NU3
            End Get
        End Property

        Friend ReadOnly Property center_TransDayDiffColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_TransDayDiff
            End Get
        End Property

        ''' <summary>
        ''' Throws for an index out of range; the cast depends on NewRowFromBuilder.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As nutCenterRow
            Get
                Return CType(Me.Rows(index), nutCenterRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewnutCenterRow on this table; a duplicate center_UniId throws
        ''' ConstraintException.
        ''' </summary>
        Public Sub AddnutCenterRow(ByVal row As nutCenterRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The new row has center_UniId from the counter and DBNull in every other column, so every
        ''' other getter throws until its value is set.
        ''' </summary>
        Public Function NewnutCenterRow() As nutCenterRow
            Return CType(Me.NewRow, nutCenterRow)
        End Function

        ''' <summary>
        ''' Columns are added in the order listed, which fixes their ordinals and the order of
        ''' values in a row's ItemArray.
        ''' </summary>
        Private Sub InitClass()
            Me.columncenter_UniId = New Global.System.Data.DataColumn("center_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_UniId)
            Me.columncenter_SysActive = New Global.System.Data.DataColumn("center_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_SysActive)
            ' The column type is Byte(), so a value of any other type fails when it is stored.
            Me.columncenter_NALogin = New Global.System.Data.DataColumn("center_NALogin", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_NALogin)
            Me.columncenter_NAPassword = New Global.System.Data.DataColumn("center_NAPassword", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_NAPassword)
            Me.columncenter_Name = New Global.System.Data.DataColumn("center_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_Name)
            Me.columncenter_IP = New Global.System.Data.DataColumn("center_IP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_IP)
            Me.columncenter_FixIP = New Global.System.Data.DataColumn("center_FixIP", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_FixIP)
            ' The column type is Date, so a value of any other type fails when it is stored.
            Me.columncenter_LastAccess = New Global.System.Data.DataColumn("center_LastAccess", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_LastAccess)
            Me.columncenter_SessionId = New Global.System.Data.DataColumn("center_SessionId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_SessionId)
            Me.columncenter_AgentVersion = New Global.System.Data.DataColumn("center_AgentVersion", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_AgentVersion)
            Me.columncenter_Iserver = New Global.System.Data.DataColumn("center_Iserver", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_Iserver)
            Me.columncenter_NU3 = New Global.System.Data.DataColumn("center_NU3", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_NU3)
            ' The column type is Integer, so a value of any other type fails when it is stored.
            Me.columncenter_TransDayDiff = New Global.System.Data.DataColumn("center_TransDayDiff", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_TransDayDiff)
            ' The id is the database's identity: SqlCommandInitializer finds it as the AutoIncrement,
            ' Unique column. New rows count down from -1 until a save reads back the real id.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columncenter_UniId}, True))
            ' Example: the first new center gets -1 and the second -2; the True given to the
            ' constraint also makes center_UniId the PrimaryKey, so Rows.Find works.
            Me.columncenter_UniId.AutoIncrement = True
            Me.columncenter_UniId.AutoIncrementSeed = -1
            Me.columncenter_UniId.AutoIncrementStep = -1
            Me.columncenter_UniId.AllowDBNull = False
            Me.columncenter_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' Makes every row of this table a nutCenterRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New nutCenterRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row class this table holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(nutCenterRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class nutCenterRow
        Inherits Global.System.Data.DataRow

        Private tablenutCenter As nutCenterDataTable

        ''' <summary>
        ''' Called only from the table's NewRowFromBuilder, so the cast to the typed table holds.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablenutCenter = CType(Me.Table, nutCenterDataTable)
        End Sub

        ''' <summary>
        ''' No DBNull guard is needed, since the column does not allow DBNull; setting an id that
        ''' another row already holds throws ConstraintException.
        ''' </summary>
        Public Property center_UniId() As Integer
            Get
                Return CType(Me(Me.tablenutCenter.center_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablenutCenter.center_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' CType of DBNull to Boolean throws InvalidCastException, rethrown as
        ''' StrongTypingException, so an unset flag never reads as False.
        ''' </summary>
        Public Property center_SysActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_SysActiveColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tablenutCenter.center_SysActiveColumn) = Value
            End Set
        End Property

        Public Property center_NALogin() As Byte()
            Get
                Try
                    ' A DBNull value fails the cast to Byte() with InvalidCastException and is
                    ' rethrown as StrongTypingException.
                    Return CType(Me(Me.tablenutCenter.center_NALoginColumn), Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte())
                Me(Me.tablenutCenter.center_NALoginColumn) = Value
            End Set
        End Property

        Public Property center_NAPassword() As Byte()
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_NAPasswordColumn), Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte())
                Me(Me.tablenutCenter.center_NAPasswordColumn) = Value
            End Set
        End Property

        Public Property center_Name() As String
            Get
                Try
                    ' Same DBNull guard as the other String getters in this row.
                    Return CType(Me(Me.tablenutCenter.center_NameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablenutCenter.center_NameColumn) = Value
            End Set
        End Property

        Public Property center_IP() As String
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_IPColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablenutCenter.center_IPColumn) = Value
            End Set
        End Property

        Public Property center_FixIP() As Boolean
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_FixIPColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tablenutCenter.center_FixIPColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' An unset access time throws StrongTypingException and never reads as Date's default
        ''' value.
        ''' </summary>
        Public Property center_LastAccess() As Date
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_LastAccessColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tablenutCenter.center_LastAccessColumn) = Value
            End Set
        End Property

        Public Property center_SessionId() As String
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_SessionIdColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablenutCenter.center_SessionIdColumn) = Value
            End Set
        End Property

        Public Property center_AgentVersion() As String
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_AgentVersionColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tablenutCenter.center_AgentVersionColumn) = Value
            End Set
        End Property

        Public Property center_Iserver() As Boolean
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_IserverColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tablenutCenter.center_IserverColumn) = Value
            End Set
        End Property

        Public Property center_NU3() As Boolean
            Get
                Try
                    ' Same Boolean guard as center_SysActive.
                    Return CType(Me(Me.tablenutCenter.center_NU3Column), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tablenutCenter.center_NU3Column) = Value
            End Set
        End Property

        ''' <summary>
        ''' An unset value throws StrongTypingException and never reads as zero.
        ''' </summary>
        Public Property center_TransDayDiff() As Integer
            Get
                Try
                    Return CType(Me(Me.tablenutCenter.center_TransDayDiffColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tablenutCenter.center_TransDayDiffColumn) = Value
            End Set
        End Property
    End Class

End Class
