Imports System.Windows.Forms

''' <summary>
''' The framework's dialogs for calling forms (001), each opened as a calling form opens it,
''' over the SQL stand-in.
''' </summary>
Public Class ClientDialogTests

    <Fact>
    Public Sub ClientDialogHandsTheChosenClientAndItsReservationDetailToTheCaller()
        TestEnv.UseTestDatabase()
        ' res_Several = 1 marks a reservation with several clients. Each client gets its own
        ' detail row.
        Sql("INSERT INTO istReservation (res_TechId, res_SysActive, res_Several) VALUES (9020, 1, 1)")
        Dim detail As New Dictionary(Of String, Integer)
        For Each client As Object() In {New Object() {9021, "Zöld Anna"}, New Object() {9022, "Kék Béla"}}
            Sql("INSERT INTO istClient (client_TechId, client_SysActive, client_Name) VALUES (@p0, 1, @p1)", client(0), client(1))
            ' SCOPE_IDENTITY returns the new detail row's UniId, which the dialog must hand back
            ' for that client.
            detail(CStr(client(1))) = CInt(Sql("INSERT INTO istReservationDetail (resdet_res_TechId, resdet_client_TechId, resdet_SysActive) VALUES (9020, @p0, 1) " & _
                                               "SELECT SCOPE_IDENTITY()", client(0)))
        Next
        ' The 300 ms timer fires inside ShowDialog's message loop and acts as the user.
        Using dialog As New ClientDialog(9020), clock As New Timer With {.Interval = 300}
            ' The user picks a client once the dialog is up, then OK.
            AddHandler clock.Tick, Sub()
                                       clock.Stop()
                                       Dim list As ListBox = CType(dialog.Controls.Find("ClientLB", True)(0), ListBox)
                                       list.SelectedIndex = list.FindStringExact("Zöld Anna")
                                       CType(dialog.Controls.Find("OKBTN", True)(0), Button).PerformClick()
                                   End Sub
            clock.Start()
            Assert.Equal(DialogResult.OK, dialog.ShowDialog())
            Assert.Equal(9021, dialog.Client_TechId)
            Assert.Equal(detail("Zöld Anna"), dialog.Resdet_UniId)
        End Using
    End Sub

    <Fact>
    Public Sub TravelConditionDialogListsTheConditionsByName()
        ' The names are inserted in reverse alphabetical order, so the list's order shows that
        ' they are sorted by name.
        For Each name As String In {"Zárt feltételek", "Alap feltételek"}
            Sql("INSERT INTO istTravelCondition (travcond_SysActive, travcond_Name) VALUES (1, @p0)", name)
        Next
        Using dialog As New TravelConditionDialog(New SqlClient.SqlConnection(TestEnv.ConnectionString))
            dialog.Show()
            Dim list As ListBox = CType(dialog.Controls.Find("lbTravelConditions", True)(0), ListBox)
            Dim names As List(Of String) = list.Items.Cast(Of Object)().Select(Function(i) list.GetItemText(i)).ToList()
            Assert.True(names.IndexOf("Alap feltételek") < names.IndexOf("Zárt feltételek"), String.Join(", ", names))
        End Using
    End Sub

    <Fact>
    Public Sub PrivateKeyImportHandsOnTheKeyFileAsItIs()
        Dim file As String = IO.Path.GetTempFileName()
        ' The file holds bytes 1 to 134, so the assert below shows that the key arrives byte for
        ' byte, unaltered.
        IO.File.WriteAllBytes(file, Enumerable.Range(1, 134).Select(Function(i) CByte(i)).ToArray())
        Using guard As New ClientShellTests.DialogGuard, host As New Form, panel As New PrivatekeyImportPanel
            Dim key() As Byte = Nothing
            AddHandler panel.ImportPrivateKey_Event, Sub(s, e, k, password) key = k
            host.Controls.Add(panel)
            host.Show()
            ' Import has to be enabled first; the file name and password are then filled in before
            ' Import is clicked.
            CType(panel.Controls.Find("btEnableImport", True)(0), Button).PerformClick()
            panel.Controls.Find("tbPvkFileName", True)(0).Text = file
            panel.Controls.Find("tbPassword", True)(0).Text = "titok"
            CType(panel.Controls.Find("btImport", True)(0), Button).PerformClick()
            Assert.Equal(IO.File.ReadAllBytes(file), key)
        End Using
        ' The temp file is removed once the form and panel are disposed.
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ServerBrowserAnswersForADrive()
        Using host As New Form, browser As New ServerBrowsing.ServerBrowser
            browser.Connection = New SqlClient.SqlConnection(TestEnv.ConnectionString)
            host.Controls.Add(browser)
            host.Show()
            browser.Init()
            Dim tree As TreeView = CType(browser.Controls.Find("tvServerPath", True)(0), TreeView)
            tree.SelectedNode = tree.Nodes(0)
            ' The first node of the tree is drive C:\. As a directory it counts as a directory but
            ' not as an existing file.
            Assert.Equal("C:\", browser.FullPath)
            Assert.True(browser.IsDirectory())
            Assert.False(browser.IsFileExists())
        End Using
    End Sub
End Class
