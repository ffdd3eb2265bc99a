' A model with no members of its own; it only hands its SqlConnection to AbstractModel.
Option Explicit On 

Imports System.Data.SqlClient
Imports System.Exception
Imports Microsoft.VisualBasic.ControlChars
Imports System.Web.Mail

#Region "ErrorMailCenter"
Public Class ErrorMailCenter
    Inherits AbstractModel
    Public Sub New(ByVal Connection As SqlConnection)
        MyBase.New(Connection)
    End Sub

End Class
#End Region
