' Builds and mails insurance policy exports: InsuranceSender holds SMTP settings read from a
' center row, a shared DataSet and the exported file name, and mails that file as an attachment,
' while EuromondialSender supplies the data and the file. Callers construct a sender, then call
' Load to fill the DataSet, ExportFile to write a spreadsheet from it, and SendMail to mail and
' delete that file. After sending, the AfterSendMail hook lets the subclass record the run, and
' that recorded time bounds the next Load's query window and blocks a second run on the same day.
Imports CaltaVik.Globals
Imports System
Imports System.IO
Imports System.Data
Imports System.Xml.Schema

''' <summary>
''' Subclasses override Load, ExportFile and AfterSendMail, while SendMail stays shared and depends
''' on ExportFile having set fileName.
''' </summary>
Public Class InsuranceSender

    Protected sqlConn As SqlClient.SqlConnection

    Protected daily As Boolean = False
    Protected monthly As Boolean = False

    Protected smtpHost As String
    Protected smtpPort As Integer
    Protected smtpUser As String
    Protected smtpPassword As String

    Protected smtpFrom As String
    Protected smtpEmail As String
    Protected smtpSubject As String

    ''' <summary>
    ''' Previous run time read by Load, used as the lower bound of the date filter.
    ''' </summary>
    Protected lastRun As Date
    ''' <summary>
    ''' Current time read through SqlGetdate in Load and reused as the upper filter bound, in the
    ''' file name and as the stored run time, so all three agree.
    ''' </summary>
    Protected sqlNow As DateTime
    Protected ds As DataSet
    ''' <summary>
    ''' Empty until ExportFile sets it, and SendMail refuses to run while it is empty.
    ''' </summary>
    Protected fileName As String = ""
    Protected numbersDelivered As ArrayList

    ''' <summary>
    ''' Must run before the other members because it creates ds and numbersDelivered; CStr throws on
    ''' a DBNull column, so every SMTP column needs a value, though an empty user turns
    ''' authentication off in SendMail.
    ''' </summary>
    Public Sub Initialize(ByVal centerRow As DataRow, ByVal sqlConn As SqlClient.SqlConnection)
        Me.sqlConn = sqlConn

        smtpHost = CStr(centerRow("center_SMTPHost"))
        smtpPort = CInt(centerRow("center_SMTPPort"))
        smtpUser = CStr(centerRow("center_SMTPUser"))
        smtpPassword = CStr(centerRow("center_SMTPPassword"))

        ds = New DataSet
        numbersDelivered = New ArrayList
    End Sub

    Public Overridable Function Load() As Integer

    End Function

    ''' <summary>
    ''' Mails the file, deletes it, calls AfterSendMail and returns the recipient. If Send throws,
    ''' the file stays on disk and AfterSendMail does not run, so the run is not recorded.
    ''' </summary>
    Public Overridable Function SendMail() As String
        If fileName.Length = 0 Then
            Throw New SenderInvocationException("Please, run ExportText() method first.")
        End If

        Dim mailMessage As New Web.Mail.MailMessage
        With mailMessage
            .From = smtpFrom
            .To = smtpEmail
            .Subject = smtpSubject
            .Body = ""

            .Attachments.Add(New Web.Mail.MailAttachment(fileName))

            ' Value 2 tells CDO to send over the network to the SMTP server and port given below.
            .Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusing", 2)
            .Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtsperver", smtpHost)
            .Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserverport", smtpPort)
            ' Basic authentication with the stored credentials is requested only when a user name
            ' is configured.
            If smtpUser.Length > 0 Then
                .Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "1")
                .Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", smtpUser)
                .Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", smtpPassword)
            Else
                .Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", "0")
            End If
        End With

        Web.Mail.SmtpMail.SmtpServer = smtpHost
        Web.Mail.SmtpMail.Send(mailMessage)

        File.Delete(fileName)

        AfterSendMail()
        Return smtpEmail
    End Function


    Public Overridable Function ExportFile(ByVal dir As String) As String
    End Function

    Protected Overridable Sub AfterSendMail()

    End Sub

End Class

Public Class EuromondialSender

    Inherits InsuranceSender

    ''' <summary>
    ''' Reads this job's previous run time, and AfterSendMail writes the same job code back.
    ''' </summary>
    Private Const SQL_GET_LASTRUN As String = _
        "SELECT job_LastRun FROM istAgentJob WHERE job_Code='SND_EUROMO'"

    ''' <summary>
    ''' Joins active policies, details, offices and products of two insurer ids, adding the first
    ''' reservation number found for the insured passenger or an empty string. %FILTER% must be
    ''' replaced, because the text ends with AND.
    ''' </summary>
    Private Const SQL_GET_INSURANCEPOLICY As String = _
            "SELECT istInsurancePolicy.*, istInsuranceDetail.*, istOffice.office_Name, istOffice.office_PostCode, istOffice.office_City, istOffice.office_Address, istOffice.office_EuromondialCode, istInsuranceProduct.insprod_DeliveryCode, ISNULL((" & _
            "   SELECT TOP 1 res_Number" & _
            "    FROM istReservation, istReservationPassenger" & _
            "    WHERE respass_res_TechId=res_TechId AND insdet_pass_TechId=respass_pass_TechId),'') AS res_Number, insprod_Name" & _
            "  FROM istInsurancePolicy, istInsuranceDetail, istOffice, istInsuranceProduct" & _
            "  WHERE insprod_SysActive = 1 AND" & _
            "      insdet_ins_UniId = ins_UniId AND" & _
            "      insprod_UniId = ins_insprod_UniId AND" & _
            "      office_SysActive = 1 AND" & _
            "      ins_office_TechId = office_TechId AND" & _
            "      ins_SysActive = 1 AND" & _
            "      (insprod_insco_TechId = 11 OR insprod_insco_TechId = 38) AND" & _
            " %FILTER%"

    ''' <summary>
    ''' Selects addition details for the same policy set, under the same date filter as the policy
    ''' query.
    ''' </summary>
    Private Const SQL_GET_INSURANCEADDITIONDETAIL As String = _
            "SELECT *" & _
            "  FROM istInsuranceAdditionDetail, istInsuranceAddition" & _
            "  WHERE insadddet_insadd_UniId=insadd_UniId AND" & _
            "      insadddet_ins_UniId IN" & _
            "        (SELECT ins_uniid" & _
            "        FROM istInsurancePolicy, istInsuranceProduct" & _
            "        WHERE ins_SysActive=1 AND" & _
            "            insprod_SysActive=1 AND" & _
            "            ins_insprod_UniId=insprod_UniId AND" & _
            "            (insprod_insco_TechId=11 OR insprod_insco_TechId = 38) AND" & _
            "            %FILTER%)"

    ''' <summary>
    ''' Throws EmptyDataException when any of the three mail settings is empty, so a sender is never
    ''' built half configured.
    ''' </summary>
    Public Sub New(ByVal centerRow As DataRow, ByVal sqlConn As SqlClient.SqlConnection)
        Initialize(centerRow, sqlConn)
        smtpFrom = CStr(centerRow("center_EuromondialFrom"))
        smtpEmail = CStr(centerRow("center_EuromondialEmail"))
        smtpSubject = CStr(centerRow("center_EuromondialSubject"))

        CheckEmptyData()
    End Sub

    ''' <summary>
    ''' Gathers every empty setting into one message, e.g. empty From and Subject give
    ''' "center_EuromondialFrom center_EuromondialSubject ".
    ''' </summary>
    Private Sub CheckEmptyData()
        Dim message As String = ""
        If smtpFrom = "" Then
            message += "center_EuromondialFrom "
        End If
        If smtpEmail = "" Then
            message += "center_EuromondialEmail "
        End If
        If smtpSubject = "" Then
            message += "center_EuromondialSubject "
        End If
        If message = "" Then Exit Sub

        Throw New EmptyDataException(message)
    End Sub

    Public Overrides Function Load() As Integer
        Try
            sqlConn.Open()
            Dim sqlCmd As SqlClient.SqlCommand = sqlConn.CreateCommand
            sqlCmd.CommandText = SQL_GET_LASTRUN
            Dim o As Object = sqlCmd.ExecuteScalar
            ' No job row, or a NULL value, means no earlier run, and the far past start makes the
            ' filter take all policies up to today.
            If IsNothing(o) OrElse IsDBNull(o) Then
                lastRun = New DateTime(1900, 1, 1)
            Else
                lastRun = CDate(o)
            End If

            sqlNow = SqlGetdate()

            ' Only calendar days are compared, so a run late yesterday followed by a call early
            ' today passes, while two calls on the same day throw.
            If lastRun.Date = sqlNow.Date Then
                Throw New DeliveryDeniedException("Euromondial delivery have to run once a day. Last run: " & lastRun.ToString)
            End If

            ' The adapter shares sqlCmd, so setting CommandText before each Fill decides which
            ' query fills which table.
            Dim da As New SqlClient.SqlDataAdapter(sqlCmd)
            sqlCmd.CommandText = SQL_GET_INSURANCEPOLICY.Replace("%FILTER%", SqlFilterDaily(sqlNow))
            da.Fill(ds, "InsurancePolicy")
            sqlCmd.CommandText = SQL_GET_INSURANCEADDITIONDETAIL.Replace("%FILTER%", SqlFilterDaily(sqlNow))
            da.Fill(ds, "InsuranceAdditionDetail")

            ' Only the policy row count is returned, and ExportFile uses the same count to refuse
            ' an empty export.
            Return ds.Tables("InsurancePolicy").Rows.Count
        Finally
            If sqlConn.State <> ConnectionState.Closed Then
                sqlConn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Stores sqlNow as the last run rather than the time of sending, so the next Load filters from
    ''' the day this Load used.
    ''' </summary>
    Protected Overrides Sub AfterSendMail()
        Try
            sqlConn.Open()
            Dim sqlCmd As SqlClient.SqlCommand = sqlConn.CreateCommand
            sqlCmd.CommandText = "[dbo].[istAgentJobSP_Update] 'Euromondial insurance delivery','SND_EUROMO','" & DateTime2SQL(sqlNow) & "'"
            sqlCmd.ExecuteNonQuery()
        Finally
            If sqlConn.State <> ConnectionState.Closed Then
                sqlConn.Close()
            End If
        End Try
    End Sub

    Public Overrides Function ExportFile(ByVal dir As String) As String
        If ds.Tables("InsurancePolicy").Rows.Count = 0 Then
            Throw New SenderInvocationException("Nothing to export. Forget to invoke Load() first?")
        End If

        Try


            ' Name is peur + yyyyMMdd_HHmmss + .xls from sqlNow, with each part padded to two
            ' digits, e.g. month 3 gives "03".
            fileName = IO.Path.Combine(dir, "peur") & sqlNow.Year.ToString & sqlNow.Month.ToString.PadLeft(2, "0"c) & sqlNow.Day.ToString.PadLeft(2, "0"c) & _
             "_" & sqlNow.Hour.ToString.PadLeft(2, "0"c) & sqlNow.Minute.ToString.PadLeft(2, "0"c) & _
             sqlNow.Second.ToString.PadLeft(2, "0"c) & ".xls"


            numbersDelivered.Clear()

            Dim xmlBook As New CarlosAg.ExcelXmlWriter.Workbook()
            Dim xmlSheet As CarlosAg.ExcelXmlWriter.Worksheet = xmlBook.Worksheets.Add("kötvények")
            ' The first row holds the column headings, in the same order as the cells added for
            ' each policy below.
            Dim xmlRow As CarlosAg.ExcelXmlWriter.WorksheetRow = xmlSheet.Table.Rows.Add()
            xmlRow.Cells.Add("Kötvényszám")
            xmlRow.Cells.Add("Biztosított neve")
            xmlRow.Cells.Add("Biztosított szül. dátuma")
            xmlRow.Cells.Add("Biztosított címe")
            xmlRow.Cells.Add("Biztosítás időtartama (-tól)")
            xmlRow.Cells.Add("Biztosítás időtartama (-ig)")
            xmlRow.Cells.Add("Módozat")
            xmlRow.Cells.Add("Biztosítás díja")
            xmlRow.Cells.Add("Kiállítás dátuma")
            xmlRow.Cells.Add("Iroda kód")

            Dim dr As DataRow
            ' The query returns one row per policy detail, so a policy with several insured people
            ' gives several spreadsheet rows, and a DBNull in any column used here makes its
            ' conversion throw.
            For Each dr In ds.Tables("InsurancePolicy").Rows
                xmlRow = xmlSheet.Table.Rows.Add
                xmlRow.Cells.Add(CType(dr("ins_Number"), String))
                xmlRow.Cells.Add(CType(dr("insdet_Name"), String))
                xmlRow.Cells.Add(CType(CType(dr("insdet_DateOfBirth"), Date).ToShortDateString, String))
                ' The address cell joins post code, city and street, separated by spaces.
                xmlRow.Cells.Add(CStr(dr("insdet_PostCode")) & " " & CStr(dr("insdet_City")) & " " & CStr(dr("insdet_Address")))
                xmlRow.Cells.Add(CType(CType(dr("ins_DateFrom"), Date).ToShortDateString, String))
                xmlRow.Cells.Add(CType(CType(dr("ins_DateTo"), Date).ToShortDateString, String))
                xmlRow.Cells.Add(CType(dr("insprod_Name"), String))
                xmlRow.Cells.Add(CType(dr("ins_Price"), Decimal).ToString())
                xmlRow.Cells.Add(CType(dr("ins_Date"), Date).ToString)
                xmlRow.Cells.Add(CType(dr("office_EuromondialCode"), String))
            Next
            xmlBook.Save(fileName)

            Return fileName

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Both bounds are whole days and inclusive, e.g. a last run on day D and a current date of D+3
    ''' select ins_Date from D through D+3; the upper bound comes from the field Me.sqlNow.
    ''' </summary>
    Private Function SqlFilterDaily(ByVal sqlNow As DateTime) As String
        Dim today As Date = Me.sqlNow.Date
        Dim filterFrom As Date = lastRun.Date
        Return "ins_Date>=" & Date2SqlStr(filterFrom) & " AND ins_Date<=" & Date2SqlStr(today)
    End Function

End Class
