''' <summary>
''' Lets the user pick one client tied to a reservation, then exposes the chosen client_TechId and
''' its resdet_UniId through read-only properties. On load, if the active reservation's res_Several
''' flag is true, clients come straight from its active reservation details; otherwise three queries
''' add clients reached through program services, accommodations and transport lines into one table.
''' That table is merged into one seeded with the client_TechId=-10 row, skipping ids already
''' present, so each client appears once with the first resdet_UniId found. The list is sorted by
''' name, and OK is enabled only when at least one row exists.
''' </summary>
Public Class ClientDialog

    Private Reservation_TechId As Integer
    Private unireptype_UniId As Integer
    Public Sub New(ByVal Reservation_TechId As Integer, ByVal unireptype_UniId As Integer)
        Me.New(Reservation_TechId)
        Me.unireptype_UniId = unireptype_UniId
    End Sub

    Public Sub New(ByVal Reservation_TechId As Integer)
        Me.Reservation_TechId = Reservation_TechId
        InitializeComponent()
    End Sub

    Public ReadOnly Property Client_TechId() As Integer
        Get
            Return CType(ClientLB.SelectedValue, Integer)
        End Get
    End Property

    Public ReadOnly Property Resdet_UniId() As Integer
        Get
            Return CType(CType(ClientLB.SelectedItem, DataRowView)("resdet_UniId"), Integer)
        End Get
    End Property

    Private Sub ClientDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Dt As New DataTable
        Dim DtClient As New DataTable

        If CBool(ExecuteScalar("SELECT res_Several FROM istReservation WHERE res_sysactive=1 AND res_TechId=" & Reservation_TechId.ToString, Nothing, False)) Then
            'Minimál rekord
            ExecuteReader("SELECT DISTINCT client_TechId, REPLACE(REPLACE(client_Name, CHAR(13), ''), CHAR(10),'') AS client_Name, /*0 AS*/ resdet_UniId FROM istReservationDetail, istClient WHERE client_TechId=resdet_client_TechId AND client_SysActive=1 AND resdet_SysActive=1 AND resdet_res_TechId=" & Reservation_TechId.ToString, Nothing, Dt, False, Nothing, -1)
        Else
            'resdet -> progserv -> (accom -> client)
            ExecuteReader("SELECT DISTINCT client_TechId, REPLACE(REPLACE(client_Name, CHAR(13), ''), CHAR(10),'') AS client_Name, resdet_UniId FROM istReservationDetail,istProgramService, istClient WHERE resdet_progserv_UniId=progserv_UniId AND client_TechId=progserv_client_TechId AND client_SysActive=1 AND resdet_SysActive=1 AND resdet_res_TechId=" & Reservation_TechId.ToString, Nothing, Dt, False, Nothing, -1)
            'resdet -> progserv -> accom -> client
            ExecuteReader("SELECT DISTINCT client_TechId, REPLACE(REPLACE(client_Name, CHAR(13), ''), CHAR(10),'') AS client_Name, resdet_UniId FROM istReservationDetail,istProgramService, istAccomodation, istClient WHERE resdet_progserv_UniId=progserv_UniId AND progserv_accom_UniId=accom_UniId AND client_TechId=accom_client_TechId AND client_SysActive=1 AND resdet_SysActive=1 AND resdet_res_TechId=" & Reservation_TechId.ToString, Nothing, Dt, False, Nothing, -1)
            'resdet -> resdetcont ->transcont -> transline -> client
            ExecuteReader("SELECT DISTINCT client_TechId, REPLACE(REPLACE(client_Name, CHAR(13), ''), CHAR(10),'') AS client_Name, resdet_UniId FROM istReservationDetail, istReservationDetailCont, istTransportLine, istTransportCont, istClient WHERE resdet_UniId = resdetcont_resdet_UniId AND transcont_transline_UniId = transline_UniId AND resdetcont_transcont_UniId = transcont_UniId AND client_TechId = transline_client_TechId AND client_SysActive = 1 AND resdet_SysActive=1 AND resdet_res_TechId=" & Reservation_TechId.ToString, Nothing, Dt, False, Nothing, -1)
        End If

        ExecuteReader("SELECT client_TechId, client_Name, 0 AS resdet_UniId FROM istClient WHERE client_TechId=-10", Nothing, DtClient, False, Nothing, -1)

        For Each Row As DataRow In Dt.Rows
            If DtClient.Select("client_TechId=" & Row("client_TechId").ToString).Length = 0 Then
                DtClient.ImportRow(Row)
            End If
        Next

        Dim dv As DataView = DtClient.DefaultView
        dv.Sort = "client_Name"

        ClientLB.DataSource = dv
        ClientLB.DisplayMember = "client_Name"
        ClientLB.ValueMember = "client_TechId"
        OKBTN.Enabled = DtClient.Rows.Count > 0

    End Sub

    Private Sub OKBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBTN.Click
        DialogResult = DialogResult.OK ' closes the modal dialog and keeps the choice for the caller
    End Sub

    Private Sub CancelBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBTN.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
