' Declares a contract for an object supplying select, paged select, row count, insert, update and
' delete commands for one DataTable, with its id column, filter, sort and paging settings;
' implementers must also be cloneable.
Option Explicit On 

Imports System

Public Interface IDbCommandInitializer

    Inherits ICloneable
    Sub Init()
    ReadOnly Property SelectCommand() As IDbCommand
    ReadOnly Property SelectPageCommand() As IDbCommand
    ReadOnly Property SelectRowsCountCommand() As IDbCommand
    ReadOnly Property InsertCommand() As IDbCommand
    ReadOnly Property UpdateCommand() As IDbCommand
    ReadOnly Property DeleteCommand() As IDbCommand
    Property Table() As System.Data.DataTable
    ReadOnly Property IdColumn() As DataColumn
    Property FilterExpr() As String
    Property SortExpr() As String
    Property RowsInPage() As Integer
    Property PageCount() As Integer

End Interface
