'listákat tölt - de ígyis a logikát rajta tartom a modellen...
Public Class ErrorMailSettingsModel
    Inherits AbstractModel

    Private _errorMailCenter As ErrorMailCenter
    Public ReadOnly Property ErrorMailCenter() As ErrorMailCenter
        Get
            Return _errorMailCenter
        End Get
    End Property

    Public Sub New(ByVal Connection As SqlClient.SqlConnection)
        MyBase.New(Connection)
    End Sub


    Public Overrides Sub Init()
        MyBase.Init()

        ' The child gets a Clone of the initializer pointed at the nutErrorMailCenter table of the
        ' parent's DataSet, so MyBase.Init must have set Table first.
        Dim cmd As IDbCommandInitializer = CType(DbCommandInitializer.Clone, IDbCommandInitializer)
        cmd.Table = MyBase.Table.DataSet.Tables("nutErrorMailCenter")
        _errorMailCenter = New ErrorMailCenter(Connection)
        _errorMailCenter.DbCommandInitializer = cmd
        _errorMailCenter.Table = cmd.Table
        _errorMailCenter.Init()

        ' Links parent ems_UniId to child emc_ems_UniId.
        Children.Add(_errorMailCenter, New ChildMapping("ems_UniId", "emc_ems_UniId"))

    End Sub

    Public Overrides Sub Load()
        MyBase.Load()
        Dim rows() As DataRow = Table.Select("", "", DataViewRowState.CurrentRows)
        If rows.Length > 0 Then
            ' Only the first current row's key filters the child, e.g. ems_UniId 42 gives the
            ' filter emc_ems_UniId=42; with no rows the child stays unloaded.
            _errorMailCenter.FilteredLoad("emc_ems_UniId=" & CStr(rows(0)("ems_UniId")))
        End If

    End Sub
End Class
