''' <summary>
''' Loads a reservation XML string into a typed dataset and, when it holds exactly one reservation,
''' replaces its tour operator and sales ids with the ids of active clients found by scalar queries,
''' then sets fixed user, office and type values. StartParse returns the same dataset the
''' constructor filled.
''' </summary>
Public Class nu3b2bParser

    Private dsReservation As ReservationXML

    Sub New(ByVal xmlstr As String)
        dsReservation = New ReservationXML
        ' Malformed XML throws here, before any parsing.
        dsReservation.ReadXml(New System.IO.StringReader(xmlstr))
    End Sub

    Public Function StartParse() As DataSet

        ' With zero or several reservation rows, the dataset is returned unchanged.
        If dsReservation.istReservation.Rows.Count = 1 Then

            Dim reservation As ReservationXML.istReservationRow

            Dim TOTId As Integer = 0
            Dim SalesId As Integer = 0

            Dim curConnection As SqlClient.SqlConnection = Nothing

            reservation = CType(dsReservation.istReservation.Rows(0), ReservationXML.istReservationRow)

            Dim totResult As Object = CaltaVik.Globals.ExecuteScalar("SELECT client_TechId FROM istClient WHERE client_SysActive = 1 AND client_trag_UniId = " & reservation.res_client_TechId_TourOperator.ToString, curConnection, False)
            Dim salesResult As Object = CaltaVik.Globals.ExecuteScalar("SELECT client_TechId FROM istClient WHERE client_SysActive = 1 AND client_trag_UniId = " & reservation.res_client_TechId_Sales.ToString, curConnection, False)
            ' Both lookups must find an active client; otherwise it throws rather than writing
            ' zero ids.
            If totResult Is Nothing OrElse IsDBNull(totResult) OrElse salesResult Is Nothing OrElse IsDBNull(salesResult) Then
                Throw New InvalidOperationException("No active client matches the reservation's tour operator or sales id.")
            End If
            TOTId = CType(totResult, Integer)
            SalesId = CType(salesResult, Integer)

            reservation.res_user_TechId = 25
            reservation.res_office_TechId = 1
            reservation.res_restype_UniId = 3
            reservation.res_client_TechId_TourOperator = TOTId
            reservation.res_client_TechId_Sales = SalesId
            ' The sales number copies the reservation number.
            reservation.res_NumberSales = reservation.res_Number

        End If

        Return dsReservation

    End Function

End Class
