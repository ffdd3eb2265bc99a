' Stand-in for the Crystal Reports Windows Forms viewer (CrystalDecisions.Windows.Forms), written
' from its callers in this repository. It shows the plain-text form of its ReportDocument, a fixed
' number of lines a page, and pages through it; Zoom scales the text; PrintReport records a print
' job on the document and ExportReport saves the text to a file the user picks.
Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits Control

        Private Const LinesPerPage As Integer = 50
        Private _source As Object
        Private _page As Integer = 1
        Private _zoom As Integer = 100

        Public Sub New()
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        ''' <summary>A ReportDocument, or the path of a report file to load into one.</summary>
        Public Property ReportSource() As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then
                    Dim document As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                    document.Load(CStr(value))
                    value = document
                End If
                _source = value
                _page = 1
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property Document() As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Get
                Return TryCast(_source, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            End Get
        End Property

        Private Function Lines() As String()
            If Document Is Nothing Then Return New String() {}
            Return Document.ToText().Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        End Function

        Private Function PageCount() As Integer
            Return Math.Max(1, (Lines().Length + LinesPerPage - 1) \ LinesPerPage)
        End Function

        Public Function GetCurrentPageNumber() As Integer
            Return _page
        End Function

        Public Sub ShowFirstPage()
            ShowPage(1)
        End Sub

        Public Sub ShowPreviousPage()
            ShowPage(_page - 1)
        End Sub

        Public Sub ShowNextPage()
            ShowPage(_page + 1)
        End Sub

        Public Sub ShowLastPage()
            ShowPage(PageCount())
        End Sub

        Private Sub ShowPage(ByVal page As Integer)
            _page = Math.Max(1, Math.Min(page, PageCount()))
            Invalidate()
        End Sub

        ''' <summary>1 fits the page width, 2 the whole page (both shown at 100 here); any other value is a percentage.</summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
            _zoom = If(zoomLevel <= 2, 100, zoomLevel)
            Invalidate()
        End Sub

        Public Sub PrintReport()
            If Document IsNot Nothing Then Document.PrintToPrinter(1, True, 0, 0)
        End Sub

        Public Sub ExportReport()
            If Document Is Nothing Then Return
            Using dialog As New SaveFileDialog()
                dialog.Filter = "Text (*.txt)|*.txt"
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    Document.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.Text, dialog.FileName)
                End If
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim all As String() = Lines()
            Dim first As Integer = (_page - 1) * LinesPerPage
            Dim count As Integer = Math.Max(0, Math.Min(LinesPerPage, all.Length - first))
            Using f As New Font(Font.FontFamily, Font.Size * _zoom / 100.0F)
                e.Graphics.DrawString(String.Join(Environment.NewLine, all, first, count), f, Brushes.Black, 4, 4)
            End Using
        End Sub
    End Class

End Namespace
