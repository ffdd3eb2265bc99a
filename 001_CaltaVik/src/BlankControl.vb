''' <summary>
''' Turns "PrintPreview", "Print" and "Export" commands into output through printView. Each path
''' first calls the derived class's PrepareToPrint, then SetRefreshAfterPrintDelegate, and only then
''' uses printView.
''' </summary>
Public MustInherit Class BlankControl
    Inherits AbstractControl

    Protected sourceForm As DataForm
    Protected printView As isfPrintView
    Protected MustOverride Sub SetRefreshAfterPrintDelegate()
    Protected MustOverride Sub PrepareToPrint()
    Public Sub New(ByVal callForm As System.Windows.Forms.Form)
        MyBase.New(callForm)
    End Sub

    Protected Overrides Function BeforeDoCommand(ByVal sender As Object, ByVal args As System.Collections.Hashtable) As Boolean

        Select Case CType(args("Cmd"), String)
            Case "PrintPreview"
                PrintPreview()
            Case "Print"
                Print()
            Case "Export"
                Export()
        End Select

        ' Returns True for every command, including ones not matched above.
        Return True
    End Function

    Protected Overridable Sub Print()
        PrepareToPrint()
        SetRefreshAfterPrintDelegate()
        printView.Print()
    End Sub

    Protected Overridable Sub PrintPreview()
        PrepareToPrint()
        SetRefreshAfterPrintDelegate()

        ' The preview is handed to the MDI parent, which must be a MainForm, or the cast fails.
        CType(View.MdiParent, MainForm).FormBirth(printView, View)
    End Sub

    Protected Overridable Sub Export()
        PrepareToPrint()
        SetRefreshAfterPrintDelegate()
        printView.Export()
    End Sub
End Class
