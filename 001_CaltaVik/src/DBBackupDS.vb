''' <summary>
''' The file name of the last database backup (istBackupModel) and the center list the backup
''' form shows (istCenter).
''' </summary>
Public Class DBBackupDS
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Typed table for the backup file names; InitClass assigns it once and adds the same instance
    ''' to Tables, and the istBackupModel property returns it.
    ''' </summary>
    Private tableistBackupModel As istBackupModelDataTable

    Private tableistCenter As istCenterDataTable

    ''' <summary>
    ''' InitClass builds both tables here, so neither table property returns Nothing on a
    ''' constructed instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Browsable(False) hides the table from property grids, and Content visibility makes the
    ''' designer serialize the table's contents rather than the reference.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istBackupModel() As istBackupModelDataTable
        Get
            Return Me.tableistBackupModel
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property istCenter() As istCenterDataTable
        Get
            Return Me.tableistCenter
        End Get
    End Property

    ''' <summary>
    ''' Each field is set before its table is added to Tables, so the typed properties and the
    ''' DataSet's Tables collection hold the same objects.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "DBBackupDS"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DBBackupDS.xsd"
        ' With constraints enforced, the unique constraint on each table's id throws as soon as a
        ' second row gets an id that is already present.
        Me.EnforceConstraints = True
        Me.tableistBackupModel = New istBackupModelDataTable
        MyBase.Tables.Add(Me.tableistBackupModel)
        Me.tableistCenter = New istCenterDataTable
        MyBase.Tables.Add(Me.tableistCenter)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istBackupModelDataTable
        Inherits Global.System.Data.DataTable

        Private columnbackup_UniId As Global.System.Data.DataColumn

        Private columnbackup_FileName As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istBackupModel")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Same value as Rows.Count, so an empty table gives 0.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property backup_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnbackup_UniId
            End Get
        End Property

        Friend ReadOnly Property backup_FileNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnbackup_FileName
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row of this table an
        ''' istBackupModelRow; an index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istBackupModelRow
            Get
                Return CType(Me.Rows(index), istBackupModelRow)
            End Get
        End Property

        ''' <summary>
        ''' The row should come from NewistBackupModelRow on this same table, since a DataRow
        ''' belongs to the table that created it.
        ''' </summary>
        Public Sub AddistBackupModelRow(ByVal row As istBackupModelRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistBackupModelRow() As istBackupModelRow
            Return CType(Me.NewRow, istBackupModelRow)
        End Function

        Private Sub InitClass()
            ' Both columns map as XML elements; the id is Integer and the file name String,
            ' matching the typed row properties.
            Me.columnbackup_UniId = New Global.System.Data.DataColumn("backup_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnbackup_UniId)
            Me.columnbackup_FileName = New Global.System.Data.DataColumn("backup_FileName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnbackup_FileName)
            ' The id is the database's identity: SqlCommandInitializer finds it as the AutoIncrement,
            ' Unique column. New rows count down from -1 until a save reads back the real id.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnbackup_UniId}, True))
            Me.columnbackup_UniId.AutoIncrement = True
            Me.columnbackup_UniId.AutoIncrementSeed = -1
            Me.columnbackup_UniId.AutoIncrementStep = -1
            ' A row without an id is rejected, which lets the backup_UniId getter cast without a
            ' DBNull check.
            Me.columnbackup_UniId.AllowDBNull = False
            Me.columnbackup_UniId.Unique = True
            ' A backup file name longer than 200 characters is refused when it is assigned to the
            ' column.
            Me.columnbackup_FileName.MaxLength = 200
        End Sub

        ''' <summary>
        ''' The DataTable calls this for every new row, which is what makes the casts in Item and
        ''' NewistBackupModelRow succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istBackupModelRow(builder)
        End Function

        ''' <summary>
        ''' Tells the DataTable which row class NewRowFromBuilder produces.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istBackupModelRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istBackupModelRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Cached so the properties can reach this table's column objects without casting Table on
        ''' every access.
        ''' </summary>
        Private tableistBackupModel As istBackupModelDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistBackupModel = CType(Me.Table, istBackupModelDataTable)
        End Sub

        Public Property backup_UniId() As Integer
            Get
                ' No DBNull handling is needed here because the id column disallows nulls.
                Return CType(Me(Me.tableistBackupModel.backup_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistBackupModel.backup_UniIdColumn) = Value
            End Set
        End Property

        Public Property backup_FileName() As String
            Get
                ' A DBNull file name cannot be cast to String, so the InvalidCastException is
                ' rethrown as StrongTypingException with the original as its inner exception;
                ' callers can check IsNull with "backup_FileName" before reading.
                Try
                    Return CType(Me(Me.tableistBackupModel.backup_FileNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistBackupModel.backup_FileNameColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same pattern as istBackupModelDataTable, holding center ids and names for the backup form.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCenterDataTable
        Inherits Global.System.Data.DataTable

        Private columncenter_UniId As Global.System.Data.DataColumn

        Private columncenter_Name As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New("istCenter")
            Me.InitClass()
        End Sub

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Friend, so only code in the same assembly can pass these column objects to the row
        ''' indexer.
        ''' </summary>
        Friend ReadOnly Property center_UniIdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_UniId
            End Get
        End Property

        Friend ReadOnly Property center_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncenter_Name
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder creates only istCenterRow objects; an index out
        ''' of range throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As istCenterRow
            Get
                Return CType(Me.Rows(index), istCenterRow)
            End Get
        End Property

        ''' <summary>
        ''' Rows added here must come from NewistCenterRow on this table.
        ''' </summary>
        Public Sub AddistCenterRow(ByVal row As istCenterRow)
            Me.Rows.Add(row)
        End Sub

        Public Function NewistCenterRow() As istCenterRow
            Return CType(Me.NewRow, istCenterRow)
        End Function

        Private Sub InitClass()
            ' center_Name, unlike backup_FileName, gets no MaxLength below, so names of any length
            ' are accepted.
            Me.columncenter_UniId = New Global.System.Data.DataColumn("center_UniId", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_UniId)
            Me.columncenter_Name = New Global.System.Data.DataColumn("center_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncenter_Name)
            ' The id is the database's identity: SqlCommandInitializer finds it as the AutoIncrement,
            ' Unique column. New rows count down from -1 until a save reads back the real id.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columncenter_UniId}, True))
            Me.columncenter_UniId.AutoIncrement = True
            Me.columncenter_UniId.AutoIncrementSeed = -1
            Me.columncenter_UniId.AutoIncrementStep = -1
            ' Nulls are refused for the id, so center_UniId reads without a DBNull guard.
            Me.columncenter_UniId.AllowDBNull = False
            Me.columncenter_UniId.Unique = True
        End Sub

        ''' <summary>
        ''' Called by the DataTable for every new row, which makes the typed casts in this class
        ''' succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New istCenterRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(istCenterRow)
        End Function
    End Class

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Class istCenterRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Cached typed table used to look up this row's column objects.
        ''' </summary>
        Private tableistCenter As istCenterDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableistCenter = CType(Me.Table, istCenterDataTable)
        End Sub

        Public Property center_UniId() As Integer
            Get
                ' The cast cannot meet DBNull because the id column disallows nulls.
                Return CType(Me(Me.tableistCenter.center_UniIdColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableistCenter.center_UniIdColumn) = Value
            End Set
        End Property

        Public Property center_Name() As String
            Get
                Try
                    ' An unset center name is DBNull, so the String cast fails and is reported as
                    ' StrongTypingException; callers can check IsNull with "center_Name" first.
                    Return CType(Me(Me.tableistCenter.center_NameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableistCenter.center_NameColumn) = Value
            End Set
        End Property
    End Class

End Class
