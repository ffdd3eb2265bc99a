' Declares a contract for an object that holds a DataTable, initializes its text and data, and
' prepares data for printing.
Option Explicit On 

Imports System
Imports System.Data


Public Interface IDataInitializer

    Property Table() As DataTable
    Sub InitTextAndData()
    Sub InitTextOnExisting()
    Sub AddNew(ByVal office_TechId As Integer)
    Sub PrepareDataForPrint(ByVal param As Object)

End Interface
