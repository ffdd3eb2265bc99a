' A controller for the error-mail settings form, built on AbstractControl. It creates its view in
' the constructor. It maps the Load, Cancel, Save, Init and Show commands onto model and view
' calls.
Option Explicit On 

Imports CaltaVik.Resource
Imports System.Web.Mail

#Region "ErrorMailControl"
Public Class ErrorMailControl
    Inherits AbstractControl

    Public Sub New(ByVal callForm As Form)
        MyBase.New(callForm)
        View = New nufErrorMailSettings(callForm, Me)
    End Sub

    Protected Overrides Function BeforeDoCommand(ByVal sender As Object, ByVal args As Hashtable) As Boolean
        Dim Result As Boolean = MyBase.BeforeDoCommand(sender, args)
        Dim cmd As String = CType(args("Cmd"), String)
        Dim return_args As New Hashtable


        ' Load is tested on its own, so after reloading, the chain below matches nothing and
        ' Result is returned.
        If cmd = "Load" Then
            Model.Table.Clear()
            Model.Load()
        End If

        If cmd = "Cancel" Then
            Model.Revert()

        ElseIf cmd = "Save" Then
            Model.BeginTransaction()
            Model.Save()
            Model.Commit()
        ElseIf cmd = "Init" Then
            ' Init must run first: it creates the model and gives the same table to both the
            ' command initializer and the model.
            Model = New ErrorMailSettingsModel(CType(args("Connection"), SqlClient.SqlConnection))
            Model.DbCommandInitializer = New SqlCommandInitializer(CType(args("Table"), DataTable))
            Model.Table = CType(args("Table"), DataTable)
            Model.Init()
        ElseIf cmd = "Show" Then
            CType(CallForm, MainForm).FormBirth(Me.View, Nothing)
            Me.View.Show()

        End If
        ' The base class result is returned unchanged, whatever the command did.
        Return Result
    End Function
End Class
#End Region
