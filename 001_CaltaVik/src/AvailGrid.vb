Imports System.Data.SqlClient
Imports CaltaVik.Avail

''' <summary>
''' Contact grid of the record a DataForm shows: the objAvail rows (addresses, phones, internet
''' addresses) whose avail_ForeignTable is the form's table and avail_ForeignId the record's id.
''' DataForm loads it when it moves, saves it after its own rows and rejects it on Cancel.
''' </summary>
Public Class AvailGrid
    Inherits System.Windows.Forms.UserControl

    Private Grid As New DataGrid
    Private Table As New DataTable("objAvail")
    Private Adapter As New SqlDataAdapter
    Private _ParentDataForm As DataForm
    Private _ForeignId As Integer

    Public Sub New()
        Grid.Dock = DockStyle.Fill
        ' Binding the grid straight to Table means every edit in the grid changes Table's rows,
        ' which UpdateData later sends and RejectChanges undoes.
        Grid.DataSource = Table
        Controls.Add(Grid)
        ' The connection string is read once, when the grid is built, and all four commands share
        ' this connection, so a ConnectionString set later never reaches an existing grid. Fill
        ' and Update open and close the connection themselves.
        Dim conn As New SqlConnection(ConnectionString)
        Adapter.SelectCommand = New SqlCommand("SELECT * FROM objAvail WHERE avail_SysActive = 1 AND avail_ForeignTable = @table AND avail_ForeignId = @id", conn)
        Adapter.InsertCommand = New SqlCommand("INSERT INTO objAvail (avail_SysActive, avail_ForeignTable, avail_ForeignId, avail_Group, avail_Type, avail_Value, avail_Default) VALUES (1, @table, @id, @group, @type, @value, @default)", conn)
        Adapter.UpdateCommand = New SqlCommand("UPDATE objAvail SET avail_Group = @group, avail_Type = @type, avail_Value = @value, avail_Default = @default, avail_ts = GETDATE() WHERE avail_UniId = @uniid", conn)
        ' Deleting a row removes nothing from objAvail. It clears avail_SysActive, and the
        ' SELECT's avail_SysActive = 1 filter then keeps the row out of every later load.
        Adapter.DeleteCommand = New SqlCommand("UPDATE objAvail SET avail_SysActive = 0, avail_ts = GETDATE() WHERE avail_UniId = @uniid", conn)
        ' Parameters given a source column take their values from each changed row while Update
        ' runs. Insert and update read the same four value columns of that row.
        For Each cmd As SqlCommand In New SqlCommand() {Adapter.InsertCommand, Adapter.UpdateCommand}
            cmd.Parameters.Add("@group", SqlDbType.Int, 0, "avail_Group")
            cmd.Parameters.Add("@type", SqlDbType.Int, 0, "avail_Type")
            cmd.Parameters.Add("@value", SqlDbType.NVarChar, 255, "avail_Value")
            cmd.Parameters.Add("@default", SqlDbType.Bit, 0, "avail_Default")
        Next
        ' @table and @id have no source column. Every row inserted in one UpdateData call gets the
        ' same pair: whatever SetKeys last stored, which is the parent form's table name and
        ' ForeignId.
        Adapter.InsertCommand.Parameters.Add("@table", SqlDbType.NVarChar, 50)
        Adapter.InsertCommand.Parameters.Add("@id", SqlDbType.Int)
        Adapter.UpdateCommand.Parameters.Add("@uniid", SqlDbType.Int, 0, "avail_UniId")
        Adapter.DeleteCommand.Parameters.Add("@uniid", SqlDbType.Int, 0, "avail_UniId")
        Adapter.SelectCommand.Parameters.Add("@table", SqlDbType.NVarChar, 50)
        Adapter.SelectCommand.Parameters.Add("@id", SqlDbType.Int)
    End Sub

    Public Property ParentDataForm() As DataForm
        Get
            Return _ParentDataForm
        End Get
        Set(ByVal Value As DataForm)
            _ParentDataForm = Value
        End Set
    End Property

    Public Property ForeignId() As Integer
        Get
            Return _ForeignId
        End Get
        Set(ByVal Value As Integer)
            _ForeignId = Value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return Grid.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            Grid.ReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' The table name is read through ParentDataForm, so ParentDataForm must be set before LoadData
    ''' or UpdateData runs. A ForeignId that was never set sends 0.
    ''' </summary>
    Private Sub SetKeys(ByVal cmd As SqlCommand)
        cmd.Parameters("@table").Value = _ParentDataForm.ParentView.Table.TableName
        cmd.Parameters("@id").Value = _ForeignId
    End Sub

    Public Sub LoadData()
        SetKeys(Adapter.SelectCommand)
        ' Fill adds to whatever Table already holds. Without Clear, the contacts of the previously
        ' shown record would stay in the grid.
        Table.Clear()
        Adapter.Fill(Table)
    End Sub

    Public Sub UpdateData()
        ' Only the insert needs the keys, because updates and deletes find their row by
        ' avail_UniId alone. By default Update accepts each row it saves, so a RejectChanges after
        ' it leaves saved rows as they are.
        SetKeys(Adapter.InsertCommand)
        Adapter.Update(Table)
    End Sub

    Public Sub ClearData()
        Table.Clear()
    End Sub

    Public Sub RejectChanges()
        ' Returns each row to its state at the last Fill or Update: added rows disappear, and
        ' edited or deleted ones come back.
        Table.RejectChanges()
    End Sub

    ''' <summary>
    ''' The default address of the type; with AnyRow the first one of the type. "" when none.
    ''' </summary>
    Public Function GetInternet(ByVal Type As InternetType, Optional ByVal AnyRow As Boolean = False) As Internet
        ' Example: rows A (avail_Default False) then B (avail_Default True) of the wanted type.
        ' Without AnyRow the loop skips A and returns B; with AnyRow it returns A, the first row
        ' Select gives.
        For Each row As DataRow In Table.Select("avail_Group = " & CInt(AvailGroup.Internet) & " AND avail_Type = " & CInt(Type))
            ' OrElse skips reading avail_Default when AnyRow is True. Otherwise a DBNull
            ' avail_Default makes CBool throw, just as a DBNull avail_Value makes CStr throw.
            If AnyRow OrElse CBool(row("avail_Default")) Then Return New Internet(CStr(row("avail_Value")))
        Next
        Return New Internet("")
    End Function
End Class
