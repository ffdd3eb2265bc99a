Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Print preview of a report: a DataForm of FormType PrintForm whose viewer MainForm steps
''' through (first, previous, next, last page) and zooms; BlankControl prints and exports it.
''' </summary>
Public Class isfPrintView
    Inherits DataForm

    Public WithEvents ReportViewer As New CrystalDecisions.Windows.Forms.CrystalReportViewer
    Private _Report As ReportDocument

    Public Sub New(ByVal Report As ReportDocument)
        MyBase.New()
        _Report = Report
        FormType = Enums.FormTypes.PrintForm
        ReportViewer.Dock = DockStyle.Fill
        ReportViewer.ReportSource = Report
        Controls.Add(ReportViewer)
    End Sub

    Public ReadOnly Property Report() As ReportDocument
        Get
            Return _Report
        End Get
    End Property

    Public Sub Print()
        Dim dlg As New PrintDialog(_Report)
        dlg.ShowDialog()
    End Sub

    Public Sub Export()
        ReportViewer.ExportReport()
    End Sub

    Private Sub isfPrintView_ZoomFactorChange(ByVal Sender As Object, ByVal e As EventArgs.ZoomEventArg) Handles Me._ZoomFactorChange
        ReportViewer.Zoom(CInt(e.ZoomFactor))
    End Sub
End Class
