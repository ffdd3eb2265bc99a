' A dialog that lists the active travel conditions by name and gives back the chosen id. The Load
' event fills the list box from the connection passed to the constructor, and the caller reads
' Travcond_UniId afterwards.
Imports System.Data.SqlClient
Public Class TravelConditionDialog
    Inherits System.Windows.Forms.Form

    Private Const SqlTravelCondition As String = "SELECT travcond_UniId, travcond_SysActive, travcond_Name " & _
                                                "FROM istTravelCondition " & _
                                                "WHERE travcond_SysActive=1"

    Private Connection As SqlConnection

    Public Sub New(ByVal connection As SqlConnection)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Connection = connection
    End Sub

    Public ReadOnly Property Travcond_UniId() As Integer
        Get
            ' Gives -1 when there is nothing to choose; otherwise gives the selected row's
            ' travcond_UniId through ValueMember.
            If lbTravelConditions.Items.Count = 0 Then
                Return -1
            Else
                Return CType(lbTravelConditions.SelectedValue, Integer)
            End If
        End Get
    End Property

    Private Sub TravelConditionDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub

    Private Sub Init()
        Dim da As New SqlDataAdapter(SqlTravelCondition, Connection)

        Dim DT As New DataTable("istTravelCondition")
        da.Fill(DT)

        Dim DV As New DataView
        DV.Table = DT
        ' The DataView sorts by name, so the query needs no ORDER BY.
        DV.Sort = "travcond_Name ASC"

        lbTravelConditions.DataSource = DV
        ' These member names must match the columns the query selects.
        lbTravelConditions.DisplayMember = "travcond_Name"
        lbTravelConditions.ValueMember = "travcond_UniId"
    End Sub

End Class
