''' <summary>
''' The login session of a user (istSession) and the session settings (istSessionSettings), which
''' SessionModel and SessionSettings load and save through SqlCommandInitializer.
''' </summary>
Public Class SessionDS
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The session table. InitClass creates it together with the settings table, and the istSession
    ''' property returns it.
    ''' </summary>
    Private tableistSession As istSessionDataTable

    ''' <summary>
    ''' The settings table. It stands apart from istSession: no relation or foreign key links the
    ''' two.
    ''' </summary>
    Private tableistSessionSettings As istSessionSettingsDataTable

    ''' <summary>
    ''' The schema is built in the constructor, so both tables and their id constraints exist at
    ''' once.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istSession() As istSessionDataTable
        Get
            Return Me.tableistSession
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istSessionSettings() As istSessionSettingsDataTable
        Get
            Return Me.tableistSessionSettings
        End Get
    End Property

    Private Sub InitClass()
        Me.DataSetName = "SessionDS"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SessionDS.xsd"
        ' Keeps the unique constraint on each table's id column active. Adding a second row with
        ' an id already in that table throws ConstraintException.
        Me.EnforceConstraints = True
        Me.tableistSession = New istSessionDataTable
        MyBase.Tables.Add(Me.tableistSession)
        Me.tableistSessionSettings = New istSessionSettingsDataTable
        MyBase.Tables.Add(Me.tableistSessionSettings)
    End Sub

    ''' <summary>
    ''' Typed table over session_UniId, session_user_TechId and session_TimeStamp. Its rows come out
    ''' as istSessionRow through the overrides at its end.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istSessionDataTable
        Inherits Global.System.Data.DataTable

        Private columnsession_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Integer column with no link to any other table in this set; it accepts DBNull.
        ''' </summary>
        Private columnsession_user_TechId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Date column, DBNull until set. The row getter throws while it is still DBNull.
        ''' </summary>
        Private columnsession_TimeStamp As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istSession")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Number of rows in Rows, including new rows whose ids are still negative.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' These Friend column accessors let the row properties index by DataColumn object instead
        ''' of by name.
        ''' </summary>
        Friend ReadOnly Property session_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsession_UniId
            End Get
        End Property

        Friend ReadOnly Property session_user_TechIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsession_user_TechId
            End Get
        End Property

        Friend ReadOnly Property session_TimeStampColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsession_TimeStamp
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As istSessionRow
            Get
                ' An index outside 0 to Count - 1 throws from Rows. The cast succeeds because
                ' every row of this table is built by NewRowFromBuilder.
                Return CType(Me.Rows(index), istSessionRow)
            End Get
        End Property

        Public Sub AddistSessionRow(ByVal row As istSessionRow)
            ' The row must come from NewistSessionRow on this table. A row whose session_UniId is
            ' already present fails the unique constraint.
            Me.Rows.Add(row)
        End Sub

        Public Function NewistSessionRow() As istSessionRow
            ' Each call takes the next value of the id counter: the first new row gets -1 and the
            ' next gets -2.
            Return CType(Me.NewRow, istSessionRow)
        End Function

        Private Sub InitClass()
            ' All three columns are typed. Only session_UniId is made non-null and unique below;
            ' the other two accept DBNull.
            Me.columnsession_UniId = New Global.System.Data.DataColumn("session_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsession_UniId)
            Me.columnsession_user_TechId = New Global.System.Data.DataColumn("session_user_TechId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsession_user_TechId)
            Me.columnsession_TimeStamp = New Global.System.Data.DataColumn("session_TimeStamp", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsession_TimeStamp)
            ' The id is the database's identity: SqlCommandInitializer finds it as the AutoIncrement,
            ' Unique column. New rows count down from -1 until a save reads back the real id.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnsession_UniId}, True))
            Me.columnsession_UniId.AutoIncrement = True
            Me.columnsession_UniId.AutoIncrementSeed = -1
            Me.columnsession_UniId.AutoIncrementStep = -1
            ' A row cannot be added with a DBNull id. The counter set up above normally fills it.
            Me.columnsession_UniId.AllowDBNull = False
            Me.columnsession_UniId.Unique = True
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Returning istSessionRow here is what lets Item and NewistSessionRow cast without
            ' failing.
            Return New istSessionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istSessionRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istSessionRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table, cached at construction so the properties need no cast of Me.Table.
        ''' </summary>
        Private tableistSession As istSessionDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistSession = CType(Me.Table, istSessionDataTable)
        End Sub

        ''' <summary>
        ''' Unlike the other properties, this one has no DBNull guard: the column forbids DBNull and
        ''' NewistSessionRow fills it from the counter.
        ''' </summary>
        Public Property session_UniId() As Integer
            Get
                Return CType(Me(Me.tableistSession.session_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistSession.session_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Reading a DBNull field makes the cast throw InvalidCastException. The getter rethrows it
        ''' as StrongTypingException, with the cast error as its inner exception.
        ''' </summary>
        Public Property session_user_TechId() As Integer
            Get
                Try
                    Return CType(Me(Me.tableistSession.session_user_TechIdColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistSession.session_user_TechIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same guard as session_user_TechId: an unset timestamp throws rather than giving a
        ''' default date.
        ''' </summary>
        Public Property session_TimeStamp() As Date
            Get
                Try
                    Return CType(Me(Me.tableistSession.session_TimeStampColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableistSession.session_TimeStampColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Typed settings table. Its id column is set up exactly as in istSession but keeps its own
    ''' counter; the value columns are two Booleans and three byte arrays.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istSessionSettingsDataTable
        Inherits Global.System.Data.DataTable

        Private columnsessionsettings_UniId As Global.System.Data.DataColumn

        ''' <summary>
        ''' Boolean. A row where it is DBNull reads as neither true nor false; the getter throws.
        ''' </summary>
        Private columnsessionsettings_SysActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' Byte array, not a number. This class only casts the stored array and leaves any
        ''' conversion to callers, as it does for the next two columns.
        ''' </summary>
        Private columnsessionsettings_TimeOut As Global.System.Data.DataColumn

        Private columnsessionsettings_UpdateTimeInterval As Global.System.Data.DataColumn

        Private columnsessionsettings_MaxSession As Global.System.Data.DataColumn

        Private columnsessionsettings_DenyUpdate As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istSessionSettings")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Counts all rows of Rows. The class itself puts no limit on how many settings
                ' rows the table holds.
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property sessionsettings_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsessionsettings_UniId
            End Get
        End Property

        Friend ReadOnly Property sessionsettings_SysActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsessionsettings_SysActive
            End Get
        End Property

        Friend ReadOnly Property sessionsettings_TimeOutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsessionsettings_TimeOut
            End Get
        End Property

        Friend ReadOnly Property sessionsettings_UpdateTimeIntervalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsessionsettings_UpdateTimeInterval
            End Get
        End Property

        Friend ReadOnly Property sessionsettings_MaxSessionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsessionsettings_MaxSession
            End Get
        End Property

        Friend ReadOnly Property sessionsettings_DenyUpdateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsessionsettings_DenyUpdate
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As istSessionSettingsRow
            Get
                ' Same rule as istSession's Item: an index outside 0 to Count - 1 throws from
                ' Rows.
                Return CType(Me.Rows(index), istSessionSettingsRow)
            End Get
        End Property

        Public Sub AddistSessionSettingsRow(ByVal row As istSessionSettingsRow)
            ' Adding a row whose sessionsettings_UniId already exists in this table fails the
            ' unique constraint.
            Me.Rows.Add(row)
        End Sub

        Public Function NewistSessionSettingsRow() As istSessionSettingsRow
            ' Ids come from this table's own counter, so the first settings row gets -1 even if
            ' istSession has already handed out -1 and -2.
            Return CType(Me.NewRow, istSessionSettingsRow)
        End Function

        Private Sub InitClass()
            ' Only sessionsettings_UniId is made non-null and unique below. Every other column
            ' accepts DBNull.
            Me.columnsessionsettings_UniId = New Global.System.Data.DataColumn("sessionsettings_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsessionsettings_UniId)
            Me.columnsessionsettings_SysActive = New Global.System.Data.DataColumn("sessionsettings_SysActive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsessionsettings_SysActive)
            Me.columnsessionsettings_TimeOut = New Global.System.Data.DataColumn("sessionsettings_TimeOut", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsessionsettings_TimeOut)
            Me.columnsessionsettings_UpdateTimeInterval = New Global.System.Data.DataColumn("sessionsettings_UpdateTimeInterval", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsessionsettings_UpdateTimeInterval)
            Me.columnsessionsettings_MaxSession = New Global.System.Data.DataColumn("sessionsettings_MaxSession", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsessionsettings_MaxSession)
            Me.columnsessionsettings_DenyUpdate = New Global.System.Data.DataColumn("sessionsettings_DenyUpdate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnsessionsettings_DenyUpdate)
            ' The id is the database's identity: SqlCommandInitializer finds it as the AutoIncrement,
            ' Unique column. New rows count down from -1 until a save reads back the real id.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnsessionsettings_UniId}, True))
            Me.columnsessionsettings_UniId.AutoIncrement = True
            Me.columnsessionsettings_UniId.AutoIncrementSeed = -1
            Me.columnsessionsettings_UniId.AutoIncrementStep = -1
            ' A settings row cannot be added without an id. The counter normally supplies one.
            Me.columnsessionsettings_UniId.AllowDBNull = False
            Me.columnsessionsettings_UniId.Unique = True
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Returning istSessionSettingsRow is what lets the CType casts in Item and
            ' NewistSessionSettingsRow succeed.
            Return New istSessionSettingsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istSessionSettingsRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istSessionSettingsRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table, cached at construction for the column lookups below.
        ''' </summary>
        Private tableistSessionSettings As istSessionSettingsDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistSessionSettings = CType(Me.Table, istSessionSettingsDataTable)
        End Sub

        ''' <summary>
        ''' Unguarded like session_UniId, since the column forbids DBNull.
        ''' </summary>
        Public Property sessionsettings_UniId() As Integer
            Get
                Return CType(Me(Me.tableistSessionSettings.sessionsettings_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistSessionSettings.sessionsettings_UniIdColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' An unset flag throws StrongTypingException instead of reading as False.
        ''' </summary>
        Public Property sessionsettings_SysActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistSessionSettings.sessionsettings_SysActiveColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistSessionSettings.sessionsettings_SysActiveColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the array held in the row. A DBNull value throws StrongTypingException wrapping
        ''' the cast error.
        ''' </summary>
        Public Property sessionsettings_TimeOut() As Byte()
            Get
                Try
                    Return CType(Me(Me.tableistSessionSettings.sessionsettings_TimeOutColumn), Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte())
                Me(Me.tableistSessionSettings.sessionsettings_TimeOutColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same guard as sessionsettings_TimeOut: DBNull throws, and an empty array is returned as
        ''' it is.
        ''' </summary>
        Public Property sessionsettings_UpdateTimeInterval() As Byte()
            Get
                Try
                    Return CType(Me(Me.tableistSessionSettings.sessionsettings_UpdateTimeIntervalColumn), Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte())
                Me(Me.tableistSessionSettings.sessionsettings_UpdateTimeIntervalColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Byte array like the two before it. The getter converts nothing and only rethrows on
        ''' DBNull.
        ''' </summary>
        Public Property sessionsettings_MaxSession() As Byte()
            Get
                Try
                    Return CType(Me(Me.tableistSessionSettings.sessionsettings_MaxSessionColumn), Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte())
                Me(Me.tableistSessionSettings.sessionsettings_MaxSessionColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same as sessionsettings_SysActive: DBNull throws rather than reading as False.
        ''' </summary>
        Public Property sessionsettings_DenyUpdate() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableistSessionSettings.sessionsettings_DenyUpdateColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableistSessionSettings.sessionsettings_DenyUpdateColumn) = Value
            End Set
        End Property
    End Class

End Class
