''' <summary>
''' The framework's own data code (001) over a real SqlConnection to the SQL Server stand-in
''' running db/: the Globals helpers and a typed DataSet filled and saved through the commands
''' SqlCommandInitializer builds.
''' </summary>
Public Class DataAccessTests

    <Fact>
    Public Sub GlobalsHelpersWriteAndReadRows()
        TestEnv.UseTestDatabase()
        ' A code cut from a Guid keeps a rerun from meeting a row left by an earlier run.
        Dim code As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The insert names only the code, so the True checked below for country_SysActive comes
        ' from the database's default for that column.
        CaltaVik.Globals.ExecuteNonQurey("INSERT INTO istCountry (country_Code) VALUES ('" & code & "')", Nothing, True)
        Dim id As Integer = CInt(CaltaVik.Globals.ExecuteScalar("SELECT country_UniId FROM istCountry WHERE country_Code = '" & code & "'", Nothing, True))
        Dim t As DataTable = CaltaVik.Globals.ExecuteReader("SELECT * FROM istCountry WHERE country_UniId = " & id, Nothing, Nothing, True, Nothing, -1)
        Assert.Equal(code, t.Rows(0)("country_Code"))
        Assert.Equal(True, t.Rows(0)("country_SysActive"))
    End Sub

    <Fact>
    Public Sub TypedTableFillsAndSavesThroughTheInitializersCommands()
        TestEnv.UseTestDatabase()
        ' The file name is unique per run, so its row can be found and changed alone.
        Dim file As String = "backup-" & Guid.NewGuid().ToString("N") & ".bak"
        Dim ds As New CaltaVik.DBBackupDS()
        ' The initializer builds its commands from the typed istBackupModel table; no delete
        ' command is wired here.
        Dim init As New CaltaVik.SqlCommandInitializer(ds.istBackupModel)
        init.Init()
        Using conn As New SqlClient.SqlConnection(TestEnv.ConnectionString)
            Dim da As New SqlClient.SqlDataAdapter(CType(init.SelectCommand, SqlClient.SqlCommand))
            da.InsertCommand = CType(init.InsertCommand, SqlClient.SqlCommand)
            da.UpdateCommand = CType(init.UpdateCommand, SqlClient.SqlCommand)
            For Each cmd As SqlClient.SqlCommand In New SqlClient.SqlCommand() {da.SelectCommand, da.InsertCommand, da.UpdateCommand}
                cmd.Connection = conn
            Next
            ' Fill first, then a new row; Update runs the insert command, and backup_UniId above 0
            ' shows the database's key came back into the row.
            da.Fill(ds.istBackupModel)
            Dim row As DataRow = ds.istBackupModel.NewRow()
            row("backup_FileName") = file
            ds.istBackupModel.Rows.Add(row)
            da.Update(ds.istBackupModel)
            Assert.True(CInt(row("backup_UniId")) > 0)

            ' Changing the same row makes the next Update run the update command; a fresh DataSet
            ' filled again must hold the new name under that id.
            row("backup_FileName") = file & ".old"
            da.Update(ds.istBackupModel)
            Dim again As New CaltaVik.DBBackupDS()
            da.Fill(again.istBackupModel)
            Assert.Equal(file & ".old", again.istBackupModel.Select("backup_UniId = " & row("backup_UniId").ToString)(0)("backup_FileName"))
        End Using
    End Sub

    ''' <summary>A model whose filtered load runs a stored procedure.</summary>
    Private Class ProcedureModel
        Inherits CaltaVik.AbstractModel
        Public Sub New()
            ' The base gets its own connection, and the filtered load's select is turned into a
            ' call of the stored procedure.
            MyBase.New(New SqlClient.SqlConnection(TestEnv.ConnectionString))
            Table = New DataTable("test")
            FilterDataAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            FilterDataAdapter.SelectCommand.CommandText = "testFilteredLoadSP"
        End Sub
    End Class

    <Fact>
    Public Sub FilteredLoadHandsAStoredProcedureTheColumnsFilterAndSort()
        ' The procedure returns its three parameters as one row, so that row shows what
        ' FilteredLoad passed.
        TestEnv.Sql("CREATE PROCEDURE testFilteredLoadSP @columns nvarchar(200), @filters nvarchar(200), @sort nvarchar(200) AS SELECT @columns AS cols, @filters AS filters, @sort AS sort")
        Dim model As New ProcedureModel()
        ' The column list arrives joined with a comma and a space, while the filter and sort
        ' arrive unchanged.
        model.FilteredLoad("country_Code = 'HU'", "country_Code", New ArrayList From {"country_UniId", "country_Code"})
        Assert.Equal(New Object() {"country_UniId, country_Code", "country_Code = 'HU'", "country_Code"}, model.Table.Rows(0).ItemArray)
    End Sub

End Class
