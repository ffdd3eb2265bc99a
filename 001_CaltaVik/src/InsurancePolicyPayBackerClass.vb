''' <summary>
''' Checks whether a policy may be refunded under day-count windows tied to company and product
''' codes, then asks the user to confirm. On Yes it duplicates the policy through
''' istInsurancePolicySP_Duplicate and returns the new id, and every refusal or No returns 0.
''' </summary>
Public Class InsurancePolicyPayBackerClass
    Public Shared Function InsurancePolicyPayBacker(ByVal ins_UniId As Integer, ByVal ins_DateFrom As Date, ByVal insprod_code As String, ByVal insco_TechId As Integer, ByVal insprod_Name As String, ByVal Connection As System.Data.SqlClient.SqlConnection) As Integer
        Dim difference As Integer
        Dim actdate As Date
        Dim res As ReservationClass
        Dim NewInsUniId As Integer
        Dim SQLStr As String
        LoadMessages("isfInsurancePolicy", Connection)
        actdate = SqlGetdate.Date
        ' Days since the start, counting the start day as 1: starting today gives 1, and starting
        ' ten days ahead gives -9.
        difference = actdate.Subtract(ins_DateFrom).TotalDays + 1
        'x nap eltelte után nem lehet visszatéríttetni
        If insco_TechId = 7 And difference > 0 Then
            If difference < 31 And (insprod_code = "784" Or insprod_code = "785") Then
                MsgBox(insprod_Name & " módozat csak a 31. naptól téríthető vissza részlegesen.", MsgBoxStyle.Exclamation, "Biztosítás")
                Return 0
            ElseIf difference > 50 And (insprod_code = "715" Or insprod_code = "718") Then
                MsgBox(insprod_Name & " módozat csak az 50. napig téríthető vissza részlegesen.", MsgBoxStyle.Exclamation, "Biztosítás")
                Return 0
            End If
        End If
        If insco_TechId = 9 Then
            If insprod_code = "365" Or insprod_code = "366" Then
                res = ReservationClass.CreateFromInsurance(ins_UniId, Connection)
                'utazás kezdete előtt X nappal (elo_minrefnapok)
                If (IsNothing(res) OrElse res.Status <> TravelStatus.Cancelled) And difference >= -35 Then
                    MsgBox("Az utazás kezdete előtt 35 napon belül a kötvény már nem téríthető vissza.", MsgBoxStyle.Exclamation, "Visszatérítés")
                    Return 0
                End If
            End If
        End If
        'kérdés
        If MsgBox(GetMessage(426), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, GetMessage(427)) = MsgBoxResult.Yes Then
            SQLStr = "EXEC istInsurancePolicySP_Duplicate " & ins_UniId.ToString & ", -1"
            ' The procedure's scalar result is taken as the new policy's id.
            NewInsUniId = ExecuteScalar(SQLStr, Nothing, False)
            Return NewInsUniId
        Else
            Return 0
        End If
    End Function

End Class
