' A button that, when clicked, forwards its configured command name and argument table to the
' DoCommand of the owning form's Control.
Imports System.ComponentModel

Public Class DbButton
    Inherits System.Windows.Forms.Button

    Private _command As String
    Private _args As New Hashtable

    Public Sub New()
        MyBase.New()
        Me.FlatStyle = Windows.Forms.FlatStyle.Popup

    End Sub

    <Category("DoCommand"), Description("A parancs")> Public Property Command() As String
        Set(ByVal Value As String)
            _command = Value
        End Set
        Get
            Return _command
        End Get
    End Property

    <Category("DoCommand"), Description("A parancs argumentumai")> Public Property Args() As Hashtable
        Set(ByVal Value As Hashtable)
            _args = Value
        End Set
        Get
            Return _args
        End Get
    End Property

    Public Sub DbButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

        ' Removing before adding is needed because Hashtable.Add throws on a duplicate key, and
        ' repeated clicks reuse the same table.
        _args.Remove("Cmd")
        _args.Add("Cmd", Command)
        ' The hosting form must be an AbstractForm; the same table instance is passed each time,
        ' so entries that DoCommand writes remain in Args.
        CType(Me.FindForm(), AbstractForm).Control.DoCommand(Me, _args)

    End Sub

End Class
