''' <summary>
''' Globals holds the data model that ticket parsers fill in, plus shared text helpers. A `Ticket`
''' carries its `RouteSegment`, `Payment` and `Tax` records in arrays. Subclasses of `TicketParser`
''' produce `Ticket` objects from `StartParse`, using the protected `repjegyek` array and the
''' `akt_repjegy` index. `Utak2Str` turns a segment array into a single route string, and
''' `NormalizePassangerName` reformats slash-separated passenger names with `UpperFirst`.
''' </summary>
Public Class Globals

#Region " Segment Segéd Cucck "

    Public Class RouteSegment
        Public id As Integer
        Public honnan As String
        Public hova As String
        Public osztaly As String
        Public repulesi_ido As System.TimeSpan
        Public legitarsasag As String
        Public indulas As System.DateTime
        Public arazonosito As String
        Public repulo_tipusa As String
        Public jaratszam As String

        Public poggyasz As String

    End Class

    ''' <summary>
    ''' Needs segments of at least 1 and no larger than utak's length, because the final line reads
    ''' utak(segments - 1). utak_str starts as Nothing, which VB concatenation treats as empty. For
    ''' BUD-&gt;LHR, LHR-&gt;JFK and NYC-&gt;BUD the trace is: "BUD-&gt;", then "BUD-&gt;LHR-&gt;",
    ''' then "JFK," is appended before "NYC-&gt;", and the result is
    ''' "BUD-&gt;LHR-&gt;JFK,NYC-&gt;BUD".
    ''' </summary>
    Public Shared Function Utak2Str(ByVal utak() As RouteSegment, ByVal segments As Integer) As String
        Dim utak_str As String
        Dim i As Integer

        For i = 0 To segments - 1
            If i > 0 Then
                ' When a segment does not start where the previous one ended, the previous arrival
                ' is written and followed by a comma, so the gap shows in the string.
                If utak(i - 1).hova <> utak(i).honnan Then
                    utak_str = utak_str & utak(i - 1).hova & ","
                End If
            End If
            utak_str = utak_str & utak(i).honnan & "->"
        Next
        ' Only the last segment's arrival is added here; every earlier arrival appears only as the
        ' next departure or before a gap comma.
        utak_str = utak_str & utak(segments - 1).hova

        Return utak_str
    End Function

#End Region

#Region " Payment Segéd Cucc "

    ''' <summary>
    ''' One form of payment; a ticket keeps several of these in fizetesek.
    ''' </summary>
    Public Class Payment
        Public payment_mode As TicketEnums.FormOfPayment

        Public amount As Double
        Public hitelkartya_tipusa As String
        Public hitelkartya_szama As String
        Public hitelkartya_lejarat As Date
        Public hitelkartya_elfogadokod As String
    End Class

#End Region

#Region " Tax Segéd Cucc "

    ''' <summary>
    ''' A single tax line, with its type text and amount, kept in Ticket.taxok.
    ''' </summary>
    Public Class Tax
        Public type As String
        Public amount As Double
    End Class

#End Region

#Region " Ticket Cucc "

    ''' <summary>
    ''' Parsers fill in this ticket field by field. Only ticket_type is set by the constructor; the
    ''' arrays and most other fields stay unset until a parser assigns them.
    ''' </summary>
    Public Class Ticket
        Public ticket_type As TicketEnums.SupportedTickets

        Public indulas_datuma As System.DateTime
        ''' <summary>
        ''' Starts False.
        ''' </summary>
        Public ignored As Boolean = False
        Public filename As String
        Public crs_code As Integer
        Public legitars_kodjaCRS As String
        Public rogzites_datuma As System.DateTime
        Public repjegy_szama As String

        Public valuta As String
        Public ar As Double
        Public ar_huf As Double
        Public repteri_illetek As Double
        Public kedvezmeny As Double
        Public szervizdij As Double
        Public csoport_neve As String

        Public utvonal As String
        Public szegmensek_szama As Integer

        Public arres_szazalekban As Double

        Public fizetesek() As Payment

        Public szegmensek() As RouteSegment
        Public taxok() As Tax
        Public csere_tipusa As TicketEnums.ExchangeType
        Public tranzakcio_szam As String
        Public tour_code As String = ""
        Public foglalas_kodja As String

        Public elektronikus_jegy As Boolean
        Public csatlakozo_szamveg As String

        Public manualis_arazas As Boolean
        Public automatikus_arazas As Boolean

        Public stp_kiallitas As Boolean
        Public csere_jegyszam As String
        Public csere_jegyar As Double
        Public free_text As String = ""

        Public mir_tipus As TicketEnums.MIRType
        Public mir_azonosito As String

        Public celorszag As String
        Public megtett_tav As Integer
        Public megjegyzes As String

        '==================== fact Tags ===================
        Public utas_neve As String = ""
        Public utas_tipusa As TicketEnums.PassangerType
        Public utas_szul_datum As Date
        Public utas_utlev_szam As String = ""
        Public utas_utlev_tipus As String = ""
        Public utas_utlev_ervenyesseg As Date
        Public utas_utlev_orszag As String = ""
        Public utas_utlev_nemzetiseg As String = ""

        Public inv_neve As String = ""
        Public inv_irsz As String = ""
        Public inv_varos As String = ""
        Public inv_cim As String = ""
        Public inv_tel As String = ""
        Public inv_mobil As String = ""
        Public inv_fax As String = ""
        Public inv_afas_szamla As Boolean
        Public inv_email As String

        Public foglalo_nev As String = ""
        Public foglalo_irsz As String = ""
        Public foglalo_varos As String = ""
        Public foglalo_cim As String = ""
        Public foglalo_tel As String = ""
        Public foglalo_mobil As String = ""
        Public foglalo_fax As String = ""
        Public foglalo_email As String = ""

        Public foglalo_iroda_pcc As String = ""
        Public jegykiallito_iroda_pcc As String = ""

        Public foglalo_ugynok As String = ""
        Public jegykiallito_ugynok As String = ""

        Public pos_number As String = ""

        Public mis_rc As String = ""

        Public jegykdij As Double = 0
        '=======================

        Sub New(ByVal type As TicketEnums.SupportedTickets)
            ticket_type = type
        End Sub
    End Class

    Public MustInherit Class TicketParser
        Public filename As String
        Public debug As Boolean = False
        Public error_message As String
        ''' <summary>
        ''' Three-letter month abbreviations in calendar order, so index 0 is January; subclasses
        ''' can use them to read month text.
        ''' </summary>
        Protected months() As String = {"JAN", "FEB", "MAR", "APR", "MAY", "JUN", _
                                        "JUL", "AUG", "SEP", "OCT", "NOV", "DEC"}

        ''' <summary>
        ''' Tickets a subclass collects while parsing; akt_repjegy below starts at 0 as the index
        ''' into this array.
        ''' </summary>
        Protected repjegyek() As Ticket
        Protected akt_repjegy As Integer = 0

        ''' <summary>
        ''' Each subclass gives its own parse that returns the tickets it read.
        ''' </summary>
        Public MustOverride Function StartParse() As Ticket()
    End Class

#End Region

#Region " Helper Functions For GAL/AMS "

    ''' <summary>
    ''' Uppercases the first character and lowercases the rest, so "sMITH" gives "Smith". Strings of
    ''' length 0 or 1 are simply uppercased.
    ''' </summary>
    Public Shared Function UpperFirst(ByVal s As String) As String
        If s.Length > 1 Then
            Return s.Substring(0, 1).ToUpper & s.Substring(1).ToLower
        End If

        Return s.ToUpper
    End Function

    ''' <summary>
    ''' Splits on "/" and uses only the first two parts. For example, "SMITH/JOHNMR" gives "Smith
    ''' John, Mr.". Input without a slash is only passed through UpperFirst.
    ''' </summary>
    Public Shared Function NormalizePassangerName(ByVal input As String) As String
        Dim parsed_names() As String = input.Split("/"c)
        Dim functionreturn As String

        If parsed_names.Length > 1 Then
            functionreturn = UpperFirst(parsed_names(0)).Trim

            ' A three-letter title ending (MSS or MRS) is cut off and written after a comma with a
            ' trailing dot; "DOE/JANEMRS" becomes "Doe Jane, Mrs.".
            If parsed_names(1).EndsWith("MSS") Or parsed_names(1).EndsWith("MRS") Then
                functionreturn = functionreturn & " " & UpperFirst(parsed_names(1).Substring(0, parsed_names(1).Length - 3).Trim())
                functionreturn = functionreturn & ", " & UpperFirst(parsed_names(1).Substring(parsed_names(1).Length - 3).Trim()) & "."
            ElseIf parsed_names(1).EndsWith("MR") Or parsed_names(1).EndsWith("MS") _
            Or parsed_names(1).EndsWith("DR") Then
                functionreturn = functionreturn & " " & UpperFirst(parsed_names(1).Substring(0, parsed_names(1).Length - 2).Trim())
                functionreturn = functionreturn & ", " & UpperFirst(parsed_names(1).Substring(parsed_names(1).Length - 2).Trim()) & "."
            Else
                ' No recognised title ending, so the given-name part is kept whole.
                functionreturn = functionreturn & " " & UpperFirst(parsed_names(1).Trim)
            End If
        Else
            functionreturn = UpperFirst(input).Trim
        End If

        Return functionreturn
    End Function

#End Region

End Class
