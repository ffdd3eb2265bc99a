' Stand-in for the Crystal Reports runtime (CrystalDecisions.CrystalReports.Engine and
' CrystalDecisions.Shared), written from its callers in this repository. It renders no report
' layout: Load records the report file, SetDataSource keeps the data, PrintToPrinter only records
' the print job, and the report's plain-text form (file name, then each table as tab-separated rows)
' is what ExportToDisk writes and the viewer shows.
Namespace CrystalDecisions.Shared

    ''' <summary>Report margins in twips.</summary>
    Public Structure PageMargins
        Public topMargin As Integer
        Public bottomMargin As Integer
        Public leftMargin As Integer
        Public rightMargin As Integer
    End Structure

    Public Enum ExportFormatType
        ''' <summary>The plain-text form of the report.</summary>
        Text
    End Enum

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class PrintOptions
        Private _margins As CrystalDecisions.Shared.PageMargins

        Public Property PrinterName As String = ""
        Public Property PaperSource As System.Drawing.Printing.PaperSourceKind

        Public ReadOnly Property PageMargins() As CrystalDecisions.Shared.PageMargins
            Get
                Return _margins
            End Get
        End Property

        Public Sub ApplyPageMargins(ByVal margins As CrystalDecisions.Shared.PageMargins)
            _margins = margins
        End Sub
    End Class

    Public Class ReportDocument
        Private ReadOnly _printOptions As New PrintOptions
        Private ReadOnly _printJobs As New List(Of String)
        Private _fileName As String = ""
        Private _data As DataSet

        Public ReadOnly Property PrintOptions() As PrintOptions
            Get
                Return _printOptions
            End Get
        End Property

        Public ReadOnly Property FileName() As String
            Get
                Return _fileName
            End Get
        End Property

        ''' <summary>One line per PrintToPrinter call: printer, tray, copies, collation and page range.</summary>
        Public ReadOnly Property PrintJobs() As List(Of String)
            Get
                Return _printJobs
            End Get
        End Property

        Public Sub Load(ByVal filename As String)
            _fileName = filename
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            _data = dataSet
        End Sub

        ''' <summary>Records the job; pages 0 to 0 mean the whole report.</summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            _printJobs.Add(String.Format("printer={0};tray={1};copies={2};collated={3};pages={4}-{5}", _
                _printOptions.PrinterName, _printOptions.PaperSource, nCopies, collated, startPageN, endPageN))
        End Sub

        Public Sub ExportToDisk(ByVal formatType As CrystalDecisions.Shared.ExportFormatType, ByVal fileName As String)
            File.WriteAllText(fileName, ToText())
        End Sub

        Friend Function ToText() As String
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Report: " & _fileName)
            If _data Is Nothing Then Return sb.ToString()
            For Each table As DataTable In _data.Tables
                sb.AppendLine()
                sb.AppendLine(table.TableName)
                Dim names As New List(Of String)
                For Each column As DataColumn In table.Columns
                    names.Add(column.ColumnName)
                Next
                sb.AppendLine(String.Join(vbTab, names))
                For Each row As DataRow In table.Rows
                    Dim values As New List(Of String)
                    For Each value As Object In row.ItemArray
                        values.Add(Convert.ToString(value))
                    Next
                    sb.AppendLine(String.Join(vbTab, values))
                Next
            Next
            Return sb.ToString()
        End Function
    End Class

End Namespace
