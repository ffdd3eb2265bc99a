' An MDI main window whose single command toolbar (the navigator) drives whichever DataForm child
' is currently bound to it. FormBirth opens children under a per-window limit, binds them through
' the WhichForm property and shows them. FormDeath and CloseAllChildForm unbind them and fall back
' to Navigator_Disabled. Binding a form sets per-type permission flags and then applies
' NavigatorState. NavigatorState combines those flags, the form's own flags and whether its data
' view has rows into each command's Enabled state. Clicks and keyboard shortcuts are packed into
' one shared NavigatorEventTypeEventArg and passed to the bound form's NavigatorEvents, except
' paging and zoom on a print form.
Imports C1.Win.C1Command
Imports CaltaVik.Enums
Imports CaltaVik.EventArgs
Public Class MainForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Variables "

    ''' <summary>
    ''' Maximum number of open MDI children. Being a Byte it ranges from 0 to 255, and 0 means no
    ''' limit, as FormBirth tests.
    ''' </summary>
    Private _MultiFormHandling As Byte = 0
    ''' <summary>
    ''' Child currently attached to the navigator. Every click handler and NavigatorState read it
    ''' without a Nothing check, so they assume a form has been bound.
    ''' </summary>
    Private _WhichForm As DataForm = Nothing
    ''' <summary>
    ''' Last state applied by the NavigatorState setter. It is not updated when the bound form is a
    ''' SimpleForm.
    ''' </summary>
    Private _NavigatorState As FormStates
    ''' <summary>
    ''' True when the bound form's ParentView has no table or no rows. CheckDataSource recomputes
    ''' it, print forms force it False, and it disables stepping, editing and printing commands.
    ''' </summary>
    Private DataSourceIsEmpty As Boolean = True
    ''' <summary>
    ''' One argument object reused for every navigator event. Each handler overwrites both
    ''' NavigatorButton and NavigatorEventType before sending it. Handlers must reach it as Me.e
    ''' because their own e parameter hides this field.
    ''' </summary>
    Private e As New NavigatorEventTypeEventArg(NavigatorEventTypes.Move, NavigatorButtons.TopBTN)
    ''' <summary>
    ''' Per-form-type permissions set in the WhichForm setter. NavigatorState ANDs each with the
    ''' form's own flag, so a command is enabled only when both allow it.
    ''' </summary>
    Private _AllowSteping As Boolean
    Private _AllowAddingNew As Boolean
    Private _AllowModifying As Boolean
    Private _AllowDeleting As Boolean
    Private _AllowSearching As Boolean
    Private _AllowPrinting As Boolean

#End Region

#Region " Properties "

    ''' <summary>
    ''' Több gyerek form esetén hány formot nyithatnak a felhasználók.
    ''' 0 esetén nincs korlátozás.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MultiFormHandling() As Byte
        Get
            Return _MultiFormHandling
        End Get
        Set(ByVal Value As Byte)
            _MultiFormHandling = Value
        End Set
    End Property

    ''' <summary>
    ''' Melyik DataForm hozzá tartozik a navigátor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WhichForm() As DataForm
        Get
            Return _WhichForm
        End Get
        Set(ByVal Value As DataForm)
            'Ha nincs elött DataForm
            If IsNothing(Value) Then
                Navigator_Disabled()
                Exit Property
            End If
            'Ha ugyan azon DataFormal állunk szembe
            If Value Is _WhichForm Then Exit Property
            'így kevesebbet kell kódolni és kiratlanabb
            Select Case Value.FormType
                ' Data, insert, print and sub forms get every command; a ShowForm may only be
                ' modified and printed. Any other type, such as SimpleForm, leaves the flags as
                ' the previous form set them. NavigatorState then switches the navigator off for a
                ' SimpleForm anyway.
                Case FormTypes.DataFrom, FormTypes.InsertForm, _
                     FormTypes.PrintForm, FormTypes.SubForm
                    _AllowSteping = True
                    _AllowAddingNew = True
                    _AllowModifying = True
                    _AllowDeleting = True
                    _AllowSearching = True
                    _AllowPrinting = True
                Case FormTypes.ShowForm
                    _AllowSteping = False
                    _AllowAddingNew = False
                    _AllowModifying = True
                    _AllowDeleting = False
                    _AllowSearching = False
                    _AllowPrinting = True
            End Select
            _WhichForm = Value
            ' Making the form an MDI child of this window is what lets FormBirth count it in
            ' MdiChildren.
            _WhichForm.MdiParent = Me
            'Értesítjük a formot, hogy megkezdődött a kapcsolat, így nem kell 
            'többször EventHandlereket kiegyenligetni
            NavigatorState = _WhichForm.FormState
        End Set
    End Property
    ''' <summary>
    ''' Navigátor állapota
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NavigatorState() As FormStates
        Get
            Return _NavigatorState
        End Get
        Set(ByVal Value As FormStates)
            ' Reads _WhichForm, so this may only be set once a form is bound. The WhichForm setter
            ' does this as its last step, passing the form's own FormState.
            If _WhichForm.FormType = FormTypes.SimpleForm Then
                'nincs navigátor
                Navigator_Disabled()
            Else
                ' A PrintVieView-nak mindig lnyomtathatónak kell lenie
                If WhichForm.FormType = FormTypes.PrintForm Then
                    'a PrintVieView-n nem lehet keresni nincs értelme
                    Search_Command.Visible = False
                    ' The zoom context menu shows only for a print form, where the zoom handlers
                    ' below apply.
                    Zoom_ContextMenu.Visible = True
                    'A nyomtató form miatt
                    DataSourceIsEmpty = False
                Else
                    ' For other forms emptiness is re-evaluated on every state change, so a table
                    ' that gains its first row enables stepping and editing on the next Browse.
                    CheckDataSource()
                    Search_Command.Visible = True
                    Zoom_ContextMenu.Visible = False
                End If
                ' The four state groups are tested independently. A value in none of them leaves
                ' every command as it was, but is still stored and still re-enables the navigator
                ' below.
                If Value = FormStates.AddNew Or Value = FormStates.Modify Or Value = FormStates.Search Then
                    ' A formhoz tartozó navigátor elemek állapotának beállítása adatfelvitelnél
                    Top_Command.Enabled = False
                    Up_Command.Enabled = False
                    Down_Command.Enabled = False
                    Bottom_Command.Enabled = False
                    AddNew_Command.Enabled = False
                    Modify_Command.Enabled = False
                    Delete_Command.Enabled = False
                    Search_Command.Enabled = False
                    Ok_Command.Enabled = True
                    Cancel_Command.Enabled = True
                    Print_Command.Enabled = False
                    PrintView_Command.Enabled = False
                    SaveToFile_Command.Enabled = False
                    Paste_Command.Enabled = False
                    Close_Command.Enabled = False
                End If
                If Value = FormStates.Browse Or Value = FormStates.NoData Then
                    ' A formhoz tartozó navigátor elemek állapotának beállítása adatlekérdezésnél teljes forma
                    Top_Command.Enabled = _WhichForm._Steping And Not DataSourceIsEmpty And _AllowSteping
                    Up_Command.Enabled = _WhichForm._Steping And Not DataSourceIsEmpty And _AllowSteping
                    Down_Command.Enabled = _WhichForm._Steping And Not DataSourceIsEmpty And _AllowSteping
                    Bottom_Command.Enabled = _WhichForm._Steping And Not DataSourceIsEmpty And _AllowSteping
                    ' Adding new ignores DataSourceIsEmpty, so a form with an empty table can
                    ' still start its first record.
                    AddNew_Command.Enabled = _WhichForm._AddingNew And _AllowAddingNew
                    Modify_Command.Enabled = _WhichForm._Modifying And Not DataSourceIsEmpty And _AllowModifying
                    Delete_Command.Enabled = _WhichForm._Deleteing And Not DataSourceIsEmpty And _AllowDeleting
                    Search_Command.Enabled = _WhichForm._Searching And Not DataSourceIsEmpty And _AllowSearching
                    Ok_Command.Enabled = False
                    Cancel_Command.Enabled = False
                    Print_Command.Enabled = _WhichForm._PrintingPNL And Not DataSourceIsEmpty And _AllowPrinting
                    ' A print form never offers PrintView, even when its other print commands are
                    ' on.
                    PrintView_Command.Enabled = _WhichForm._PrintingPNL And Not DataSourceIsEmpty And _AllowPrinting And _
                                                Not (WhichForm.FormType = FormTypes.PrintForm)
                    SaveToFile_Command.Enabled = _WhichForm._PrintingPNL And Not DataSourceIsEmpty And _AllowPrinting
                    ' Paste needs both rows and an InsertForm; every other form type keeps it off
                    ' in Browse and NoData.
                    Paste_Command.Enabled = Not DataSourceIsEmpty And _WhichForm.FormType = FormTypes.InsertForm
                    Close_Command.Enabled = _WhichForm._Closing
                End If
                ' After a failed save only OK, Cancel and Close remain available, so the user can
                ' retry, abandon the edit or close the form.
                If Value = FormStates.SaveFailed Then
                    Top_Command.Enabled = False
                    Up_Command.Enabled = False
                    Down_Command.Enabled = False
                    Bottom_Command.Enabled = False
                    AddNew_Command.Enabled = False
                    Modify_Command.Enabled = False
                    Delete_Command.Enabled = False
                    Search_Command.Enabled = False
                    Ok_Command.Enabled = True
                    Cancel_Command.Enabled = True
                    Print_Command.Enabled = False
                    PrintView_Command.Enabled = False
                    SaveToFile_Command.Enabled = False
                    Paste_Command.Enabled = False
                    Close_Command.Enabled = True
                End If
                ' Child-table editing and a lost connection turn every command off while leaving
                ' the navigator itself enabled.
                If Value = FormStates.EditChildTable Or Value = FormStates.ConnectionLost Then
                    Top_Command.Enabled = False
                    Up_Command.Enabled = False
                    Down_Command.Enabled = False
                    Bottom_Command.Enabled = False
                    AddNew_Command.Enabled = False
                    Modify_Command.Enabled = False
                    Delete_Command.Enabled = False
                    Search_Command.Enabled = False
                    Ok_Command.Enabled = False
                    Cancel_Command.Enabled = False
                    Print_Command.Enabled = False
                    PrintView_Command.Enabled = False
                    SaveToFile_Command.Enabled = False
                    Paste_Command.Enabled = False
                    Close_Command.Enabled = False
                End If
                ' Re-enables the toolbar that Navigator_Disabled switched off and reverses its
                ' SmoothImages setting.
                _CommandHolder.SmoothImages = False
                Navigator.Enabled = True
                _NavigatorState = Value
            End If
            ' The caption command shows the bound form's title in both branches, including for a
            ' SimpleForm.
            ActiveChildForm_Command.Text = _WhichForm.Text
        End Set
    End Property

#End Region

#Region " EventHandling "


    ''' <summary>
    ''' Meggyőződik helyes adatforrás létezéséről, és beállítja a flaget a megfelelő állapotra.
    ''' </summary>
    ''' <returns>Üres-e a DataSource</returns>
    ''' <remarks></remarks>
    Private Function CheckDataSource() As Boolean

        'Meggyőződünk helyes adatforrás létezéséről
        If Not IsNothing(_WhichForm.ParentView.Table) AndAlso _WhichForm.ParentView.Count > 0 Then
            DataSourceIsEmpty = False
            Return DataSourceIsEmpty
        Else
            DataSourceIsEmpty = True
            Return DataSourceIsEmpty
        End If
    End Function
    ''' <summary>
    ''' A gyorsbillentyűk továbbítása a navigátornak
    ''' </summary>
    ''' <param name="sender">objektum</param>
    ''' <param name="e">Esemény paraméterek</param>
    ''' <remarks></remarks>
    Private Sub Main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Keys pressed while the main window has the keyboard go through the same gate as the
        ' toolbar. CheckShortCut is Protected Friend, so other code in the assembly can forward
        ' its keys too.
        CheckShortCut(Me, e)
    End Sub

    Private Sub MainForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Closing the main window ends the whole application. Application.Exit runs the Closing
        ' events again, so it is called once the window is closed.
        Application.Exit()
    End Sub

    ''' <summary>
    '''  A gyerek form kezelése. A gyerek forma hívó gyerek forma(CallForm) hívódik meg, ha
    ''' létesített kapcsolatot.
    ''' </summary>
    ''' <param name="WhichForm"></param>
    ''' <param name="CallForm"></param>
    ''' <remarks></remarks>
    Public Sub FormBirth(ByVal WhichForm As Object, ByVal CallForm As DataForm)

        ' The Finally restores the arrow cursor even if opening or showing the child throws.
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim _MultiFormHandlingBypass As Boolean
            ' Example: with a limit of 2 and one child open, 1 < 2 lets the form through; with two
            ' children open the limit is reached. A limit of 0 always lets it through.
            If MultiFormHandling = 0 OrElse MdiChildren.Length < _MultiFormHandling Then
                _MultiFormHandlingBypass = True
            Else
                _MultiFormHandlingBypass = False
            End If
            ' Forms of these types, or of a class named SearchResultForm, open even over the
            ' limit. Anything else over the limit is closed without being shown. WhichForm is an
            ' Object, so these members are resolved at run time, and Or evaluates every operand.
            If _MultiFormHandlingBypass Or _
                    WhichForm.FormType = FormTypes.InsertForm Or _
                    WhichForm.FormType = FormTypes.ShowForm Or _
                                        WhichForm.FormType = FormTypes.SubForm Or _
                                        WhichForm.GetType.Name = "SearchResultForm" Or _
                                        WhichForm.FormType = FormTypes.PrintForm Then
                'Ha egy formból újabbat hívunk be, akkor ez el fog tűnni a nézetből, de a 
                'feladatát el fogja végezni. A beépített formnak értéket kell adnia a földiknek.
                If Not IsNothing(CallForm) Then
                    ' An existing CallForm delegate is kept rather than replaced. The caller is
                    ' hidden, not closed, so it still exists when its Pasted handler is invoked.
                    If IsNothing(WhichForm.CallForm) Then WhichForm.CallForm = New DataForm.InsertEventHandler(AddressOf CallForm.Pasted)
                    CallForm.Hide()
                End If

                WhichForm.StartPosition = FormStartPosition.CenterScreen
                ' New forms are centred unless other children already exist with no limit, or the
                ' limit exceeds 1. In that case a top-level form takes the system default position
                ' and a called form copies its caller's StartPosition.
                If (0 < MdiChildren.Length And _MultiFormHandling = 0) OrElse _
                    _MultiFormHandling > 1 Then
                    If CallForm Is Nothing Then
                        WhichForm.StartPosition = FormStartPosition.WindowsDefaultLocation
                    Else
                        WhichForm.StartPosition = CallForm.StartPosition
                    End If
                End If
                ' Binding through the property before Show makes the form an MDI child and sets
                ' the navigator for its state before it appears. Assigning the Object here
                ' converts it to DataForm at run time.
                Me.WhichForm = WhichForm
                _WhichForm.Show()
            Else
                WhichForm.Close()
            End If
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Form bezárásakor kezeli, hogy meg kell-e hívni a  Navigator_Disabled() eljárást
    ''' Ha a bezárt WhichForm az éppen toolbarhoz  kapcsolódik.
    ''' </summary>
    ''' <param name="WhichForm">Melyik form tűnt el</param>
    ''' <remarks></remarks>
    Public Sub FormDeath(ByVal WhichForm As DataForm)

        ' Only the currently bound form unbinds the navigator; closing any other child leaves the
        ' toolbar on its bound form.
        If _WhichForm Is WhichForm Then
            Me.WhichForm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Az összes megnyitott gyerek formot bezárják
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseAllChildForm()

        ' Each child is closed through a late-bound Close. The navigator is switched off
        ' afterwards even if a child stays open.
        For Each ActiveForm As Object In Me.MdiChildren
            ActiveForm.Close()
        Next
        Navigator_Disabled()
    End Sub

    ''' <summary>
    ''' A navigátor teljes kikapcsolása
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Navigator_Disabled()
        ' A navigátor teljes kikapcsolása
        _CommandHolder.SmoothImages = True
        ' The whole toolbar is disabled while each command is reset to enabled and Search to
        ' visible, so the next NavigatorState call starts from a known baseline. The caption is
        ' cleared because no form is bound.
        Navigator.Enabled = False
        Search_Command.Visible = True
        Zoom_ContextMenu.Visible = False
        Top_Command.Enabled = True
        Up_Command.Enabled = True
        Down_Command.Enabled = True
        Bottom_Command.Enabled = True
        AddNew_Command.Enabled = True
        Modify_Command.Enabled = True
        Delete_Command.Enabled = True
        Search_Command.Enabled = True
        Ok_Command.Enabled = True
        Cancel_Command.Enabled = True
        Print_Command.Enabled = True
        PrintView_Command.Enabled = True
        SaveToFile_Command.Enabled = True
        Paste_Command.Enabled = True
        Close_Command.Enabled = True
        ActiveChildForm_Command.Text = ""
    End Sub

    Protected Friend Sub CheckShortCut(ByVal Sender As Object, ByVal ShortCut As System.Windows.Forms.KeyEventArgs)

        ' No shortcut fires while the navigator is disabled, so keys do nothing without a bound
        ' form.
        If Me.Navigator.Enabled Then
            'Az [Esc] behívja a kilépés gombot
            If ShortCut.KeyCode = Keys.Escape Then
                ' Escape prefers Cancel during editing or searching and falls back to Close
                ' otherwise. Each shortcut is gated on its *BTN control's Enabled. Handlers get
                ' Nothing as event args because they read only Me.e.
                If CancelBTN.Enabled Then
                    Cancel_Command_Click(Me, Nothing)
                ElseIf CloseBTN.Enabled Then
                    Close_Command_Click(Me, Nothing)
                End If
            End If

            'A [Ctrl] szabványosított gyorsbillentyűk
            If ShortCut.Control Then
                ' Example: Ctrl+S in the AddNew state with OK enabled calls Ok_Command_Click,
                ' which sends SaveBTN to the form.
                Select Case ShortCut.KeyCode
                    Case Keys.F
                        'Ha még engedélyezett a gomb akkor behívja
                        If AddNewBTN.Enabled Then AddNew_Command_Click(Me, Nothing)
                    Case Keys.M
                        'Ha még engedélyezett a gomb akkor behívja
                        If ModifyBTN.Enabled Then Modify_Command_Click(Me, Nothing)
                    Case Keys.T
                        'Ha még engedélyezett a gomb akkor behívja
                        If DeleteBTN.Enabled Then Delete_Command_Click(Me, Nothing)
                    Case Keys.S
                        'Ha még engedélyezett a gomb akkor behívja
                        If OkBTN.Enabled Then Ok_Command_Click(Me, Nothing)
                    Case Keys.O
                        'Ha még engedélyezett a gomb akkor behívja
                        If CancelBTN.Enabled Then Cancel_Command_Click(Me, Nothing)
                    Case Keys.K
                        'Ha még engedélyezett a gomb akkor behívja
                        If SearchBTN.Enabled Then Search_Command_Click(Me, Nothing)
                    Case Keys.N
                        'Ha még engedélyezett a gomb akkor behívja
                        If PrintBTN.Enabled Then Print_Command_Click(Me, Nothing)
                    Case Keys.X
                        'Ha még engedélyezett a gomb akkor behívja
                        If CloseBTN.Enabled Then Close_Command_Click(Me, Nothing)
                    Case Keys.B
                        'Ha még engedélyezett a gomb akkor behívja
                        If PasteBTN.Enabled Then Paste_Command_Click(Me, Nothing)
                End Select
            End If

            'Az eseményvezérlést és a számszerű bevitelt nem zavarja a ShortCut-ok kezelése
            'Nyílhoz kötött lépegetés
            Select Case ShortCut.KeyCode
                ' Paging keys are tested whether or not Ctrl is held. Home and End also need their
                ' buttons to be visible.
                Case Keys.Home
                    'Ha még engedélyezett a gomb akkor behívja
                    If TopBTN.Enabled And TopBTN.Visible Then Top_Command_Click(Me, Nothing)
                Case Keys.PageUp
                    'Ha még engedélyezett a gomb akkor behívja
                    If UpBTN.Enabled Then Up_Command_Click(Me, Nothing)
                Case Keys.PageDown
                    'Ha még engedélyezett a gomb akkor behívja
                    If DownBTN.Enabled Then Down_Command_Click(Me, Nothing)
                Case Keys.End
                    'Ha még engedélyezett a gomb akkor behívja
                    If BottomBTN.Enabled And BottomBTN.Visible Then Bottom_Command_Click(Me, Nothing)
            End Select

        End If
    End Sub
#End Region

#Region " Command_Click Eventhandlers "
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window opens with no child bound, so the navigator starts switched off.
        Navigator_Disabled()
    End Sub
    Private Sub Top_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Top_Command.Click

        ' On a print form the step commands page the report viewer directly instead of raising a
        ' Move event. The cast requires such a form to be an isfPrintView.
        If WhichForm.FormType = FormTypes.PrintForm Then
            CType(WhichForm, isfPrintView).ReportViewer.ShowFirstPage()
        Else
            Me.e.NavigatorButton = NavigatorButtons.TopBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Move
            _WhichForm.NavigatorEvents(Me.e)
        End If

    End Sub
    Private Sub Up_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Up_Command.Click
        If WhichForm.FormType = FormTypes.PrintForm Then
            CType(WhichForm, isfPrintView).ReportViewer.ShowPreviousPage()
        Else
            Me.e.NavigatorButton = NavigatorButtons.UpBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Move
            _WhichForm.NavigatorEvents(Me.e)
        End If
    End Sub
    Private Sub Down_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Down_Command.Click

        If WhichForm.FormType = FormTypes.PrintForm Then
            CType(WhichForm, isfPrintView).ReportViewer.ShowNextPage()
        Else
            Me.e.NavigatorButton = NavigatorButtons.DownBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Move
            _WhichForm.NavigatorEvents(Me.e)
        End If

    End Sub
    Private Sub Bottom_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Bottom_Command.Click

        If WhichForm.FormType = FormTypes.PrintForm Then
            CType(WhichForm, isfPrintView).ReportViewer.ShowLastPage()
        Else
            Me.e.NavigatorButton = NavigatorButtons.BottomBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Move
            _WhichForm.NavigatorEvents(Me.e)
        End If

    End Sub
    Private Sub Search_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Search_Command.Click
        Me.e.NavigatorButton = NavigatorButtons.SearchBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Search
        _WhichForm.NavigatorEvents(Me.e)
        ' Focus returns to the form so that keyboard input goes to its fields after the toolbar
        ' click.
        _WhichForm.Focus()
    End Sub
    Private Sub AddNew_Command_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles AddNew_Command.Click
        Me.e.NavigatorButton = NavigatorButtons.AddNewBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Edit
        _WhichForm.NavigatorEvents(Me.e)
        _WhichForm.Focus()
    End Sub
    Private Sub Modify_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Modify_Command.Click
        Me.e.NavigatorButton = NavigatorButtons.ModifyBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Edit
        _WhichForm.NavigatorEvents(Me.e)
        _WhichForm.Focus()
    End Sub
    Private Sub Delete_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Delete_Command.Click
        Me.e.NavigatorButton = NavigatorButtons.DeleteBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Edit
        _WhichForm.NavigatorEvents(Me.e)
    End Sub
    Private Sub Ok_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Ok_Command.Click
        ' OK dispatches by the form's own state: AddNew or Modify saves, and Search runs the seek.
        ' In any other state nothing is sent.
        If _WhichForm.FormState = FormStates.AddNew Or _WhichForm.FormState = FormStates.Modify Then
            Me.e.NavigatorButton = NavigatorButtons.SaveBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Edit
            _WhichForm.NavigatorEvents(Me.e)
        End If
        If _WhichForm.FormState = FormStates.Search Then
            Me.e.NavigatorButton = NavigatorButtons.SeekBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Search
            _WhichForm.NavigatorEvents(Me.e)

        End If
    End Sub
    Private Sub Cancel_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Cancel_Command.Click
        ' Cancel also covers SaveFailed, where it abandons the failed save. Search gets a separate
        ' cancel-search button.
        If _WhichForm.FormState = FormStates.AddNew Or _WhichForm.FormState = FormStates.Modify Or _
                _WhichForm.FormState = FormStates.SaveFailed Then
            Me.e.NavigatorButton = NavigatorButtons.CancelSaveBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Edit
            _WhichForm.NavigatorEvents(Me.e)
        End If
        If _WhichForm.FormState = FormStates.Search Then
            Me.e.NavigatorButton = NavigatorButtons.CancelSearchBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Search
            _WhichForm.NavigatorEvents(Me.e)
        End If

    End Sub
    Private Sub Paste_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Paste_Command.Click
        ' Paste is sent as a Close event with InsertBTN, not as an Edit event; the form's
        ' NavigatorEvents decides what follows.
        Me.e.NavigatorButton = NavigatorButtons.InsertBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Close
        _WhichForm.NavigatorEvents(Me.e)
    End Sub
    Private Sub Print_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Print_Command.Click
        ' The three print commands share the Print event type and differ only by button.
        Me.e.NavigatorButton = NavigatorButtons.PrintToPrinterBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Print
        _WhichForm.NavigatorEvents(Me.e)
    End Sub

    Private Sub PrintView_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles PrintView_Command.Click

        Me.e.NavigatorButton = NavigatorButtons.PrintViewBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Print
        _WhichForm.NavigatorEvents(Me.e)
    End Sub
    Private Sub SaveToFileCommand_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles SaveToFile_Command.Click
        Me.e.NavigatorButton = NavigatorButtons.PrintToFileBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Print
        _WhichForm.NavigatorEvents(Me.e)
    End Sub
    Private Sub Close_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles Close_Command.Click
        Me.e.NavigatorButton = NavigatorButtons.CloseBTN : Me.e.NavigatorEventType = NavigatorEventTypes.Close
        _WhichForm.NavigatorEvents(Me.e)
    End Sub
    ''' <summary>
    ''' A View ablak zommlási faktorának meghatározó, ezek a view mérete fölötti értékők.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub PageWith_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles PageWith_Command.Click

        ' Each zoom command passes its ZoomFactors value to the bound form's SetZoomFactor. The
        ' menu is visible only for print forms, as NavigatorState sets.
        WhichForm.SetZoomFactor(ZoomFactors.PageWith)

    End Sub
    Private Sub WholePage_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles WholePage_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.WholePage)

    End Sub
    Private Sub ZoomFactor400_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor400_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent400)

    End Sub
    Private Sub ZoomFactor300_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor300_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent300)

    End Sub
    Private Sub ZoomFactor200_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor200_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent200)

    End Sub
    Private Sub ZoomFactor150_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor150_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent150)

    End Sub
    Private Sub ZoomFactor100_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor100_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent100)

    End Sub
    Private Sub ZoomFactor75_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor75_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent75)

    End Sub
    Private Sub ZoomFactor50_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor50_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent50)

    End Sub
    Private Sub ZoomFactor25_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ZoomFactor25_Command.Click

        WhichForm.SetZoomFactor(ZoomFactors.Percent25)

    End Sub
    ''' <summary>
    ''' The framework's own screens that no calling form opens: error-mail settings, database
    ''' backup (both through their controls and FormBirth) and the .NET check dialog.
    ''' </summary>
    Private Sub ErrorMail_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles ErrorMail_Command.Click
        ' A new control is created for each click and given a Hashtable whose Cmd entry is Show.
        Dim args As New Hashtable
        args.Add("Cmd", "Show")
        Call New ErrorMailControl(Me).DoCommand(Me, args)
    End Sub
    Private Sub DBBackup_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles DBBackup_Command.Click
        Dim args As New Hashtable
        args.Add("Cmd", "Show")
        Call New DBBackupControl(Me).DoCommand(Me, args)
    End Sub
    ''' <summary>
    ''' isfFramework is a plain dialog, not a DataForm, so FormBirth cannot take it.
    ''' </summary>
    Private Sub NetCheck_Command_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles NetCheck_Command.Click
        ' Shown modally with this window as owner, outside the MDI child list and the navigator.
        Dim frmFramework As New isfFramework(False)
        frmFramework.ShowDialog(Me)
    End Sub
#End Region

End Class
