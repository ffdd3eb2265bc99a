' Sends a Crystal Reports document, handed in by the caller, to a chosen printer and paper tray,
' with a copy count and either all pages or a page range. Load fills the printer list and
' preselects the system default printer and tray. Picking a printer points the shared objPrint at
' it and refills the tray list from that printer's paper sources. OK validates the range, copies
' the printer and tray into the report's PrintOptions, prints, and closes with OK, or with Cancel
' when a step throws.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine

Public Class PrintDialog

    Public Sub New(ByVal ReportDocument As ReportDocument)
        MyBase.New()

        ' Field initializers run before this body, so the ReportDocument created by the field's
        ' initializer is replaced here by the caller's, and the caller's is the one printed.
        Me.ReportDocument = ReportDocument
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private ReportDocument As New ReportDocument
    ''' <summary>
    ''' Follows the printer chosen in PrintersCB; its PaperSources feed both the tray list and the
    ''' tray lookup made when OK is clicked.
    ''' </summary>
    Private objPrint As New PrinterSettings
    ''' <summary>
    ''' Read from a fresh PrinterSettings before any selection changes objPrint, so these hold the
    ''' system default printer and tray (the tray in Load, as reading it needs an installed printer).
    ''' </summary>
    Private DefaultPrinter As String = objPrint.PrinterName
    Private DefaultTray As PaperSource

    Private Sub PrintDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        For Each Names As String In PrinterSettings.InstalledPrinters
            PrintersCB.Items.Add(Names)
        Next

        ' With no printers installed, both lists stay empty and only a warning is shown.
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            MsgBox("Nincs nyomtató telepítve! Kérem ellenőrizze!", MsgBoxStyle.Exclamation, "Hiba")
        Else
            DefaultTray = objPrint.DefaultPageSettings.PaperSource
            PrintersCB.Text = DefaultPrinter
            SourcesCB.Text = DefaultTray.SourceName
        End If

    End Sub

    Private Sub ThisPages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThisPages.CheckedChanged
        ' The range boxes are editable only while the page-range option is checked.
        PageFrom.Enabled = ThisPages.Checked
        PageTo.Enabled = ThisPages.Checked
    End Sub

    Private Sub OKBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBTN.Click
        If ThisPages.Checked Then
            If PageFrom.Text = "" Or PageTo.Text = "" Then
                MsgBox("Kérem adja meg a nyomtatási tartományt!", MsgBoxStyle.Exclamation, "Hiba")
                Exit Sub
            End If

            ' Keystrokes are limited to digits and MaxLength is 3, so the values are at most 999;
            ' pasted text that is not a number is refused here. Pages are numbered from 1.
            If Not IsNumeric(PageFrom.Text) OrElse Not IsNumeric(PageTo.Text) OrElse CInt(PageFrom.Text) = 0 Or CInt(PageTo.Text) = 0 Then
                MsgBox("Kérem adja meg a nyomtatási tartományt!", MsgBoxStyle.Exclamation, "Hiba")
                Exit Sub
            End If
        End If

        Try
            ReportDocument.PrintOptions.PrinterName = PrintersCB.Text
            Dim objPrintTray As PaperSource

            ' Trays are matched by display name against the selected printer's sources; when no
            ' name matches, the report keeps its current paper source.
            For Each objPrintTray In objPrint.PaperSources
                If objPrintTray.SourceName = SourcesCB.Text Then
                    ReportDocument.PrintOptions.PaperSource = objPrintTray.Kind
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' A failure while setting the printer or tray stops before anything is printed and
            ' returns Cancel.
            MsgBox("Hiba nyomtatás közben!", MsgBoxStyle.Exclamation, "Hiba")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End Try

        Try
            If AllPages.Checked Then
                ' Page bounds of 0 and 0 ask Crystal Reports for the whole report; Issues gives
                ' the number of collated copies.
                ReportDocument.PrintToPrinter(Convert.ToInt32(Issues.Value), True, 0, 0)
            Else
                If PageFrom.Text IsNot Nothing AndAlso PageTo.Text IsNot Nothing Then
                    ReportDocument.PrintToPrinter(Convert.ToInt32(Issues.Value), True, CInt(PageFrom.Text), CInt(PageTo.Text))
                End If
            End If
            ' OK is set only after PrintToPrinter returns without throwing.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Hiba nyomtatás közben!", MsgBoxStyle.Exclamation, "Hiba")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Try

        Me.Close()
    End Sub

    Private Sub PageFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PageFrom.KeyPress
        ' Control characters such as Backspace are let through so the box can still be edited.
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub PageTo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PageTo.KeyPress
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub CancelBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBTN.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub PrintersCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintersCB.SelectedIndexChanged
        ' The printer name is set first so that PaperSources lists this printer's trays rather
        ' than the previous one's.
        objPrint.PrinterName = PrintersCB.SelectedItem
        SourcesCB.Items.Clear()
        Dim objPrintTray As PaperSource

        For Each objPrintTray In objPrint.PaperSources
            SourcesCB.Items.Add(objPrintTray.SourceName)
        Next
        ' The first tray becomes the preselected one; a printer that reports no trays leaves
        ' SourcesCB empty.
        If objPrint.PaperSources.Count > 0 Then SourcesCB.SelectedIndex = 0
    End Sub

End Class
