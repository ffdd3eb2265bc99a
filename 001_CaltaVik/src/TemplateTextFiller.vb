' Reads one istTemplateText row by id and gives back its value text. ISNULL makes a null value
' come back as an empty string.
Imports System.Data.SqlClient
Public Class TemplateTextFiller

    Private Const SQL_GET_TEMPLATETEXT_VALUE As String = "SELECT templtext_UniId, templtext_Name, ISNULL(templtext_Value, '') AS templtext_Value, " & _
                                                          " templtext_Length " & _
                                                          "FROM istTemplateText " & _
                                                          "WHERE templtext_UniId=@templtext_UniId"

    Public Shared Sub FillTemplateText(ByVal templtext_id As Integer, ByRef dt As DataTable, ByRef conn As SqlConnection)
        ' An id of 0 means no template: the table is emptied and no query runs.
        If templtext_id <> 0 Then
            Dim da As New SqlDataAdapter(SQL_GET_TEMPLATETEXT_VALUE.Replace("@templtext_UniId", templtext_id), conn)
            ' Cleared before Fill so rows from an earlier call do not stay.
            dt.Clear()
            da.Fill(dt)
        Else
            dt.Clear()
        End If
    End Sub

    Public Shared Function GetTemplateText(ByVal templtext_id As Integer, ByRef conn As SqlConnection) As String
        Dim dt As New DataTable
        FillTemplateText(templtext_id, dt, conn)
        ' Gives "" both for id 0 and for an id with no row.
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0)("templtext_Value")
        Else
            Return ""
        End If
    End Function

End Class
