' Finds VAT record ids for a fulfilment date through the database functions dbo.GetVatUniId and
' dbo.GetVatTechId, and reads the VAT multiplier. GetVatMultiply first finds the tech id valid on
' that date, then reads vat_Multiply from the active istVAT row with that id.
Imports System.Data.SqlClient
Public Class VatModel
    Inherits AbstractModel

    Private Const SQL_SELECT_VAT_MULTIPLY As String = "SELECT vat_Multiply FROM istVAT WHERE vat_SysActive = 1 AND vat_TechId = @vat_TechId "

    Public Sub New(ByVal Connection As SqlConnection)
        MyBase.New(Connection)
    End Sub

    Public Function GetVatUniId(ByVal vat_UniId As Integer, ByVal fulfilmentDate As DateTime) As Integer
        Dim DA As New SqlDataAdapter("SELECT dbo.GetVatUniId(@vat_UniId, @FulFilmentDate)", Connection)
        DA.SelectCommand.Parameters.Add("@vat_UniId", vat_UniId)
        DA.SelectCommand.Parameters.Add("@FulFilmentDate", fulfilmentDate)

        Return GetVatId(DA)
    End Function

    Public Function GetVatTechId(ByVal vat_TechId As Integer, ByVal fulfilmentDate As DateTime) As Integer
        Dim DA As New SqlDataAdapter("SELECT dbo.GetVatTechId(@vat_TechId, @FulFilmentDate)", Connection)
        DA.SelectCommand.Parameters.Add("@vat_TechId", vat_TechId)
        DA.SelectCommand.Parameters.Add("@FulFilmentDate", fulfilmentDate)

        Return GetVatId(DA)
    End Function


    ''' <summary>
    ''' Shared by both lookups: gives the first column of the first row, or 0 when the query returns
    ''' no rows.
    ''' </summary>
    Private Function GetVatId(ByVal da As SqlDataAdapter) As Integer
        Dim DT As New DataTable
        da.Fill(DT)

        If DT.Rows.Count = 0 Then
            Return 0
        Else
            Return DT.Rows(0)(0)
        End If
    End Function

    Public Function GetVatMultiply(ByVal vat_TechId As Integer, ByVal fulfilmentDate As DateTime) As Decimal
        ' If no row is found this id is 0, and the next query then looks up tech id 0.
        Dim id As Integer = GetVatTechId(vat_TechId, fulfilmentDate)
        Dim DA As New SqlDataAdapter(SQL_SELECT_VAT_MULTIPLY.Replace("@vat_TechId", id.ToString), Connection)


        Dim DT As New DataTable
        DA.Fill(DT)

        If DT.Rows.Count = 0 Then
            ' Gives 0 when no active VAT row matches the id.
            Return 0.0
        Else
            Return DT.Rows(0)(0)
        End If
    End Function

End Class
