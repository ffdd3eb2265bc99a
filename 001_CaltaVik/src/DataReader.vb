''' <summary>
''' Fills a caller-supplied DataTable from a SQL query. Execute builds a throwaway DataReader
''' holding the command text and the table. ExecuteReader then opens its own connection from
''' ConnectionString, appends every row, and closes the reader and connection in Finally. A
''' SqlException is logged, not rethrown, so rows read before a failure stay in the table.
''' </summary>
Public Class DataReader

    ' Responsibilities:
    '	- construct reader to perform work on fly
    '	- no need to worry to command and connection

    Private _CommandText As String
    Private _DataTable As DataTable
    Private _SqlDataReader As SqlClient.SqlDataReader
    Private _Connection As SqlClient.SqlConnection
    Private _Row As DataRow
    Private _Command As SqlClient.SqlCommand
    Private _Counter As Integer

    Private Sub ExecuteReader()

        _Connection = New SqlClient.SqlConnection(ConnectionString)

        Try
            _Command = New SqlClient.SqlCommand(_CommandText, _Connection)
            _Command.CommandTimeout = DataAdapterTimeout
            Dim col As Int16
            _Counter = 1
            _Connection.Open()
            _SqlDataReader = _Command.ExecuteReader
            While _SqlDataReader.Read
                _Row = _DataTable.NewRow
                For col = 0 To _DataTable.Columns.Count - 1
                    ' Values are copied by position, so the query's column order must match the
                    ' table's columns.
                    _Row.Item(col) = _SqlDataReader.Item(col)
                Next
                _DataTable.Rows.Add(_Row)
                ' Marks the new row Unchanged so a later update does not see it as an insert.
                _Row.AcceptChanges()
                _Counter = _Counter + 1
            End While

        Catch ex As SqlClient.SqlException
            CaltaVik.Globals.Log(ex, "SQL hiba történt.", "", _CommandText)
        Finally
            If Not _SqlDataReader Is Nothing Then
                _SqlDataReader.Close()
            End If
            _Connection.Close()
        End Try
    End Sub

    Public Shared Sub Execute(ByVal CommandText As String, ByVal DataTable As DataTable)
        Dim Reader As New DataReader
        Reader._CommandText = CommandText
        Reader._DataTable = DataTable
        Reader.ExecuteReader()
    End Sub
End Class
