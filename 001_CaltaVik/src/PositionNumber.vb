''' <summary>
''' Builds a position number from segments whose choice and order come from the rows of an option
''' table: organizer, catalog, program, or reservation start or end date. Each segment ends in a
''' dash. The joined text is then cleaned so that runs of dashes collapse and the outer dashes are
''' removed.
''' </summary>
Public Class PositionNumber

    Public Function Generate(ByVal trag_UID As String, ByVal catalog_Code As String, ByVal center_IndividualCatalogCode As String, ByVal prog_Code As String, ByVal res_DateFrom As Date, ByVal res_DateTo As Date, ByVal catalog_UniId As Integer, ByVal istPositionNumberOption As DataTable) As String

        Dim posNumber As String

        ' The empty filter keeps every row, and sorting by posnumop_Number sets the order of the
        ' segments.
        For Each rowPositionNumberOption As DataRow In istPositionNumberOption.Select("", "posnumop_Number")

            If rowPositionNumberOption.Item("posnumop_UniId") = Enums.PositionNumberOptions.Organizer Then

                posNumber += trag_UID & "-"

            ElseIf rowPositionNumberOption.Item("posnumop_UniId") = Enums.PositionNumberOptions.Catalog Then

                ' A nonzero catalog_UniId selects catalog_Code, and zero falls back to the
                ' center's own code.
                If catalog_UniId Then

                    posNumber += catalog_Code & "-"

                Else

                    posNumber += center_IndividualCatalogCode & "-"

                End If

            ElseIf rowPositionNumberOption.Item("posnumop_UniId") = Enums.PositionNumberOptions.Program Then

                posNumber += prog_Code & "-"

            ElseIf rowPositionNumberOption.Item("posnumop_UniId") = Enums.PositionNumberOptions.ReservationDateFrom Then

                ' Writes the date as a two-digit year, month and day, so month 3 and day 7 become
                ' "03" and "07".
                posNumber += res_DateFrom.Year.ToString.Substring(2, 2)
                posNumber += IIf(res_DateFrom.Month.ToString.Length = 1, "0", "") + res_DateFrom.Month.ToString
                posNumber += IIf(res_DateFrom.Day.ToString.Length = 1, "0", "") + res_DateFrom.Day.ToString + "-"

            ElseIf rowPositionNumberOption.Item("posnumop_UniId") = Enums.PositionNumberOptions.ReservationDateTo Then

                posNumber += res_DateTo.Year.ToString.Substring(2, 2)
                posNumber += IIf(res_DateTo.Month.ToString.Length = 1, "0", "") + res_DateTo.Month.ToString
                posNumber += IIf(res_DateTo.Day.ToString.Length = 1, "0", "") + res_DateTo.Day.ToString + "-"

            End If

        Next

        ' Empty codes leave runs of dashes, and this collapses each run to one dash.
        posNumber = System.Text.RegularExpressions.Regex.Replace(posNumber, "-{2,}", "-")
        ' After the collapse, at most one dash can lead, so removing one character is enough.
        If posNumber.ToString.Substring(0, 1) = "-" Then

            posNumber = posNumber.ToString.Substring(1)

        End If

        ' Every segment ends in a dash, so the final one is dropped here.
        If posNumber.ToString.Substring(posNumber.ToString.Length - 1) = "-" Then

            posNumber = posNumber.ToString.Substring(0, posNumber.ToString.Length - 1)

        End If

        Return posNumber

    End Function


End Class
