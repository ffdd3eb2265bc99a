' Loads one insurer's active policies and their addition details from SQL Server into the
' inherited dataset, then writes them to a pipe-delimited text file with one line per
' policy-detail row. The constructor reads the mail settings from a center row and rejects empty
' ones. Load must run before ExportFile: it reads the job's last run, refuses a second run on the
' same day, and fills both tables for the date range from the last run to now. ExportFile reads
' both tables and uses numbersDelivered so that prices appear only on the first row of each policy
' number. AfterSendMail stores sqlNow as the job's new last run.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

Public Class AtlasSender
    Inherits InsuranceSender

    ''' <summary>
    ''' Inlined into both queries and compared with insprod_insco_TechId, so only this insurer's
    ''' products are loaded.
    ''' </summary>
    Private Const ATLAS_TECHID As String = "9"
    ''' <summary>
    ''' The job_LastRun of this row drives both the once-a-day check in Load and the lower bound of
    ''' the date filter; AfterSendMail updates the same job code.
    ''' </summary>
    Private Const SQL_GET_LASTRUN As String = _
        "SELECT job_LastRun FROM istAgentJob WHERE job_Code='SND_ATLAS'"
    ''' <summary>
    ''' The detail join is one-to-many, so a policy with several people gives several rows that
    ''' share ins_Number, and ExportFile relies on that. %FILTER% is replaced by the date condition
    ''' and must follow the trailing AND.
    ''' </summary>
    Private Const SQL_GET_INSURANCEPOLICY As String = _
        "SELECT istInsurancePolicy.*, istInsuranceDetail.*, istOffice.office_Name, istOffice.office_PostCode, istOffice.office_City, istOffice.office_Address, istOffice.office_AtlasCode, istInsuranceProduct.insprod_DeliveryCode " & _
        " FROM istInsurancePolicy, istInsuranceDetail, istOffice, istInsuranceProduct " & _
        " WHERE insprod_SysActive = 1 AND " & _
        "      insdet_ins_UniId = ins_UniId AND " & _
        "      insprod_UniId = ins_insprod_UniId AND " & _
        "      office_SysActive = 1 AND " & _
        "      ins_office_TechId = office_TechId AND " & _
        "      ins_SysActive = 1 AND " & _
        "      insprod_insco_TechId = " & ATLAS_TECHID & " AND " & _
        "%FILTER%"
    ''' <summary>
    ''' Applies the same filter inside the subquery so that all addition rows of the loaded policies
    ''' are in memory for the per-policy Select calls.
    ''' </summary>
    Private Const SQL_GET_INSURANCEADDITIONDETAIL As String = _
        "SELECT * " & _
        " FROM istInsuranceAdditionDetail, istInsuranceAddition " & _
        " WHERE insadddet_insadd_UniId=insadd_UniId AND " & _
        "      insadddet_ins_UniId IN " & _
        "       (SELECT ins_uniid " & _
        "       FROM istInsurancePolicy, istInsuranceProduct " & _
        "       WHERE ins_SysActive=1 AND " & _
        "           insprod_SysActive=1 AND " & _
        "           ins_insprod_UniId=insprod_UniId AND " & _
        "           insprod_insco_TechId=" & ATLAS_TECHID & " AND " & _
        "           %FILTER%)"

    ''' <summary>
    ''' Addition ids whose prices are summed into the last column of each line.
    ''' </summary>
    Private INSADD_SPORT() As Integer = {18, 20, 21, 22, 23, 24, 33, 34}
    ''' <summary>
    ''' Addition ids whose prices are summed into the next-to-last column.
    ''' </summary>
    Private INSADD_BBP() As Integer = {15, 16}

    'real lastRun, sqlNow used in sql
    'lastRun.Date and sqlNow.Date used in filter
    Public Sub New(ByVal centerRow As System.Data.DataRow, ByVal sqlConn As System.Data.SqlClient.SqlConnection)
        Initialize(centerRow, sqlConn)

        ' A DBNull column makes the cast to String throw, so CheckEmptyData only ever sees empty
        ' strings.
        Me.smtpFrom = CType(centerRow("center_AtlasFrom"), String)
        Me.smtpEmail = CType(centerRow("center_AtlasEmail"), String)
        Me.smtpSubject = CType(centerRow("center_AtlasSubject"), String)

        ' Fails with a single exception that names every empty setting, e.g. an empty From and
        ' Subject give "center_AtlasFrom center_AtlasSubject ".
        CheckEmptyData()
    End Sub

    Private Sub CheckEmptyData()
        Dim eds As String = ""
        If smtpFrom = "" Then eds = eds & "center_AtlasFrom "
        If smtpEmail = "" Then eds = eds & "center_AtlasEmail "
        If smtpSubject = "" Then eds = eds & "center_AtlasSubject "
        If eds <> "" Then
            Throw New EmptyDataException(eds)
        End If
    End Sub

    Public Overrides Function Load() As Integer
        Try
            ' The connection is opened here and closed in Finally even if a query or the same-day
            ' check throws.
            sqlConn.Open()

            'init
            Dim sql As SqlCommand = sqlConn.CreateCommand
            sql.CommandText = SQL_GET_LASTRUN
            Dim lastRunO As Object = sql.ExecuteScalar()
            ' A missing job row (Nothing) or a null value means the job has never run; 1900-01-01
            ' then lets the first filter take every policy dated from that day on.
            If IsNothing(lastRunO) OrElse IsDBNull(lastRunO) Then
                Me.lastRun = New Date(1900, 1, 1)
            Else
                Me.lastRun = CType(lastRunO, Date)
            End If
            ' Server time is used so the filter bound and the stamped last run come from the same
            ' clock.
            Me.sqlNow = CaltaVik.Globals.SqlGetdate()
            ' Only the date parts are compared: a run at 23:00 followed by one at 00:10 the next
            ' day is allowed, but a second run on the same calendar day throws before any data is
            ' loaded.
            If Me.lastRun.Date = Me.sqlNow.Date Then
                Throw New DeliveryDeniedException("Atlas delivery have to run once a day. Last run: " & Me.lastRun.ToString)
            End If

            'load data
            Dim dataAdapter As New SqlDataAdapter(sql)

            'load insurancepolicy
            sql.CommandText = _
                Me.SQL_GET_INSURANCEPOLICY.Replace("%FILTER%", SqlFilterDaily(sqlNow))
            ' The adapter wraps the same command, so changing CommandText before the second Fill
            ' makes it load the other table.
            dataAdapter.Fill(Me.ds, "InsurancePolicy")

            'load insuranceadditiondetail
            sql.CommandText = _
                Me.SQL_GET_INSURANCEADDITIONDETAIL.Replace("%FILTER%", SqlFilterDaily(sqlNow))
            dataAdapter.Fill(Me.ds, "InsuranceAdditionDetail")

            ' The count is of policy-detail rows, not of distinct policies.
            Return ds.Tables("InsurancePolicy").Rows.Count
        Finally
            If sqlConn.State <> ConnectionState.Closed Then
                sqlConn.Close()
            End If
        End Try
    End Function

    Protected Overrides Sub AfterSendMail()
        Try
            sqlConn.Open()
            Dim sql As SqlCommand = sqlConn.CreateCommand
            ' Stamps the same sqlNow used as the filter's upper bound. The next Load then starts
            ' its inclusive range at this run's date, so policies dated on that day are within
            ' both ranges.
            sql.CommandText = "[dbo].[istAgentJobSP_Update] 'Atlas insurance delivery','SND_ATLAS','" & CaltaVik.Globals.DateTime2SQL(Me.sqlNow) & "'"
            sql.ExecuteNonQuery()
        Finally
            If sqlConn.State <> ConnectionState.Closed Then
                sqlConn.Close()
            End If
        End Try
    End Sub

    Public Overrides Function ExportFile(ByVal dir As String) As String
        ' Throws when no rows were loaded rather than writing an empty file.
        If ds.Tables("InsurancePolicy").Rows.Count = 0 Then
            Throw New SenderInvocationException("Nothing to export. Forget to invoke Load() first?")
        End If

        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Try
            ' The name is "patl" + yyyyMMdd + "_" + HHmmss + ".txt" from server time, with each
            ' part zero-padded, e.g. month 3 becomes "03".
            Me.fileName = IO.Path.Combine(dir, "patl") & Me.sqlNow.Year.ToString & _
                Me.sqlNow.Month.ToString.PadLeft(2, "0"c) & _
                Me.sqlNow.Day.ToString.PadLeft(2, "0"c) & _
                "_" & _
                Me.sqlNow.Hour.ToString.PadLeft(2, "0"c) & _
                Me.sqlNow.Minute.ToString.PadLeft(2, "0"c) & _
                Me.sqlNow.Second.ToString.PadLeft(2, "0"c) & _
                ".txt"
            fs = New FileStream(fileName, FileMode.Create)
            ' Encoding.Default is the system's ANSI code page.
            sw = New StreamWriter(fs, System.Text.Encoding.Default)

            Dim line As String
            Dim dr As DataRow
            ' Cleared so that every policy starts as a first passenger; after its first row is
            ' written, its later rows get 0 in the price columns.
            numbersDelivered.Clear()
            For Each dr In ds.Tables("InsurancePolicy").Rows
                ' The order of the appends below is the file layout: 27 fields joined by "|", with
                ' no trailing separator.
                line = CType(dr("ins_Number"), String) & "|"
                line &= GetStatus(dr) & "|"
                line &= dr("insprod_DeliveryCode").ToString & "|"
                line &= GetDate(dr("ins_DateFrom")) & "|"
                line &= GetDate(dr("ins_DateTo")) & "|"
                line &= GetAreaCode(dr) & "|"
                line &= GetFirstName(dr) & "|"
                line &= GetLastName(dr) & "|"
                line &= GetDate(dr("insdet_DateOfBirth")) & "|"
                line &= MySubString(CType(dr("insdet_PostCode"), String), 4) & "|"
                line &= MySubString(CType(dr("insdet_City"), String), 30) & "|"
                line &= MySubString(CType(dr("insdet_Address"), String), 50) & "|"
                line &= MySubString(CType(dr("insdet_PassportNumber"), String), 10) & "|"
                ' These four price columns and the last two are non-zero only on a policy's first
                ' row, because the number is added to numbersDelivered only after the line is
                ' built.
                line &= GetPriceBase(dr) & "|"
                line &= GetAgePrice(dr) & "|"
                line &= GetAreaPrice(dr) & "|"
                line &= GetInsPrice(dr) & "|"
                line &= CType(dr("office_AtlasCode"), String) & "|"
                line &= CType(dr("office_Name"), String) & "|"
                line &= CType(dr("office_PostCode"), String) & " " & CType(dr("office_City"), String) & ", " & CType(dr("office_Address"), String) & "|"
                line &= GetDate(dr("ins_Date")) & "|"
                line &= GetStornoDate(dr) & "|"
                ' A negative price is written as it is, and any other price as 0, e.g. -120 gives
                ' "-120" and 80 gives "0".
                line &= CType(IIf(CType(dr("ins_price"), Double) < 0, CType(dr("ins_price"), Double), 0), Double).ToString & "|"
                ' The geo dates are filled only when the policy has an EU addition (area code 2);
                ' otherwise the field is the literal "null".
                line &= CType(IIf(GetAreaCode(dr) = "2"c, GetDate(dr("ins_GeoDateFrom")), "null"), String) & "|"
                line &= CType(IIf(GetAreaCode(dr) = "2"c, GetDate(dr("ins_GeoDateTo")), "null"), String) & "|"
                line &= GetBBPrice(dr) & "|"
                line &= GetSportPrice(dr)
                sw.WriteLine(line)

                'set that the policy was exported (considering addition people)
                numbersDelivered.Add(dr("ins_Number"))
            Next
            Return Me.fileName
        Finally
            ' The writer is closed before the stream, so its buffered lines are flushed first.
            If Not IsNothing(sw) Then sw.Close()
            If Not IsNothing(fs) Then fs.Close()
        End Try
    End Function

    Private Function SqlFilterDaily(ByVal sqlNow As Date) As String
        Dim sqlNow2 As Date = Me.sqlNow.Date
        Dim lastRun As Date = Me.lastRun.Date
        ' The range is inclusive, from the date of Me.lastRun to the date of Me.sqlNow, both
        ' truncated to midnight; the fields are used, not the parameter.
        Return "ins_Date>=" & CaltaVik.Globals.Date2SqlStr(lastRun) & " AND " & _
            "ins_Date<=" & CaltaVik.Globals.Date2SqlStr(sqlNow2)
    End Function

    Private Function GetStatus(ByVal dr As DataRow) As Char
        ' Storno takes precedence: a cancelled policy that also has a payback number gives "S".
        If CType(dr("ins_Storno"), Boolean) Then
            Return "S"c
        ElseIf CType(dr("ins_PaybackNumber"), String) <> "" Then
            Return "V"c
        Else
            Return "O"c
        End If
    End Function

    Private Function GetDate(ByVal tempO As Object) As String
        If IsDBNull(tempO) Then
            Return "null"
        End If
        Dim temp As Date = CType(tempO, Date)
        ' 1900-01-01 is treated like DBNull, which matches the default last run. Other dates
        ' become yyyy.MM.dd with the month and day padded, e.g. "…03.07".
        If temp.Date = New Date(1900, 1, 1) Then
            Return "null"
        End If
        Return temp.Year.ToString & "." & temp.Month.ToString.PadLeft(2, "0"c) & "." & temp.Day.ToString.PadLeft(2, "0"c)
    End Function

    Private Function GetAreaCode(ByVal dr As DataRow) As Char
        ' The code depends on the policy, not on the row: "2" if any addition of the policy has
        ' insadd_Eu=1.
        If ds.Tables("InsuranceAdditionDetail").Select("insadddet_ins_UniId=" & dr.Item("ins_UniId").ToString & " AND insadd_Eu=1").Length > 0 Then
            Return "2"c
        Else
            Return "1"c
        End If
    End Function

    Private Function GetFirstName(ByVal dr As DataRow) As String
        ' Takes the text before the first space, cut to 30 characters; for "A B C" the first name
        ' is "A", the last name is "B", and "C" is dropped.
        Dim part() As String = dr("insdet_Name").ToString.Split(" "c), part0 As String
        part0 = part(0).Trim
        If part0.Length > 30 Then
            Return part0.Substring(0, 30)
        End If
        Return part0
    End Function

    Private Function GetLastName(ByVal dr As DataRow) As String
        Dim part() As String = dr("insdet_Name").ToString.Split(" "c)
        If part.Length > 1 Then
            Dim part1 As String = part(1).Trim
            If part1.Length > 30 Then Return part1.Substring(0, 30)
            Return part1
        Else
            ' vbNullString concatenates as an empty string, so the column is left blank.
            Return vbNullString
        End If
    End Function

    Private Function GetPriceBase(ByVal dr As DataRow) As String
        If IsFirstPassenger(dr) Then
            Return CType(dr("ins_PriceBase"), Double).ToString
        Else
            Return "0"
        End If
    End Function

    Private Function GetAgePrice(ByVal dr As DataRow) As String
        Dim agePrice As Double = 0
        If IsFirstPassenger(dr) Then
            Dim tempDr As DataRow
            ' Sums the additions flagged as child or junior, plus the additions with ids 17 and
            ' 28.
            For Each tempDr In ds.Tables("InsuranceAdditionDetail").Select("insadddet_ins_UniId=" & dr.Item("ins_UniId").ToString & " AND (insadd_Child=1 OR insadd_Junior=1 OR insadd_UniId=17 OR insadd_UniId=28)")
                agePrice += CType(tempDr.Item("insadddet_Price"), Double)
            Next
        End If
        Return agePrice.ToString
    End Function

    Private Function GetAreaPrice(ByVal dr As DataRow) As String
        Dim areaPrice As Double = 0
        If IsFirstPassenger(dr) Then
            Dim tempDr As DataRow
            For Each tempDr In ds.Tables("InsuranceAdditionDetail").Select("insadddet_ins_UniId=" & dr.Item("ins_UniId").ToString & " AND insadd_Eu=1")
                areaPrice += CType(tempDr.Item("insadddet_Price"), Double)
            Next
        End If
        Return areaPrice.ToString
    End Function

    Private Function GetInsPrice(ByVal dr As DataRow) As String
        If IsFirstPassenger(dr) Then
            Return CType(dr("ins_Price"), Double).ToString
        Else
            Return "0"
        End If
    End Function

    Private Function GetStornoDate(ByVal dr As DataRow) As String
        ' Depends only on the price, not on ins_Storno: a price of zero or below gives ins_Date,
        ' and a positive price gives "null".
        If CType(dr("ins_Price"), Double) <= 0 Then
            Return GetDate(CType(dr("ins_Date"), Date))
        Else
            Return "null"
        End If
    End Function

    Private Function GetBBPrice(ByVal dr As DataRow) As String
        Dim bbPrice As Double = 0
        If IsFirstPassenger(dr) Then
            Dim tempDr As DataRow
            For Each tempDr In ds.Tables("InsuranceAdditionDetail").Select("insadddet_ins_UniId=" & dr.Item("ins_UniId").ToString & " AND " & MakeFilterListFromArray(INSADD_BBP, "insadd_UniId"))
                bbPrice += CType(tempDr.Item("insadddet_Price"), Double)
            Next
        End If
        Return bbPrice.ToString
    End Function

    Private Function GetSportPrice(ByVal dr As DataRow) As String
        Dim sportPrice As Double = 0
        If IsFirstPassenger(dr) Then
            Dim tempDr As DataRow
            For Each tempDr In ds.Tables("InsuranceAdditionDetail").Select("insadddet_ins_UniId=" & dr.Item("ins_UniId").ToString & " AND " & MakeFilterListFromArray(INSADD_SPORT, "insadd_UniId"))
                sportPrice += CType(tempDr.Item("insadddet_Price"), Double)
            Next
        End If
        Return sportPrice.ToString
    End Function

    Private Function MySubString(ByVal str As String, ByVal length As Integer) As String
        ' Returns at most length characters; a string exactly length long goes through Substring
        ' and comes back whole.
        If str.Length = 0 Then Return ""
        If str.Length < length Then
            Return str
        Else
            Return str.Substring(0, length)
        End If
    End Function

    Private Function IsFirstPassenger(ByVal dr As DataRow) As Boolean
        ' True until ExportFile has added this ins_Number, so only the first row of each policy is
        ' true.
        Return (numbersDelivered.IndexOf(dr("ins_Number")) = -1)
    End Function

    Private Function MakeFilterListFromArray(ByVal idArray() As Integer, ByVal column As String) As String
        Dim s As String = ""
        For Each id As Integer In idArray
            ' {15, 16} gives "(insadd_UniId=15 OR insadd_UniId=16)": Substring drops the trailing
            ' " OR " (4 characters), and an empty array returns "".
            s &= column & "=" & id.ToString & " OR "
        Next
        If s.Length > 0 Then
            s = "(" & s.Substring(0, s.Length - 4) & ")"
        End If
        Return s
    End Function

End Class
