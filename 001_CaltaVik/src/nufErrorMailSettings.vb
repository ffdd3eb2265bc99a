' Edits the error-mail settings (SMTP server, sender, subject and recipient text boxes) and a
' checked list of centres whose links are kept in a separate link table. On load the form sends an
' Init command and then a Load command through Control. It then fills the list from the sorted
' parent centre view and ticks the centres that already have link rows. Saving validates the four
' boxes, commits pending bindings, rebuilds the link rows from the ticked items and sends Save.
' Cancelling rolls both tables back and re-ticks the list from the restored rows.
Imports CaltaVik.Enums

Public Class nufErrorMailSettings
    Inherits CaltaVik.AbstractForm

    Private CLBlineMap() As Integer
    ''' <summary>
    ''' Both managers are taken in _InitializeDataForm; the save and cancel handlers use them, so
    ''' they rely on that event having already run.
    ''' </summary>
    Private errorMailSettingsCM, errorMailCenterCM As CurrencyManager

#Region " Windows Form desinger "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal callForm As Form, ByVal control As CaltaVik.AbstractControl)
        MyBase.New(control, Nothing, FormTypes.DataFrom)
        InitializeComponent()
    End Sub
#End Region

#Region " Window event handler "
    Private Sub nufErrorMailSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClearErrors()
        Dim _ht As New System.Collections.Hashtable()

        'FormInit
        _ht.Add("Cmd", "Init")
        _ht.Add("Connection", Connection)
        _ht.Add("Table", ErrorMailDS.nutErrorMailSettings)
        Control.DoCommand(Me, _ht)

        'Fill DataSet
        _ht.Clear()
        ' The same hashtable is reused for both commands, and the Clear above keeps Init's
        ' connection and table entries out of the Load command.
        _ht.Add("Cmd", "Load")
        Control.DoCommand(Me, _ht)

        ' The list items are whole nutCenterRow objects added by InitCLBitemsCheckStates, so these
        ' members pick the shown name and value from each row.
        clbCenters.DisplayMember = "center_Name"
        clbCenters.ValueMember = "center_UniId"
        InitCLBitemsCheckStates()
        ' A failed save clears the centre rows (DataForm.ClearDataSet); the list drops them too,
        ' as Mono paints a removed row's name with an exception.
        AddHandler ErrorMailDS.nutCenter.TableCleared, Sub() clbCenters.Items.Clear()
    End Sub

    Private Sub nufErrorMailSettings__InitializeDataForm() Handles MyBase._InitializeDataForm
        ParentView.Table = ErrorMailDS.nutCenter
        SetParentDataSource(CenterDA, "", "")
        SetNaviButtons(False, False, True, False, False, False, True)
        errorMailSettingsCM = BindingContext.Item(errorMailDV)
        errorMailCenterCM = BindingContext.Item(errorMailCenterDV)
    End Sub

    Private Sub nufErrorMailSettings__Save(ByVal Sender As Object, ByVal e As CaltaVik.EventArgs.SaveEventArg) Handles MyBase._Save
        If ControlValidation() Then
            ' Pushes values still held in bound controls into their rows before the link table is
            ' rebuilt and saved; without it the last typed value could be left out of the save.
            errorMailSettingsCM.EndCurrentEdit()
            errorMailCenterCM.EndCurrentEdit()
            LoadBackCLBtoErrorMailCenterTable()
            Dim _ht As New System.Collections.Hashtable()
            _ht.Clear()
            _ht.Add("Cmd", "Save")
            Control.DoCommand(Me, _ht)
        Else
            ' Tells the base form the save did not go ahead; the error icons set by
            ' ControlValidation stay on the faulty boxes.
            e.Cancel = True
        End If
    End Sub

    Private Sub nufErrorMailSettings__Cancel() Handles MyBase._Cancel
        ClearErrors()

        ' Uncommitted control edits are dropped first. RejectChanges then restores both tables to
        ' their last accepted state, including link rows deleted or added by
        ' LoadBackCLBtoErrorMailCenterTable during a save that did not complete.
        errorMailSettingsCM.CancelCurrentEdit()
        errorMailCenterCM.CancelCurrentEdit()

        ErrorMailDS.nutErrorMailSettings.RejectChanges()
        ErrorMailDS.nutErrorMailCenter.RejectChanges()

        SetUpCheckedItems()
    End Sub
#End Region

#Region " Visible Member "
    ''' <summary>
    ''' Clears every tick, then for each link row scans all items and ticks the one whose
    ''' center_UniId equals emc_center_UniId. A link to a centre missing from the list ticks
    ''' nothing.
    ''' </summary>
    Private Sub SetUpCheckedItems()
        Dim _i As Integer

        For _i = 0 To clbCenters.Items.Count - 1
            clbCenters.SetItemChecked(_i, False)
        Next

        Dim _row As DataRow
        Dim _i2 As Integer
        For Each _row In ErrorMailDS.nutErrorMailCenter.Rows
            For _i2 = 0 To clbCenters.Items.Count - 1
                If _row.Item("emc_center_UniId") = CType(clbCenters.Items(_i2), ErrorMailDS.nutCenterRow).center_UniId Then
                    clbCenters.SetItemChecked(_i2, True)
                End If
            Next
        Next
    End Sub

    Private Sub InitCLBitemsCheckStates()
        ' Sorting the view before copying makes the list alphabetical by name, and the rows
        ' themselves are added so later casts to nutCenterRow work.
        ParentView.Sort = "center_Name ASC"
        Dim _i As Integer
        For _i = 0 To ParentView.Count - 1
            clbCenters.Items.Add(ParentView(_i).Row)
        Next

        SetUpCheckedItems()
    End Sub

    ''' <summary>
    ''' Replaces the link table's contents. It deletes the existing rows from the end, so indices
    ''' stay valid even when a newly added row leaves the collection on Delete. It then adds one row
    ''' per ticked centre, all pointing at the first settings row's ems_UniId. For example, 3 old
    ''' links with 2 ticks gives 3 deletions and 2 additions for Save.
    ''' </summary>
    Private Sub LoadBackCLBtoErrorMailCenterTable()

        If ErrorMailDS.nutErrorMailCenter.Rows.Count > 0 Then
            For _i As Integer = ErrorMailDS.nutErrorMailCenter.Rows.Count - 1 To 0 Step -1
                ErrorMailDS.nutErrorMailCenter.Rows(_i).Delete()
            Next
        End If

        Dim _row As ErrorMailDS.nutErrorMailCenterRow
        For _i As Integer = 0 To clbCenters.CheckedItems.Count - 1
            _row = ErrorMailDS.nutErrorMailCenter.NewnutErrorMailCenterRow
            _row.emc_ems_UniId = CInt(errorMailDV.Table.Rows(0)("ems_UniId"))
            _row.emc_center_UniId = CType(clbCenters.CheckedItems(_i), ErrorMailDS.nutCenterRow).center_UniId
            ErrorMailDS.nutErrorMailCenter.Rows.Add(_row)
        Next

    End Sub
#End Region

#Region " Panel DataControls "
    Private Sub ClearErrors()
        ErrorProvider.SetError(tbSmtp, "")
        ErrorProvider.SetError(tbName, "")
        ErrorProvider.SetError(tbSubject, "")
        ErrorProvider.SetError(tbEmail, "")
    End Sub

    Private Function ControlValidation() As Boolean
        Dim _isValid As Boolean = True

        ' The format checks further down run even on empty boxes, and their message replaces the
        ' emptiness message whenever Globals.CheckInternetEmailFormat rejects the text.
        If tbSmtp.Text.Length > 0 Then
            ErrorProvider.SetError(tbSmtp, "")
        Else
            ErrorProvider.SetError(tbSmtp, "Írjon be Smtp címet.")
            _isValid = False
        End If

        If tbName.Text.Length > 0 Then
            ErrorProvider.SetError(tbName, "")
        Else
            ErrorProvider.SetError(tbName, "Írjon be e-mail címet mint küldőt.")
            _isValid = False
        End If

        If tbSubject.Text.Length > 0 Then
            ErrorProvider.SetError(tbSubject, "")
        Else
            ErrorProvider.SetError(tbSubject, "Írjon be tárgyat az e-mailhez")
            _isValid = False
        End If

        If tbEmail.Text.Length > 0 Then
            ErrorProvider.SetError(tbEmail, "")
        Else
            ErrorProvider.SetError(tbEmail, "Írja be a címzett e-mail címét.")
            _isValid = False
        End If

        If Not Globals.CheckInternetEmailFormat(tbName.Text) Then
            ErrorProvider.SetError(tbName, "A beírt e-mail cím formátuma helytelen.")
            _isValid = False
        End If

        If Not Globals.CheckInternetEmailFormat(tbEmail.Text) Then
            ErrorProvider.SetError(tbEmail, "A beírt e-mail cím formátuma helytelen.")
            _isValid = False
        End If

        ' Every check runs instead of stopping at the first failure, so all faulty boxes are
        ' marked at once.
        Return _isValid
    End Function
#End Region

    Private Sub All_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All_MenuItem.Click
        For _i As Integer = 0 To clbCenters.Items.Count - 1
            clbCenters.SetItemChecked(_i, True)
        Next
    End Sub

    Private Sub None_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles None_MenuItem.Click
        For _i As Integer = 0 To clbCenters.Items.Count - 1
            clbCenters.SetItemChecked(_i, False)
        Next
    End Sub

    ''' <summary>
    ''' Ticks every centre except those whose center_UniId is 20 or 1, which are unticked.
    ''' </summary>
    Private Sub Penge_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Penge_MenuItem.Click
        Dim _centerID As Integer
        For _i As Integer = 0 To clbCenters.Items.Count - 1
            _centerID = CType(clbCenters.Items(_i), ErrorMailDS.nutCenterRow).center_UniId
            If _centerID = 20 Or _centerID = 1 Then
                clbCenters.SetItemChecked(_i, False)
            Else
                clbCenters.SetItemChecked(_i, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Leaves only the centre with center_UniId 20 ticked; every other item is unticked.
    ''' </summary>
    Private Sub Teszt_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Teszt_MenuItem.Click
        Dim _centerID As Integer
        For _i As Integer = 0 To clbCenters.Items.Count - 1
            _centerID = CType(clbCenters.Items(_i), ErrorMailDS.nutCenterRow).center_UniId
            If _centerID = 20 Then
                clbCenters.SetItemChecked(_i, True)
            Else
                clbCenters.SetItemChecked(_i, False)
            End If
        Next
    End Sub
End Class
