' Stand-in for the CarlosAg.ExcelXmlWriter library, written from its callers in this repository:
' only the members they use. It writes an Excel 2003 XML workbook (SpreadsheetML): Styles, then each
' Worksheet with its Table of Rows of Cells; a cell holds text (ss:Type="String") or a number
' (ss:Type="Number", invariant notation) and may name a style by id.

Public Class Workbook
    Friend Const SS As String = "urn:schemas-microsoft-com:office:spreadsheet"

    Private ReadOnly _worksheets As New WorksheetCollection
    Private ReadOnly _styles As New WorksheetStyleCollection

    Public ReadOnly Property Worksheets() As WorksheetCollection
        Get
            Return _worksheets
        End Get
    End Property

    Public ReadOnly Property Styles() As WorksheetStyleCollection
        Get
            Return _styles
        End Get
    End Property

    Public Sub Save(ByVal filename As String)
        Using stream As New FileStream(filename, FileMode.Create, FileAccess.Write)
            Save(stream)
        End Using
    End Sub

    Public Sub Save(ByVal stream As Stream)
        Dim settings As New XmlWriterSettings
        settings.Indent = True
        settings.Encoding = New System.Text.UTF8Encoding(False)
        Using w As XmlWriter = XmlWriter.Create(stream, settings)
            w.WriteStartDocument()
            w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
            w.WriteStartElement("", "Workbook", SS)
            w.WriteAttributeString("xmlns", "o", Nothing, "urn:schemas-microsoft-com:office:office")
            w.WriteAttributeString("xmlns", "x", Nothing, "urn:schemas-microsoft-com:office:excel")
            w.WriteAttributeString("xmlns", "ss", Nothing, SS)
            w.WriteStartElement("", "Styles", SS)
            For Each style As WorksheetStyle In _styles
                style.Write(w)
            Next
            w.WriteEndElement()
            For Each sheet As Worksheet In _worksheets
                sheet.Write(w)
            Next
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using
    End Sub
End Class

Public Class WorksheetCollection
    Inherits System.Collections.ObjectModel.Collection(Of Worksheet)

    Public Overloads Function Add(ByVal name As String) As Worksheet
        Dim sheet As New Worksheet(name)
        Add(sheet)
        Return sheet
    End Function
End Class

Public Class Worksheet
    Private ReadOnly _name As String
    Private ReadOnly _table As New WorksheetTable

    Public Sub New(ByVal name As String)
        _name = name
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Table() As WorksheetTable
        Get
            Return _table
        End Get
    End Property

    Friend Sub Write(ByVal w As XmlWriter)
        w.WriteStartElement("", "Worksheet", Workbook.SS)
        w.WriteAttributeString("ss", "Name", Workbook.SS, _name)
        w.WriteStartElement("", "Table", Workbook.SS)
        For Each row As WorksheetRow In _table.Rows
            row.Write(w)
        Next
        w.WriteEndElement()
        w.WriteEndElement()
    End Sub
End Class

Public Class WorksheetTable
    Private ReadOnly _rows As New WorksheetRowCollection

    Public ReadOnly Property Rows() As WorksheetRowCollection
        Get
            Return _rows
        End Get
    End Property
End Class

Public Class WorksheetRowCollection
    Inherits System.Collections.ObjectModel.Collection(Of WorksheetRow)

    Public Overloads Function Add() As WorksheetRow
        Dim row As New WorksheetRow
        Add(row)
        Return row
    End Function
End Class

Public Class WorksheetRow
    Private ReadOnly _cells As New WorksheetCellCollection

    Public ReadOnly Property Cells() As WorksheetCellCollection
        Get
            Return _cells
        End Get
    End Property

    Friend Sub Write(ByVal w As XmlWriter)
        w.WriteStartElement("", "Row", Workbook.SS)
        For Each cell As WorksheetCell In _cells
            cell.Write(w)
        Next
        w.WriteEndElement()
    End Sub
End Class

Public Class WorksheetCellCollection
    Inherits System.Collections.ObjectModel.Collection(Of WorksheetCell)

    Public Overloads Function Add(ByVal text As String) As WorksheetCell
        Dim cell As New WorksheetCell(text)
        Add(cell)
        Return cell
    End Function
End Class

''' <summary>
''' This enum has only String and Number, so every cell is written as one of those two types; the
''' library's DataType also offers DateTime and Boolean.
''' </summary>
Public Enum DataType
    [String]
    Number
End Enum

Public Class WorksheetCell
    Private ReadOnly _text As String
    Private ReadOnly _type As DataType
    Private ReadOnly _styleID As String

    Public Sub New(ByVal text As String)
        Me.New(text, Nothing)
    End Sub

    Public Sub New(ByVal text As String, ByVal styleID As String)
        Me.New(text, DataType.String, styleID)
    End Sub

    Public Sub New(ByVal text As String, ByVal type As DataType, ByVal styleID As String)
        _text = text
        _type = type
        _styleID = styleID
    End Sub

    Friend Sub Write(ByVal w As XmlWriter)
        w.WriteStartElement("", "Cell", Workbook.SS)
        If Not String.IsNullOrEmpty(_styleID) Then w.WriteAttributeString("ss", "StyleID", Workbook.SS, _styleID)
        w.WriteStartElement("", "Data", Workbook.SS)
        w.WriteAttributeString("ss", "Type", Workbook.SS, _type.ToString())
        w.WriteString(If(_text, ""))
        w.WriteEndElement()
        w.WriteEndElement()
    End Sub
End Class

Public Class WorksheetStyleCollection
    Inherits System.Collections.ObjectModel.Collection(Of WorksheetStyle)
End Class

Public Class WorksheetStyle
    Private ReadOnly _id As String
    Private ReadOnly _font As New WorksheetStyleFont

    Public Sub New(ByVal id As String)
        _id = id
    End Sub

    Public Property NumberFormat As String

    Public ReadOnly Property Font() As WorksheetStyleFont
        Get
            Return _font
        End Get
    End Property

    Friend Sub Write(ByVal w As XmlWriter)
        w.WriteStartElement("", "Style", Workbook.SS)
        w.WriteAttributeString("ss", "ID", Workbook.SS, _id)
        If _font.Bold Then
            w.WriteStartElement("", "Font", Workbook.SS)
            w.WriteAttributeString("ss", "Bold", Workbook.SS, "1")
            w.WriteEndElement()
        End If
        If Not String.IsNullOrEmpty(NumberFormat) Then
            w.WriteStartElement("", "NumberFormat", Workbook.SS)
            w.WriteAttributeString("ss", "Format", Workbook.SS, NumberFormat)
            w.WriteEndElement()
        End If
        w.WriteEndElement()
    End Sub
End Class

Public Class WorksheetStyleFont
    Public Property Bold As Boolean
End Class
