Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CaltaVik.Enums
Imports CaltaVik.EventArgs
''' <summary>
''' Base MDI child form for editing one parent table, with optional child tables and an AvailGrid.
''' The parent table and SetParentDataSource must be in place by the time _InitializeDataForm
''' handlers return, because DataFormLoad reads ParentView.Table right after raising it. From then
''' on the MainForm navigator drives the form through NavigatorEvents.
''' </summary>
Public Class DataForm
    Public Delegate Sub DeleteEventHandler(ByVal Sender As Object, ByVal e As DeleteEventArg)
    Public Delegate Sub FormStateChangedEventHandler(ByVal Sender As Object, ByVal e As FormStateChangedEventArg)
    Public Delegate Sub InsertEventHandler(ByVal Sender As Object, ByVal e As InsertEventArg)
    Public Delegate Sub PrintEventHandler(ByVal Sender As Object, ByVal e As PrintEventArg)
    Public Delegate Sub SaveEventHandler(ByVal Sender As Object, ByVal e As SaveEventArg)
    Public Delegate Sub ZoomFactorChangeEventHandler(ByVal Sender As Object, ByVal e As ZoomEventArg)

    Public Event _Step()
    Public Event _SearchCanceled()
    Public Event _BeforeSearch()
    Public Event _InitializeDataForm()
    Public Event _StepPos(ByVal NavigatorButton As NavigatorButtons)
    Public Event _PositonChanged()
    Public Event _NaviCloseButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Public Event _Canceled()
    ''' <summary>
    ''' Print requests raise _Print first, which can cancel. Then _Printing fires for the three
    ''' print buttons, and _Printed comes last.
    ''' </summary>
    Public Event _Print As PrintEventHandler
    Public Event _Printing As PrintEventHandler
    Public Event _Printed As PrintEventHandler
    Public Event _Cancel()
    Public Event _Modify()
    Public Event _AfterCommit()
    Public Event _AddNew()
    Public Event _ZoomFactorChange As ZoomFactorChangeEventHandler
    Public Event _FormStateChanged As FormStateChangedEventHandler
    ''' <summary>
    ''' A delete raises _Delete (which can cancel, ask for confirmation or choose the operation),
    ''' then _Deleting before the adapters write, then _Deleted after the changes are accepted.
    ''' </summary>
    Public Event _Deleted As DeleteEventHandler
    Public Event _Deleting As DeleteEventHandler
    Public Event _Copy As InsertEventHandler
    Public Event _Delete As DeleteEventHandler
    Public Event _Paste As InsertEventHandler
    Public Event Closing(ByVal sender As Object, ByVal e As CancelEventArgs)
    Public Event _BeforeModify(ByVal sender As Object, ByVal e As CancelEventArgs)
    Public Event _SaveSqlEx(ByVal sender As Object, ByVal e As SqlException)
    Public Event _PasteCheck As InsertEventHandler
    Public Event _Refresh As InsertEventHandler
    ''' <summary>
    ''' A save raises _Save before any transaction exists, _BeforeSaveing and _Saveing inside the
    ''' transaction (each can cancel and roll back), _AfterCommit after the commit, and _Saved last.
    ''' </summary>
    Public Event _Saved As SaveEventHandler
    Public Event _Save As SaveEventHandler
    Public Event _Saveing As SaveEventHandler
    Public Event _BeforeSaveing As SaveEventHandler

    ''' <summary>
    ''' The single connection used by every generated query and adapter call here; _Move, _Edit and
    ''' _Search close it in their Finally blocks on every path.
    ''' </summary>
    Protected Friend Connection As New SqlConnection(ConnectionString)
    ''' <summary>
    ''' While True, the ID setter reloads even an unchanged id, and a non-paged form loads its only
    ''' page. DataFormLoad clears it after a successful first setup, and Reload_ParentTable sets it
    ''' again.
    ''' </summary>
    Private FirstLoad As Boolean = True ' Ez a változó jelöli, hogy az aktuális dataform most töltődött be a memóriába
    Private _FormState As FormStates
    ''' <summary>
    ''' 0 means no record was requested, so DataFormLoad starts at TableStartPosition. -1 marks an
    ''' unsaved new record and -2 an open search. Otherwise it follows the current row's _UniId.
    ''' </summary>
    Protected Friend _ID As Integer = 0
    Private _FormType As FormTypes = FormTypes.DataFrom
    ''' <summary>
    ''' If CallForm is set and its base type is not named DataForm, DataForm_Closing invokes it
    ''' late-bound with an InsertEventArg.
    ''' </summary>
    Public CallForm As Object = Nothing
    Protected Friend SearchResult As New DataTable("Matches") ' A keresés eredményeit tartalmazó datatable
    Private _AvailGrid As AvailGrid
    Friend SearchResultFrm As SearchResultForm
    Private _TableStartPosition As StartPositions = StartPositions.First
    ''' <summary>
    ''' NavigatorEvents sets this just before closing, so DataForm_Closing can tell an InsertBTN
    ''' close from a CloseBTN close. A close started any other way sees the previous value.
    ''' </summary>
    Private NavigatorButton As NavigatorButtons = NavigatorButtons.CloseBTN ' Amelyik navigátor gombbal zártuk be az ablakot
    ''' <summary>
    ''' The id to return to when AddNew or a search is cancelled, or when a search finds nothing.
    ''' </summary>
    Private IdBack As Integer
    ''' <summary>
    ''' Snapshot is the default level for the save transaction; SQL Server only grants it when
    ''' snapshot isolation is enabled for the database.
    ''' </summary>
    Private _tranIsolationLevel As Data.IsolationLevel = System.Data.IsolationLevel.Snapshot
    Private ParentDataAdapter As SqlDataAdapter = Nothing
    ''' <summary>
    ''' These five arrays run in parallel, with one entry per AddChildDataSource call. Index 0 is
    ''' never filled, so every loop over them starts at 1.
    ''' </summary>
    Private ChildTables(0) As DataTable
    Private ChildDataAdapters(0) As SqlDataAdapter
    Private ParentColumns(0) As String
    Private ChildColumns(0) As String
    Private AutoSave(0) As Boolean
    ''' <summary>
    ''' Set by SetParentDataSource from the first parent column. All generated SQL names columns as
    ''' this prefix plus "_UniId", "_SysActive" or "_TechId".
    ''' </summary>
    Friend ColumnPrefix As String = ""
    ''' <summary>
    ''' When True, the AvailGrid is keyed by the prefix_TechId column instead of prefix_UniId.
    ''' </summary>
    Private TechId As Boolean = False
    ''' <summary>
    ''' When True, every generated existence, count, position and search query adds prefix_SysActive
    ''' = 1.
    ''' </summary>
    Protected Friend SysActive As Boolean = False
    Friend ParentTableSort As String
    Protected Friend ParentTableFilter As String
    ''' <summary>
    ''' Only SetPageing changes these two fields. On a non-paged form MaxRowsInPage stays 0, and the
    ''' CurrentPage setter and _Move rely on that.
    ''' </summary>
    Private Pageing As Boolean = False
    Private MaxRowsInPage As Integer = 0
    ''' <summary>
    ''' Starts at -1 so the first assignment of page 0 is not taken for "same page" and really fills
    ''' the table.
    ''' </summary>
    Private _CurrentPage As Integer = -1
    ''' <summary>
    ''' Both counters are recomputed from COUNT(*) in _Move and in the ID setter before they are
    ''' used.
    ''' </summary>
    Protected PageCounter As Integer = 0
    Protected RowCounter As Integer = 0
    ''' <summary>
    ''' Navigator permissions. SetNaviButtons writes them directly, while the Allow* properties also
    ''' switch the matching MainForm commands.
    ''' </summary>
    Friend _Steping As Boolean = True
    Friend _AddingNew As Boolean = False
    Friend _Modifying As Boolean = False
    Friend _Deleteing As Boolean = False
    Friend _Searching As Boolean = False
    Friend _PrintingPNL As Boolean = True
    Friend _Closing As Boolean = True

    ''' <summary>
    ''' Search column metadata, stored by InitSearch.
    ''' </summary>
    Friend ColumnName() As String
    Friend ColumnCaption() As String
    Friend ColumnLength() As Short

    Private _Log As Boolean = False
    Private _LogFields As String
    ''' <summary>
    ''' Up to three column names parsed from LogFields; their values in the current row go to
    ''' WriteToLog on save and delete.
    ''' </summary>
    Private LogField1 As String = ""
    Private LogField2 As String = ""
    Private LogField3 As String = ""

    Private _NoConfirmOnClose As Boolean = False

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    ''' <summary>
    ''' The id is only stored here. DataFormLoad opens it through the ID setter on first load.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal FormType As FormTypes)
        Me.New()
        Me.FormType = FormType
        Me._ID = ID
    End Sub
    ''' <summary>
    ''' The caller is kept so DataForm_Closing can hand results back to it.
    ''' </summary>
    Public Sub New(ByVal CallForm As Object, ByVal FormType As FormTypes)
        Me.New()
        Me.FormType = FormType
        Me.CallForm = CallForm
    End Sub

#Region "Data"
    Public WithEvents ParentTableCM As CurrencyManager = Nothing
    ' ParentDataAdapter-rel a szülő tábla tölthető fel, ParentSort-tal a szülő tábla rendezése állítható be, 
    ' ParentFilter-el a szülő tábla szűrése ,
    Protected Sub SetParentDataSource(ByVal DataAdapter As SqlDataAdapter, ByVal Sort As String, ByVal Filter As String)
        ' ParentView must already be bound to a table with at least two columns: the prefix comes
        ' from column 0 and column 1 decides the flags. For example, "Cus_UniId" gives the prefix
        ' "Cus". A second column "Cus_TechId" then sets both TechId and SysActive, and
        ' "Cus_SysActive" sets only SysActive.
        ParentDataAdapter = DataAdapter
        Dim Field1() As String = ParentView.Table.Columns(0).ColumnName.Split(CChar("_"))
        ColumnPrefix = Field1(0)
        Dim Field2 As String = ParentView.Table.Columns(1).ColumnName
        If Field2 = ColumnPrefix & "_TechId" Then
            TechId = True
            SysActive = True
        ElseIf Field2 = ColumnPrefix & "_SysActive" Then
            SysActive = True
        End If
        ' _UniId is always the last sort key, so the order is total, which GetRowPositon relies
        ' on. Examples: "" becomes "Cus_UniId", "Name DESC" becomes "Name DESC, Cus_UniId", and
        ' "Cus_UniId" stays as it is.
        If Sort <> ColumnPrefix & "_UniId" Then
            If Sort = "" Then
                Me.ParentTableSort = ColumnPrefix & "_UniId"
            Else
                Me.ParentTableSort = Sort & ", " & ColumnPrefix & "_UniId"
            End If
        Else
            Me.ParentTableSort = Sort
        End If
        ParentView.Sort = Me.ParentTableSort
        ' The filter is pasted as raw SQL after AND or WHERE in generated queries. Pass "" rather
        ' than Nothing, because its Length is read there.
        ParentTableFilter = Filter
        ' Commands still at the ADO.NET default of 30 seconds get DataAdapterTimeout; any other
        ' explicit timeout is left alone.
        If Not IsNothing(ParentDataAdapter.DeleteCommand) Then
            If ParentDataAdapter.DeleteCommand.CommandTimeout = 30 Then ParentDataAdapter.DeleteCommand.CommandTimeout = DataAdapterTimeout
        End If
        If Not IsNothing(ParentDataAdapter.InsertCommand) Then
            If ParentDataAdapter.InsertCommand.CommandTimeout = 30 Then ParentDataAdapter.InsertCommand.CommandTimeout = DataAdapterTimeout
        End If
        If Not IsNothing(ParentDataAdapter.SelectCommand) Then
            If ParentDataAdapter.SelectCommand.CommandTimeout = 30 Then ParentDataAdapter.SelectCommand.CommandTimeout = DataAdapterTimeout
        End If
        If Not IsNothing(ParentDataAdapter.UpdateCommand) Then
            If ParentDataAdapter.UpdateCommand.CommandTimeout = 30 Then ParentDataAdapter.UpdateCommand.CommandTimeout = DataAdapterTimeout
        End If
    End Sub
    ' A gyerek datatable-ek,dataadapter adható hozzá,
    ' ParentColumn-ba azo a paraméterek neveit kell befűzni, amikben a szülő id szerepel,
    ' ChildColumn-ba azokat az oszlopokat, amelyek összefüggésben vannak a szülő id-vel (ezzel épül fel a gyerek dataadaptor select command-ja)
    ' ha a program automtikusan frissíti a gyerek táblát akkor true különben 
    Protected Sub AddChildDataSource(ByVal DataTable As DataTable, ByVal DataAdapter As SqlDataAdapter, ByVal ParentColumn As String, ByVal ChildColumn As String, Optional ByVal AutoSave As Boolean = True)
        ' A missing table or adapter skips the registration silently.
        If IsNothing(DataTable) Then Exit Sub
        If IsNothing(DataAdapter) Then Exit Sub

        If Not IsNothing(DataAdapter.DeleteCommand) Then
            If DataAdapter.DeleteCommand.CommandTimeout = 30 Then DataAdapter.DeleteCommand.CommandTimeout = DataAdapterTimeout
        End If
        If Not IsNothing(DataAdapter.InsertCommand) Then
            If DataAdapter.InsertCommand.CommandTimeout = 30 Then DataAdapter.InsertCommand.CommandTimeout = DataAdapterTimeout
        End If
        If Not IsNothing(DataAdapter.SelectCommand) Then
            If DataAdapter.SelectCommand.CommandTimeout = 30 Then DataAdapter.SelectCommand.CommandTimeout = DataAdapterTimeout
        End If
        If Not IsNothing(DataAdapter.UpdateCommand) Then
            If DataAdapter.UpdateCommand.CommandTimeout = 30 Then DataAdapter.UpdateCommand.CommandTimeout = DataAdapterTimeout
        End If

        ' Each array grows by one and the new child goes in the last slot. On the first call the
        ' length goes from 1 to 2, so the first child lands at index 1.
        ReDim Preserve ChildTables(ChildTables.Length)
        ReDim Preserve ChildDataAdapters(ChildDataAdapters.Length)
        ReDim Preserve ParentColumns(ParentColumns.Length)
        ReDim Preserve ChildColumns(ChildColumns.Length)
        ReDim Preserve Me.AutoSave(Me.AutoSave.Length)

        ChildTables(ChildTables.Length - 1) = DataTable
        ChildDataAdapters(ChildDataAdapters.Length - 1) = DataAdapter
        ParentColumns(ParentColumns.Length - 1) = ParentColumn
        ChildColumns(ChildColumns.Length - 1) = ChildColumn
        Me.AutoSave(Me.AutoSave.Length - 1) = AutoSave
    End Sub
    ' Az asszisztens táblákba a parancs lekéréssel történik feltöltés
    Protected Sub AddAssistantView(ByVal CommandText As String, ByVal DataTable As DataTable, ByVal DefaultText As String, ByVal ColumnIndex As Integer)
        ' Rows come from CommandText, then a default row is added whose column 0 is 0, so that
        ' column must accept 0. AcceptChanges marks the default row Unchanged, so an adapter
        ' Update would not insert it.
        If CommandText <> "" Then ExecuteReader(CommandText, Connection, DataTable, False, Nothing, -1)
        ' Passing -1 as ColumnIndex adds no default row.
        If ColumnIndex <> -1 Then
            Dim Row As DataRow = DataTable.NewRow
            Row(0) = 0
            Row(ColumnIndex) = DefaultText
            DataTable.Rows.Add(Row)
            DataTable.AcceptChanges()
        End If
    End Sub
    Protected Sub AddAssistantView(ByVal CommandText As String, ByVal DataTable As DataTable, ByVal DefaultRow As DataRow)
        If CommandText <> "" Then ExecuteReader(CommandText, Connection, DataTable, False, Nothing, -1)
        If Not IsNothing(DefaultRow) Then
            ' The caller's DefaultRow is added as is, then accepted so it counts as Unchanged.
            DataTable.Rows.Add(DefaultRow)
            DataTable.AcceptChanges()
        End If
    End Sub
    Protected Sub AddAssistantView(ByVal CommandText As String, ByVal DataTable As DataTable, ByVal ParamArray Columns() As Object)
        If CommandText <> "" Then ExecuteReader(CommandText, Connection, DataTable, False, Nothing, -1)
        If IsNothing(Columns) Then
            Exit Sub
        End If
        ' Columns is read by table column position, so it needs at least as many values as the
        ' table has columns; extra values are ignored.
        Dim Row As DataRow = DataTable.NewRow
        For i As Integer = 0 To DataTable.Columns.Count - 1
            Row(i) = Columns(i)
        Next
        DataTable.Rows.Add(Row)
        DataTable.AcceptChanges()
    End Sub
    ''' <summary>
    ''' The Byte type limits a page to 1–255 rows. 0 leaves paging off, and nothing in this method
    ''' turns paging off again.
    ''' </summary>
    Protected Sub SetPageing(ByVal MaxRowsInPage As Byte)
        If MaxRowsInPage > 0 Then
            Pageing = True
            Me.MaxRowsInPage = MaxRowsInPage
        End If
    End Sub
#End Region
#Region "Navigátor"
    ''' <summary>
    ''' This overload only stores the flags and does not touch the MainForm commands, unlike the
    ''' Allow* setters.
    ''' </summary>
    Protected Sub SetNaviButtons(ByVal Steping As Boolean, ByVal AddingNew As Boolean, ByVal Modifying As Boolean, ByVal Deleting As Boolean, ByVal Searching As Boolean, ByVal Printing As Boolean, Optional ByVal Closing As Boolean = True)
        _Steping = Steping
        _AddingNew = AddingNew
        _Modifying = Modifying
        _Deleteing = Deleting
        _Searching = Searching
        _PrintingPNL = Printing
        _Closing = Closing
    End Sub
    ''' <summary>
    ''' This overload leaves _Closing unchanged and renames the MainForm delete command, so
    ''' MdiParent must be a MainForm.
    ''' </summary>
    Protected Sub SetNaviButtons(ByVal Steping As Boolean, ByVal AddingNew As Boolean, ByVal Modifying As Boolean, ByVal Deleting As Boolean, ByVal Searching As Boolean, ByVal Printing As Boolean, ByVal DeleteBTNCaption As String)
        _Steping = Steping
        _AddingNew = AddingNew
        _Modifying = Modifying
        _Deleteing = Deleting
        _Searching = Searching
        _PrintingPNL = Printing
        CType(MdiParent, MainForm).Delete_Command.Text = DeleteBTNCaption
    End Sub
    Public Property AllowStep() As Boolean
        Get
            Return _Steping
        End Get
        Set(ByVal Value As Boolean)
            ' All four stepping commands follow the single flag.
            _Steping = Value
            CType(MdiParent, MainForm).Top_Command.Enabled = Value
            CType(MdiParent, MainForm).Up_Command.Enabled = Value
            CType(MdiParent, MainForm).Down_Command.Enabled = Value
            CType(MdiParent, MainForm).Bottom_Command.Enabled = Value
        End Set
    End Property
    Public Property AllowAddNew() As Boolean
        Get
            Return _AddingNew
        End Get
        Set(ByVal Value As Boolean)
            _AddingNew = Value
            CType(MdiParent, MainForm).AddNew_Command.Enabled = Value
        End Set
    End Property
    Public Property AllowModify() As Boolean
        Get
            Return _Modifying
        End Get
        Set(ByVal Value As Boolean)
            _Modifying = Value
            CType(MdiParent, MainForm).Modify_Command.Enabled = Value
        End Set
    End Property
    Public Property AllowDelete() As Boolean
        Get
            Return _Deleteing
        End Get
        Set(ByVal Value As Boolean)
            _Deleteing = Value
            CType(MdiParent, MainForm).Delete_Command.Enabled = Value
        End Set
    End Property
    Public Property AllowSearch() As Boolean
        Get
            Return _Searching
        End Get
        Set(ByVal Value As Boolean)
            _Searching = Value
            CType(MdiParent, MainForm).Search_Command.Enabled = Value
        End Set
    End Property
    Public Property AllowPrint() As Boolean
        Get
            Return _PrintingPNL
        End Get
        Set(ByVal Value As Boolean)
            ' Printing, print preview and save-to-file are enabled together.
            _PrintingPNL = Value
            CType(MdiParent, MainForm).Print_Command.Enabled = Value
            CType(MdiParent, MainForm).PrintView_Command.Enabled = Value
            CType(MdiParent, MainForm).SaveToFile_Command.Enabled = Value
        End Set
    End Property
    Public Property AllowClose() As Boolean
        Get
            Return _Closing
        End Get
        Set(ByVal Value As Boolean)
            ' Only the flag changes; no MainForm command is tied to closing here.
            _Closing = Value
        End Set
    End Property
    Protected Sub InitSearch(ByVal ColumnCaption() As String, ByVal ColumnName() As String, ByVal ColumnLength() As Short)
        ' The arrays are stored by reference, so later changes to the caller's arrays show
        ' through.
        Me.ColumnCaption = ColumnCaption
        Me.ColumnName = ColumnName
        Me.ColumnLength = ColumnLength
    End Sub
    Public Property Log() As Boolean
        Get
            Return _Log
        End Get
        Set(ByVal Value As Boolean)
            _Log = Value
        End Set
    End Property
    Public Property NoConfirmOnClose() As Boolean
        Get
            Return _NoConfirmOnClose
        End Get
        Set(ByVal Value As Boolean)
            _NoConfirmOnClose = Value
        End Set
    End Property
    Public Property LogFields() As String
        Get
            Return _LogFields
        End Get
        Set(ByVal Value As String)
            _LogFields = Value
            ' Entries are split on commas and trimmed. For example, "Name, City" gives LogField1
            ' "Name", LogField2 "City" and LogField3 "". A fourth entry and beyond are ignored,
            ' and an empty value leaves all three empty.
            Select Case Value.Split(CChar(",")).Length
                Case 0
                    LogField1 = ""
                    LogField2 = ""
                    LogField3 = ""
                Case 1
                    LogField1 = Value.Split(CChar(","))(0).Trim
                    LogField2 = ""
                    LogField3 = ""
                Case 2
                    LogField1 = Value.Split(CChar(","))(0).Trim
                    LogField2 = Value.Split(CChar(","))(1).Trim
                    LogField3 = ""
                Case Is >= 3
                    LogField1 = Value.Split(CChar(","))(0).Trim
                    LogField2 = Value.Split(CChar(","))(1).Trim
                    LogField3 = Value.Split(CChar(","))(2).Trim
            End Select
        End Set
    End Property
    Public Property FormType() As FormTypes
        Get
            Return _FormType
        End Get
        Set(ByVal Value As FormTypes)
            _FormType = Value
        End Set
    End Property
    Protected Friend Property FormState() As FormStates
        Get
            Return _FormState
        End Get
        Set(ByVal Value As FormStates)
            ' The setter first opens or locks the controls for the target state, then records it,
            ' mirrors it into MainForm.NavigatorState, and raises _FormStateChanged unless the
            ' previous state was EditChildTable.
            Dim FormStateBack As FormStates
            Select Case Value
                Case FormStates.Browse
                    ' Only leaving Search resumes the binding that entering Search suspended. Any
                    ' other way into Browse just locks the input controls and makes the grid
                    ' read-only.
                    If _FormState = FormStates.Search Then
                        OpenCloseInput(Me, False, "SEARCH", "CONTROL")
                        ParentTableCM.ResumeBinding()
                        ParentTableCM.Refresh() ' Mono's ResumeBinding does not push the current row back into the controls
                    Else
                        OpenCloseInput(Me, False, "INPUT", "CONTROL")
                        If Not IsNothing(_AvailGrid) Then
                            _AvailGrid.ReadOnly = True
                        End If
                    End If
                Case FormStates.AddNew
                    OpenCloseInput(Me, True, "INPUT", "CONTROL")
                    If Not IsNothing(_AvailGrid) Then
                        _AvailGrid.ReadOnly = False
                    End If
                Case FormStates.Modify
                    OpenCloseInput(Me, True, "INPUT", "CONTROL")
                    If Not IsNothing(_AvailGrid) Then
                        _AvailGrid.ReadOnly = False
                    End If
                ' Delete changes no controls; the state is only recorded and broadcast.
                Case FormStates.Delete
                Case FormStates.Search
                    ' _BeforeSearch fires while binding is still live, so handlers see the current
                    ' row. After SuspendBinding, criteria typed into the bound controls no longer
                    ' reach the data row.
                    RaiseEvent _BeforeSearch()
                    Me.BindingContext.Item(ParentView).SuspendBinding()
                    OpenCloseInput(Me, True, "SEARCH", "CONTROL")
                    If Not IsNothing(_AvailGrid) Then
                        _AvailGrid.ReadOnly = True
                    End If
                    Me.Focus()
                ' NoData also empties the grid so no rows of a previous record stay visible.
                Case FormStates.NoData
                    OpenCloseInput(Me, False, "INPUT", "CONTROL")
                    If Not IsNothing(_AvailGrid) Then
                        _AvailGrid.ReadOnly = True
                        _AvailGrid.ClearData()
                    End If
                Case FormStates.ConnectionLost
                    OpenCloseInput(Me, False, "INPUT", "CONTROL")
                Case FormStates.SaveFailed
                    OpenCloseInput(Me, False, "INPUT", "CONTROL")
            End Select
            FormStateBack = _FormState
            _FormState = Value
            CType(MdiParent, MainForm).NavigatorState = Value
            If Not FormStateBack = FormStates.EditChildTable Then
                Dim e As New FormStateChangedEventArg(Value)
                RaiseEvent _FormStateChanged(Me, e)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Loads one page into the parent table. In non-paged mode, page 0 means the whole table.
    ''' </summary>
    Protected Friend Property CurrentPage() As Integer
        Get
            Return _CurrentPage
        End Get
        Set(ByVal Value As Integer)
            ' Re-requesting the current page is handled specially. With MaxRowsInPage 10 and 10
            ' rows showing, nothing is reloaded. With 11 rows, for example after AddNew, the last
            ' row is dropped and the page reloads. With 7 rows it simply reloads.
            If Value = _CurrentPage Then
                Select Case MaxRowsInPage
                    Case Is < ParentTableCM.Count
                        ParentTableCM.RemoveAt(ParentTableCM.Count - 1)
                        ParentView.Table.AcceptChanges()
                    Case ParentTableCM.Count
                        Exit Property
                End Select
            End If
            _CurrentPage = Value
            ClearDataSet()
            If Pageing = True Then
                ' On a paged form the SELECT command must declare @MaxRowsInPage and @CurrentPage.
                ParentDataAdapter.SelectCommand.Parameters("@MaxRowsInPage").Value = Me.MaxRowsInPage
                ParentDataAdapter.SelectCommand.Parameters("@CurrentPage").Value = Me._CurrentPage
            End If
            ParentDataAdapter.Fill(Me.ParentView.Table)
            ' Browse is forced, and PositionChanged is called directly, so child tables and the
            ' grid follow the newly filled rows even when the position number did not change.
            Me.FormState = FormStates.Browse
            PositionChanged(Me, System.EventArgs.Empty)
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal Value As Integer)
            ' Zero and negative ids are ignored. An unchanged id is skipped except during first
            ' load.
            If Value <= 0 Then Exit Property
            If _ID = Value And Not FirstLoad Then Exit Property
            _ID = Value
            ' The existence check applies SysActive and the filter, so a record hidden by them is
            ' rejected. _ID already holds the rejected value. If no row is current, the form falls
            ' back to the first record.
            If CBool(ExecuteScalar("IF EXISTS(SELECT * FROM " & ParentView.Table.TableName & " WHERE " & ColumnPrefix & "_UniId = " & Value.ToString & CStr(IIf(SysActive, " AND " & ColumnPrefix & "_SysActive = 1", "")) & CStr(IIf(ParentTableFilter.Length > 0, " AND " & ParentTableFilter, "")) & ") SELECT 'TRUE' ELSE SELECT 'FALSE'", Connection, False)) = False Then
                If ParentTableCM.Position = -1 Then
                    _Move(NavigatorButtons.TopBTN)
                End If
                Exit Property
            End If
            If Pageing Then
                ' For example, with 25 rows and 10 per page, 25 \ 10 = 2 plus a remainder gives 3
                ' pages. An overall position of 23 then loads page 2 and sets in-page position 3.
                Dim OveralPosition As Integer = GetRowPositon()
                ' Builds the WHERE part from whichever of SysActive and the filter apply. With
                ' both, it reads " WHERE X_SysActive = 1 AND filter". With one, only that part
                ' follows WHERE. With neither, there is no WHERE.
                RowCounter = CInt(ExecuteScalar("SELECT COUNT(*) FROM " & ParentView.Table.TableName & CStr(IIf((SysActive And ParentTableFilter.Length > 0), " WHERE " & ColumnPrefix & "_SysActive = 1 AND " & ParentTableFilter, CStr(IIf(SysActive Or ParentTableFilter.Length > 0, CStr(IIf(SysActive, " WHERE " & ColumnPrefix & "_SysActive = 1", " WHERE " & ParentTableFilter)), "")))), Connection, False))
                PageCounter = RowCounter \ MaxRowsInPage

                If RowCounter Mod MaxRowsInPage <> 0 Then
                    PageCounter += 1
                End If
                CurrentPage = OveralPosition \ MaxRowsInPage
                ParentTableCM.Position = OveralPosition - _CurrentPage * MaxRowsInPage
            Else
                Dim OveralPosition As Integer = GetRowPositon()
                ' Without paging, the whole table is loaded once at first load, and later calls
                ' only move the position.
                If FirstLoad Then
                    CurrentPage = 0
                End If
                ParentTableCM.Position = OveralPosition

            End If
        End Set
    End Property
    Public Property AvailGrid() As AvailGrid
        Get
            Return _AvailGrid
        End Get
        Set(ByVal Value As AvailGrid)
            _AvailGrid = Value
            ' The grid gets a back-reference to this form.
            _AvailGrid.ParentDataForm = Me
        End Set
    End Property
    Public Property TableStartPosition() As StartPositions
        Get
            Return _TableStartPosition
        End Get
        Set(ByVal Value As StartPositions)
            _TableStartPosition = Value
        End Set
    End Property
    Public Property TranIsolationLevel() As System.Data.IsolationLevel
        Get
            Return _tranIsolationLevel
        End Get
        Set(ByVal Value As System.Data.IsolationLevel)
            _tranIsolationLevel = Value
        End Set
    End Property
    ''' <summary>
    ''' Entry point for MainForm navigator commands, dispatched by event type.
    ''' </summary>
    Public Sub NavigatorEvents(ByVal e As NavigatorEventTypeEventArg)
        Dim _e As System.ComponentModel.CancelEventArgs
        Select Case e.NavigatorEventType
            Case NavigatorEventTypes.Move
                _Move(e.NavigatorButton)
            Case NavigatorEventTypes.Edit
                _Edit(e.NavigatorButton)
            Case NavigatorEventTypes.Search
                _Search(e.NavigatorButton)
            Case NavigatorEventTypes.Print
                _Printer(e.NavigatorButton)
            Case NavigatorEventTypes.Close
                ' Handlers of _NaviCloseButtonClick can veto the close. Otherwise the button is
                ' remembered for DataForm_Closing.
                _e = New CancelEventArgs
                RaiseEvent _NaviCloseButtonClick(Me, _e)
                If Not _e.Cancel Then
                    NavigatorButton = e.NavigatorButton
                    Me.Close()
                End If
        End Select
        ' The shared argument is reset to Move/TopBTN after every dispatch.
        e.NavigatorButton = NavigatorButtons.TopBTN
        e.NavigatorEventType = NavigatorEventTypes.Move
    End Sub
    Friend Sub SetZoomFactor(ByVal ZoomFactor As ZoomFactors)
        Dim e As New ZoomEventArg(ZoomFactor)
        RaiseEvent _ZoomFactorChange(Me, e)
    End Sub
    ' Listázáskor mozgatja a rekord pointert, Többoldalas esetén ugrik az oldalak között is
    Public Sub _Move(ByVal NavigatorButton As NavigatorButtons)
        Try
            ' With paging on, the page count is recounted from the database first, so page limits
            ' reflect its current row count.
            If Pageing Then
                RowCounter = CInt(ExecuteScalar("SELECT COUNT(*) FROM " & ParentView.Table.TableName & CStr(IIf((SysActive And ParentTableFilter.Length > 0), " WHERE " & ColumnPrefix & "_SysActive = 1 AND " & ParentTableFilter, CStr(IIf(SysActive Or ParentTableFilter.Length > 0, CStr(IIf(SysActive, " WHERE " & ColumnPrefix & "_SysActive = 1", " WHERE " & ParentTableFilter)), "")))), Connection, False))
                PageCounter = RowCounter \ MaxRowsInPage
                If RowCounter Mod MaxRowsInPage <> 0 Then
                    PageCounter += 1
                End If
            End If
            Select Case NavigatorButton
                Case NavigatorButtons.TopBTN
                    If Pageing Then CurrentPage = 0
                    ParentTableCM.Position = 0
                Case NavigatorButtons.UpBTN
                    ' Without paging it always steps back one row. With paging, at row 0 of page 3
                    ' it loads page 2 and selects its last row; on page 0 nothing happens.
                    If ParentTableCM.Position > 0 Or Pageing = False Then
                        ParentTableCM.Position -= 1
                    ElseIf _CurrentPage > 0 Then
                        CurrentPage -= 1
                        ParentTableCM.Position = ParentView.Count - 1
                    End If
                Case NavigatorButtons.DownBTN
                    ' With 10 rows per page, position 9 on page 0 of 3 loads page 1. On the last
                    ' page nothing happens.
                    If ParentTableCM.Position < MaxRowsInPage - 1 Or Pageing = False Then
                        ParentTableCM.Position += 1
                    ElseIf _CurrentPage < PageCounter - 1 Then
                        CurrentPage += 1
                    End If
                Case NavigatorButtons.BottomBTN
                    ' The last page is page PageCounter - 1, or 0 when the count is empty; then
                    ' the last row is selected.
                    If Pageing Then CurrentPage = CInt(IIf(PageCounter > 0, PageCounter - 1, 0))
                    If ParentTableCM.Position <> ParentView.Count - 1 Then
                        ParentTableCM.Position = ParentView.Count - 1
                    End If
            End Select
            ' _Step and _StepPos are only raised when no exception occurred.
            RaiseEvent _Step()
            RaiseEvent _StepPos(NavigatorButton)
        Catch ex As SqlException
            ' A database error empties the loaded data and puts the form into SaveFailed.
            ClearDataSet()
            FormState = FormStates.SaveFailed
            Globals.Log(ex, "Hálózati hiba!", Me.Text)
        Catch ex As Exception
            Globals.Log(ex, "Váratlan hiba történt!", Me.Text)
        Finally
            Connection.Close()
        End Try
    End Sub
    Private Sub _Edit(ByVal NavigatorButton As NavigatorButtons)
        Dim Transaction As SqlTransaction = Nothing
        Try
            Select Case NavigatorButton
                Case NavigatorButtons.AddNewBTN
                    If Not IsNothing(ChildDataAdapters) Then
                        For i As Byte = 1 To ChildDataAdapters.Length - 1
                            ' Child rows of the previous record are cleared so the new record
                            ' starts with none.
                            ChildTables(i).Rows.Clear()
                        Next
                    End If
                    If Not IsNothing(_AvailGrid) Then
                        _AvailGrid.ClearData()
                    End If
                    ' The state is switched before AddNew so the inputs are open. EndCurrentEdit
                    ' first commits any pending edit of the current row.
                    FormState = FormStates.AddNew
                    ParentTableCM.EndCurrentEdit()
                    ParentTableCM.AddNew()
                    ' The current id is saved for a cancel, and -1 marks the record as new.
                    IdBack = ID
                    _ID = -1
                    RaiseEvent _AddNew()
                Case NavigatorButtons.ModifyBTN
                    Dim _e As New CancelEventArgs(False)
                    ' A _BeforeModify handler can set Cancel to keep the form in its current
                    ' state.
                    RaiseEvent _BeforeModify(Me, _e)
                    If _e.Cancel Then Exit Sub
                    FormState = FormStates.Modify
                    RaiseEvent _Modify()
                Case NavigatorButtons.DeleteBTN
                    Dim OperationArg As DeleteEventArg
                    ' The id and log values are read before the row may be removed, because they
                    ' cannot be read from it afterwards.
                    Dim ID As Integer = CInt(ParentTableCM.Current.Item(0))
                    Dim LogFieldValue1 As String = GetFieldValue(LogField1)
                    Dim LogFieldValue2 As String = GetFieldValue(LogField2)
                    Dim LogFieldValue3 As String = GetFieldValue(LogField3)
                    ' A _Delete handler may set Cancel, a ConfirmMessage and the Operation. An
                    ' empty message means no prompt.
                    OperationArg = New DeleteEventArg(False, "")
                    RaiseEvent _Delete(Me, OperationArg)
                    If OperationArg.Cancel Then Exit Sub
                    If OperationArg.ConfirmMessage <> "" Then
                        If MsgBox(OperationArg.ConfirmMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.No Then
                            ' Answering No also rejects any changes a _Delete handler made to the
                            ' parent table.
                            ParentView.Table.RejectChanges()
                            Exit Sub
                        End If
                    End If
                    FormState = FormStates.Delete
                    ' Delete removes the current row. Update only commits the current edit, so the
                    ' adapter writes whatever the handlers changed. The adapters run for any
                    ' operation.
                    Select Case OperationArg.Operation
                        Case OperationTypes.Delete
                            ParentTableCM.RemoveAt(ParentTableCM.Position)
                        Case OperationTypes.Update
                            ParentTableCM.EndCurrentEdit()
                    End Select
                    RaiseEvent _Deleting(Me, OperationArg)
                    ' No transaction is used here. The parent is written first, then each child
                    ' table with its own adapter commands.
                    ParentDataAdapter.Update(ParentView.Table)
                    If Not IsNothing(ChildDataAdapters) Then
                        For i As Byte = 1 To ChildDataAdapters.Length - 1
                            ChildDataAdapters(i).Update(ChildTables(i))
                        Next
                    End If
                    ParentView.Table.DataSet.AcceptChanges()
                    ' After a real delete the current page is reloaded through the CurrentPage
                    ' setter.
                    If OperationArg.Operation = OperationTypes.Delete Then CurrentPage = _CurrentPage
                    If _Log Then
                        ' Logged with id 40 and the values captured before the delete.
                        WriteToLog(40, Me.Name, ID.ToString, LogFieldValue1, LogFieldValue2, LogFieldValue3, Nothing)
                    End If
                    RaiseEvent _Deleted(Me, OperationArg)
                    FormState = FormStates.Browse
                Case NavigatorButtons.SaveBTN
                    Dim SaveArgs As New SaveEventArg(False, Nothing)
                    ' Focus is moved to a hidden textbox first, so the control being edited loses
                    ' focus before _Save handlers run.
                    LostFocus_BugFix()
                    RaiseEvent _Save(Me, SaveArgs)
                    ' A cancel here exits before any connection or transaction is opened.
                    If SaveArgs.Cancel Then Exit Sub ' nem sikerült az elso valuechanged event-ben a validálás
                    If Connection.State <> ConnectionState.Open Then Connection.Open()
                    ' The connection stays open until the Finally block, which closes it even
                    ' after a commit.
                    Transaction = Connection.BeginTransaction(_tranIsolationLevel, "Save")
                    SaveArgs.Transaction = Transaction
                    ' _BeforeSaveing handlers receive the transaction and can work inside it
                    ' before the parent row is written.
                    RaiseEvent _BeforeSaveing(Me, SaveArgs)        ' a programozó elkészítheti előre az [ID] mezot, ha az az azonositó
                    If SaveArgs.Cancel Then 'valaki beírt egy nem létező értéket, így a lehetősége adott az ide kattintva helyrehozni a hibát
                        Transaction.Rollback()
                        Exit Sub
                    End If
                    ' EndCurrentEdit pushes the bound control values into the row. Only the
                    ' parent's insert and update commands are enlisted in the transaction here.
                    ParentTableCM.EndCurrentEdit()
                    If Not IsNothing(ParentDataAdapter.InsertCommand) Then ParentDataAdapter.InsertCommand.Transaction = Transaction
                    If Not IsNothing(ParentDataAdapter.UpdateCommand) Then ParentDataAdapter.UpdateCommand.Transaction = Transaction
                    ParentDataAdapter.Update(ParentView.Table)   'Az újonne felvitt rekord, ezután automatikusan a sor elejére kerül!
                    If Not IsNothing(ChildDataAdapters) Then
                        ' Every Added child row gets the current parent row's ParentColumns(i)
                        ' value after the parent Update, copied into its ChildColumns(i). This
                        ' links new children to a freshly inserted parent.
                        For i As Short = 1 To ChildTables.Length - 1
                            For j As Short = 0 To ChildTables(i).Rows.Count - 1
                                If ChildTables(i).Rows(j).RowState = DataRowState.Added Then
                                    ChildTables(i).Rows(j).BeginEdit()
                                    ChildTables(i).Rows(j)(ChildColumns(i)) = ParentTableCM.Current(ParentColumns(i))
                                    ChildTables(i).Rows(j).EndEdit()
                                End If
                            Next
                            ' Children registered with AutoSave False still get the parent key
                            ' copied, but are not written here.
                            If AutoSave(i) Then    ' Ha esetleg a szülo adattáblába fölfútt rekord automatikusan változtatja a gyerek adattábla érétkeit,
                                If Not IsNothing(ChildDataAdapters(i).InsertCommand) Then ChildDataAdapters(i).InsertCommand.Transaction = Transaction
                                If Not IsNothing(ChildDataAdapters(i).UpdateCommand) Then ChildDataAdapters(i).UpdateCommand.Transaction = Transaction
                                If Not IsNothing(ChildDataAdapters(i).DeleteCommand) Then ChildDataAdapters(i).DeleteCommand.Transaction = Transaction
                                ChildDataAdapters(i).Update(ChildTables(i))
                            End If
                        Next
                    End If
                    ' The grid is keyed by TechId or UniId, as detected in SetParentDataSource,
                    ' and written inside the same transaction.
                    If Not IsNothing(_AvailGrid) Then
                        If TechId Then
                            _AvailGrid.ForeignId = CInt(ParentTableCM.Current.Item(ColumnPrefix & "_TechId"))
                        Else
                            _AvailGrid.ForeignId = CInt(ParentTableCM.Current.Item(ColumnPrefix & "_UniId"))
                        End If
                        _AvailGrid.UpdateData()
                    End If
                    RaiseEvent _Saveing(Me, SaveArgs)
                    ' _Saveing is the last veto; it rolls back everything written so far.
                    If SaveArgs.Cancel Then
                        Transaction.Rollback()
                        Exit Sub 'Ha nem sikerült menteni a programozó történetesen kódból hívta meg a mentést, 
                    End If       ' ezért volt atranzakciós hiba, ezért nem akarja érvényesiteni a változtatásokat
                    Transaction.Commit()
                    ' Clearing the reference keeps the Catch blocks from rolling back a
                    ' transaction that is already committed.
                    Transaction = Nothing
                    RaiseEvent _AfterCommit()
                    ' Rows only become Unchanged after a successful commit. If anything fails
                    ' earlier, the changes stay pending in the DataSet.
                    ParentView.Table.DataSet.AcceptChanges() ' Elfogadom adattáblába került összes változást
                    If _Log Then
                        ' FormState is still AddNew or Modify at this point, so a new record logs
                        ' 38 and a modified one 39.
                        Dim DataLogId As Integer = CInt(IIf(FormState = FormStates.AddNew, 38, 39))
                        WriteToLog(DataLogId, Me.Name, ParentTableCM.Current.Item(0).ToString, GetFieldValue(LogField1), GetFieldValue(LogField2), GetFieldValue(LogField3), Nothing)
                    End If
                    If Not SaveArgs.Cancel Then
                        ' Whether this was a new record is read before the state switches to
                        ' Browse.
                        Dim WasAddNew As Boolean = (_FormState = FormStates.AddNew)
                        FormState = FormStates.Browse ' Visszaállitom a formstate-et
                        ' On a one-row page the saved new row sits next to the old row, so row 0
                        ' (the old one) is removed to keep a single row.
                        If MaxRowsInPage = 1 And WasAddNew Then
                            ParentTableCM.RemoveAt(0)
                            ParentView.Table.AcceptChanges()
                        End If
                        ' After AddNew, _ID is -1, so the setter moves to the saved record. After
                        ' Modify the id is unchanged and the setter exits at once, staying on the
                        ' current row.
                        ID = CInt(ParentTableCM.Current.Item(ColumnPrefix & "_UniId"))    ' Generáltatom a legutolsó [ID]-t 
                    End If
                    RaiseEvent _Saved(Me, SaveArgs)
                Case NavigatorButtons.CancelSaveBTN
                    ' _Cancel fires before anything is reverted, so handlers still see the edited
                    ' values.
                    RaiseEvent _Cancel()
                    Dim FormStateBackup As FormStates = FormState
                    FormState = FormStates.Browse
                    If Not IsNothing(ParentTableCM) Then
                        ' CancelCurrentEdit drops the row added by AddNew. RejectChanges then
                        ' reverts every table in the parent's DataSet, including child rows.
                        ParentTableCM.CancelCurrentEdit()
                        ParentView.Table.DataSet.RejectChanges()
                        If Not IsNothing(_AvailGrid) Then
                            _AvailGrid.RejectChanges()
                        End If
                        If FormStateBackup = FormStates.AddNew Then
                            ' Only a cancelled AddNew jumps back to the record shown before it.
                            ID = IdBack
                        End If
                    End If
                    RaiseEvent _Canceled()
            End Select
        Catch ex As SqlException
            ' SQL Server gives user-defined errors numbers of 50000 and above. For those, the data
            ' stays loaded and _SaveSqlEx handlers decide what to show. Any other SQL error
            ' empties the data and marks the save as failed.
            If ex.Number >= 50000 Then
                If Not Transaction Is Nothing Then Transaction.Rollback()
                RaiseEvent _SaveSqlEx(Me, ex)
            Else
                If Not Transaction Is Nothing Then Transaction.Rollback()
                ClearDataSet()
                FormState = FormStates.SaveFailed
                Globals.Log(ex, "Hálózati hiba!", Me.Text)
            End If
        Catch ex As Exception
            If Not Transaction Is Nothing Then Transaction.Rollback()
            Globals.Log(ex, "Váratlan hiba történt!", Me.Text)
        Finally
            Connection.Close()
        End Try
    End Sub
    ' Ez a sub visszaállitja a fókuszt az alapértelmezett textbox-ra, ha az utolsó textboxon volt a fókusz
    ' Ezzel elkerülve a bug-ot, amikor is az utolsó textbox lostfocus esetén nem aktiválódott a invalidated event, így a
    ' itt sem hajtódott végre a check. Ez a sub az invalidated event utáran keletkezik, mivel a lostfocustb bugos eleméről mindig a 
    ' normál elemre ugrik
    Protected Sub LostFocus_BugFix()
        ' An invisible form cannot take focus, so nothing is done.
        If Visible = False Then Exit Sub
        LostFocusTB.Visible = True
        ' The textbox is shown and enabled only for the moment it holds the focus.
        LostFocusTB.Enabled = True ' Ha 2 textbox-on is megtörtént már a hiba akkor már ez a bug nem fog elofordulni
        LostFocusTB.Focus()          ' Asszem az error provider által okozott bug volt az eddig.
        Try
            ' Number / 0 is floating division and gives Infinity, and CInt of that throws. So the
            ' Catch always runs and writes fixed text into the focused textbox.
            Dim Number As Integer = 1
            Number = CInt(Number / 0)
        Catch ex As Exception
            LostFocusTB.Text = "BUGFIX"
        End Try
        ' The textbox is hidden again, and the focus leaves it with it.
        LostFocusTB.Enabled = False
        LostFocusTB.Visible = False
    End Sub
    ' Kórdésrekeresés és a keresés elvetése valósitható meg
    Private Sub _Search(ByVal NavigatorButton As NavigatorButtons)  'Keresés parancspanelbol lehetseges esemenyek
        Try
            Select Case NavigatorButton
                Case NavigatorButtons.SearchBTN
                    ' The shown id is kept for a cancel or an empty result, and -2 marks the open
                    ' search.
                    IdBack = ID
                    _ID = -2
                    FormState = FormStates.Search
                Case NavigatorButtons.SeekBTN
                    Dim Params As New List(Of SqlClient.SqlParameter)
                    ' GenCmd builds the criteria from the search controls and fills Params with
                    ' their values.
                    Dim Criteria As String = GenCmd(Me, Params)
                    If Criteria <> "" Then
                        ' The first character is dropped and every comma becomes " AND", so a
                        ' comma inside a criterion would be replaced as well.
                        Criteria = Strings.Right(Criteria, Criteria.Length - 1)
                        Criteria = "SELECT * FROM " & ParentView.Table.TableName & " WHERE" & Criteria.Replace(",", " AND")
                        ' The same SysActive and filter restrictions as browsing apply, and
                        ' results follow the browse sort.
                        Criteria &= CStr(IIf(SysActive, " AND " & ColumnPrefix & "_SysActive = 1", "")) & CStr(IIf((ParentTableFilter.Length > 0), " AND " & ParentTableFilter, "")) & " ORDER BY " & CStr(IIf((ParentTableSort.Length > 0), ParentTableSort, ColumnPrefix & "_UniId"))   ' hogy alapértelmezett sort-al rendezze a találatokat

                        SearchResult.Rows.Clear()
                        ExecuteReader(Criteria, Connection, SearchResult, False, Nothing, -1, Params)
                        ' Browse is restored before ID is set, so binding is live again when the
                        ' found row is selected.
                        FormState = FormStates.Browse
                        Select Case SearchResult.Rows.Count
                            Case 0
                                ' With no match, the record shown before the search is reopened.
                                ID = IdBack
                                MsgBox("A keresésnek nincs eredménye!", MsgBoxStyle.Information, Me.Name)
                            Case 1
                                ID = CInt(SearchResult.Rows(0)(ColumnPrefix & "_UniId"))
                            Case Is > 1
                                ' With several matches, the first is opened and a SearchResultForm
                                ' is handed to the MDI parent's FormBirth, late-bound.
                                ID = CInt(SearchResult.Rows(0)(ColumnPrefix & "_UniId"))
                                SearchResultFrm = New SearchResultForm(Me)
                                CObj(MdiParent).FormBirth(SearchResultFrm, Nothing)
                        End Select
                        FormState = FormStates.Browse
                    Else
                        MsgBox("Kérem adjon meg legalább egy keresési feltételt!", MsgBoxStyle.Information, Me.Name)
                    End If
                Case NavigatorButtons.CancelSearchBTN
                    ' The state goes back to Browse first so binding resumes, then the previous
                    ' record is reloaded.
                    FormState = FormStates.Browse
                    ID = IdBack
                    RaiseEvent _SearchCanceled()
            End Select
        Catch ex As SqlException
            ClearDataSet()
            FormState = FormStates.SaveFailed
            Globals.Log(ex, "Hálózati hiba!", Me.Text)
        Catch ex As Exception
            Globals.Log(ex, "Váratlan hiba történt!", Me.Text)
        Finally
            Connection.Close()
        End Try
    End Sub
    Private Sub _Printer(ByVal NavigatorButton As NavigatorButtons)
        ' The argument starts uncancelled and carries the pressed button.
        Dim e As New PrintEventArg(False, NavigatorButton)
        RaiseEvent _Print(Me, e)
        If e.Cancel Then Exit Sub
        Select Case NavigatorButton
            Case NavigatorButtons.PrintToFileBTN
                RaiseEvent _Printing(Me, e)
            Case NavigatorButtons.PrintToPrinterBTN
                RaiseEvent _Printing(Me, e)
            Case NavigatorButtons.PrintViewBTN
                RaiseEvent _Printing(Me, e)
        End Select
        ' _Printed fires for every request that was not cancelled, including buttons outside the
        ' three cases above.
        RaiseEvent _Printed(Me, e)
    End Sub
#End Region
    'Ez az esemény ha van CallForm magáb ólesz az utolsó esemény ahova xubMenu-k írásával kell figyelmetetessegembe venni mindn becsukást
    'Ha nics Callform akkor pedig van form_Closing-ja minden formnak mert az minta
    Protected Sub DataForm_Closing(ByVal sender As Object, ByVal _e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Only AddNew and Modify ask for confirmation, and NoConfirmOnClose turns the question
        ' off.
        If _NoConfirmOnClose = False AndAlso (FormState = FormStates.AddNew Or FormState = FormStates.Modify) Then
            If MsgBox("Nem mentette a módosításokat. Biztosan bezárja az ablakot?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.No Then
                _e.Cancel = True
                Exit Sub
            End If
        End If
        Dim e As New CancelEventArgs
        ' Handlers of the Closing event can veto the close after the unsaved-changes question.
        RaiseEvent Closing(Me, e)
        If e.Cancel Then 'Ez a felüldefiniálási lehetősége a closingnak
            _e.Cancel = True
            Exit Sub
        End If
        ' NavigatorButton holds the button NavigatorEvents stored before calling Close.
        Select Case NavigatorButton
            Case NavigatorButtons.InsertBTN
                LostFocus_BugFix()
                ' The current row and grid are handed to _Copy handlers and then to the caller.
                Dim InsertArg As New InsertEventArg(False, CType(ParentTableCM.Current, System.Data.DataRowView), _AvailGrid, False)
                RaiseEvent _Copy(Me, InsertArg)
                'Ez a sor miatt múködik, ha nem szálbiztosak amit csinálsz!!!
                If Not CallForm.GetType.BaseType.Name = "DataForm" Then
                    CallForm.Invoke(Me, InsertArg)
                    _e.Cancel = InsertArg.Cancel
                    InsertArg.DataRowView = Nothing
                End If
            Case NavigatorButtons.CloseBTN
                If CallForm IsNot Nothing Then
                    If Not CallForm.GetType.BaseType.Name = "DataForm" Then
                        ' A plain close sends the caller an argument with no row and no grid.
                        Dim PasteArgs As New InsertEventArg(False, Nothing, Nothing, True)
                        CallForm.Invoke(Me, PasteArgs)
                    Else
                        ' A DataForm caller is only shown again, with a warning.
                        CallForm.Show()
                        MsgBox("Ne állítsd be a CallForm-ot, mert így nem frissít vissza!", MsgBoxStyle.Exclamation, Me.Name)
                    End If
                End If
        End Select
        If Not _e.Cancel Then
            ' After a successful close, an open search result form is closed too, and the form is
            ' removed from MainForm.
            If Not IsNothing(SearchResultFrm) Then SearchResultFrm.Close()
            CType(MdiParent, MainForm).FormDeath(Me)
        End If
    End Sub
    Private Sub DataForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' A full collection is forced and finalizers are awaited after each close.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    Friend Sub Pasted(ByVal Sender As Object, ByVal e As InsertEventArg)
        Try
            ' With Close set, _Refresh handlers decide: Cancel closes this form as a plain close,
            ' otherwise it is shown again.
            If e.Close Then
                RaiseEvent _Refresh(Sender, e)
                If e.Cancel = True Then
                    NavigatorButton = NavigatorButtons.CloseBTN
                    Me.Show()
                    Me.Close()
                Else
                    Dim ScreenState As FormWindowState = Me.WindowState
                    Me.Show()
                    Me.WindowState = ScreenState 'Sorrend fontos, nem togglebar a Windowstate, ha a form nem látható
                End If
            Else
                ' _PasteCheck runs only if nothing has cancelled yet. _Paste runs only if the
                ' argument is still uncancelled after it.
                If e.Cancel = False Then RaiseEvent _PasteCheck(Sender, e)
                If e.Cancel = False Then
                    Me.Show()
                    Me.WindowState = FormWindowState.Normal
                    RaiseEvent _Paste(Sender, e)
                End If
            End If
            ' The row reference is dropped so the argument no longer holds a DataRowView.
            e.DataRowView = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub ClearDataSet()
        ' Parent rows and child tables from index 1 are emptied; assistant tables are not touched.
        ParentView.Table.Rows.Clear()
        If Not IsNothing(ChildTables) Then
            For j As Integer = 1 To ChildTables.Length - 1
                ChildTables(j).Rows.Clear()
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the zero-based position of the _ID row in ParentTableSort order by counting rows
    ''' that sort before it. For sort "Name, X_UniId" and a target with Name 'B' and UniId 7, it
    ''' adds COUNT(Name &lt; 'B') and COUNT(Name = 'B' AND X_UniId &lt; 7). For example, 3 + 2 gives
    ''' position 5.
    ''' </summary>
    Private Function GetRowPositon() As Integer
        Dim SortFielList() As String = ParentTableSort.Split(CChar(","))
        Dim RowPositon As Integer = 0
        ' The target row's sort values are read, with "DESC" removed from the column list.
        Dim DataRow As DataRow = ExecuteReader("SELECT " & ParentTableSort.Replace("DESC", "") & " FROM " & ParentView.Table.TableName & " WHERE " & ColumnPrefix & "_UniId = " & _ID.ToString, Connection, Nothing, False, Nothing, -1).Rows(0)
        Dim SQL As String
        For i As Byte = 0 To SortFielList.Length - 1
            SQL = ""
            ' Pass i fixes sort keys 0..i-1 as equal and requires key i to sort strictly before
            ' the target.
            For j As Byte = 0 To i
                ' A key counts as descending only when it has exactly two words and the second is
                ' "DESC". Then "before" means greater.
                If SortFielList(j).Trim.Split(CChar(" ")).Length = 2 Then
                    If SortFielList(j).Trim.Split(CChar(" "))(1) = "DESC" Then
                        If DataRow(SortFielList(j).Trim.Split(CChar(" "))(0)).GetType.Equals(GetType(String)) Then
                            SQL &= SortFielList(j).Trim.Split(CChar(" "))(0) & IIf(j = i, " > '", " = '") & DataRow(SortFielList(j).Trim.Split(CChar(" "))(0)).ToString.Replace("'", "''") & "' AND "
                        ElseIf DataRow(SortFielList(j).Trim.Split(CChar(" "))(0)).GetType.Equals(GetType(Date)) Then
                            SQL &= SortFielList(j).Trim.Split(CChar(" "))(0) & IIf(j = i, " > '", " = '") & DateTime2SQL(CDate(DataRow(SortFielList(j).Trim.Split(CChar(" "))(0)))) & "' AND "
                        Else
                            SQL &= SortFielList(j).Trim.Split(CChar(" "))(0) & IIf(j = i, " > ", " = ") & DataRow(SortFielList(j).Trim.Split(CChar(" "))(0)).ToString & " AND "
                        End If
                        Continue For
                    End If
                End If
                If DataRow(SortFielList(j).Trim.Split(CChar(" "))(0)).GetType.Equals(GetType(String)) Then
                    SQL &= SortFielList(j).Trim & IIf(j = i, " < '", " = '") & DataRow(SortFielList(j).Trim).ToString.Replace("'", "''") & "' AND "
                ElseIf DataRow(SortFielList(j).Trim.Split(CChar(" "))(0)).GetType.Equals(GetType(Date)) Then
                    SQL &= SortFielList(j).Trim & IIf(j = i, " < '", " = '") & DateTime2SQL(CDate(DataRow(SortFielList(j).Trim))) & "' AND "
                Else
                    SQL &= SortFielList(j).Trim & IIf(j = i, " < ", " = ") & DataRow(SortFielList(j).Trim).ToString & " AND "
                End If
            Next
            ' The trailing " AND " (5 characters) is cut off, and the same SysActive and filter
            ' apply as in browsing.
            RowPositon += CInt(ExecuteScalar("SELECT COUNT(*) FROM " & ParentView.Table.TableName & " WHERE " & SQL.Substring(0, SQL.Length - 5) & CStr(IIf(SysActive, " AND " & ColumnPrefix & "_SysActive = 1", "")) & CStr(IIf((ParentTableFilter.Length > 0), " AND " & ParentTableFilter, "")), Connection, False))
        Next
        Return RowPositon
    End Function
    Private Sub PositionChanged(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ParentTableCM.PositionChanged
        If ParentTableCM Is Nothing Then Exit Sub
        ' Child tables and the grid are only reloaded in Browse with rows present, so editing and
        ' searching do not refill them.
        If ParentTableCM.Count > 0 And FormState = FormStates.Browse Then
            If Not IsNothing(ChildDataAdapters) Then
                For i As Byte = 1 To ChildDataAdapters.Length - 1
                    ChildTables(i).Rows.Clear()
                    If ParentTableCM.Position <> -1 Then
                        ' Each child SELECT takes a parameter named "@" plus its ChildColumns
                        ' entry, set to the parent row's ParentColumns value.
                        ChildDataAdapters(i).SelectCommand.Parameters("@" & ChildColumns(i)).Value = ParentTableCM.Current.Item(ParentColumns(i))
                        ChildDataAdapters(i).Fill(ChildTables(i))
                    End If
                Next
            End If
            If ParentTableCM.Position <> -1 Then
                ' _ID is updated directly, bypassing the ID setter and its database checks.
                If Not IsNothing(ParentDataAdapter) Then _ID = CInt(ParentTableCM.Current.Item(ColumnPrefix & "_UniId"))
                If Not IsNothing(_AvailGrid) Then
                    If TechId Then
                        _AvailGrid.ForeignId = CInt(ParentTableCM.Current.Item(ColumnPrefix & "_TechId"))
                    Else
                        _AvailGrid.ForeignId = CInt(ParentTableCM.Current.Item(ColumnPrefix & "_UniId"))
                    End If
                    _AvailGrid.LoadData()
                End If
                RaiseEvent _PositonChanged()
            End If
        End If
    End Sub
    Public Sub Reload_ParentTable()
        ' Every table in the parent's DataSet is emptied, not only the parent and child tables.
        For Each Table As DataTable In ParentView.Table.DataSet.Tables
            Table.Rows.Clear()
        Next
        FirstLoad = True
        _ID = 0
        ' Resetting the page to -1 lets the next page 0 load really fill again.
        _CurrentPage = -1
        DataFormLoad()
    End Sub
    Private Sub DataFormLoad()
        Try
            ' Runs only at run time and only until a first setup succeeds.
            If RunTime = True And FirstLoad Then ' Az alapértelmezett értékül adandó mezok értekkel betöltése
                LoadMessages(Me.GetType.Name, Connection)
                RaiseEvent _InitializeDataForm() ' Inicializálja a datatable-ket
                If IsNothing(ParentView.Table) Then Exit Sub ' Ha nincsenek datatable-ek, nincs mit betölteni
                ' The CurrencyManager is taken only after _InitializeDataForm has set up the
                ' tables.
                ParentTableCM = CType(Me.BindingContext.Item(ParentView), CurrencyManager)   ' Parent Datatable currancymanagere 
                ' Without a parent adapter the form stays read-only, and FirstLoad stays True.
                If IsNothing(ParentDataAdapter) Then
                    OpenCloseInput(Me, False, "INPUT", "CONTROL")
                    Exit Sub
                End If
                If _ID = 0 Then                ' ha a parent datatable-re van közvetlen hatása a controlls tipusú input kontrollnak
                    ' Without paging, the whole table loads here. With paging, _Move loads page 0
                    ' or the last page itself.
                    If Pageing = False Then CurrentPage = 0
                    If TableStartPosition = StartPositions.First Then
                        _Move(NavigatorButtons.TopBTN)
                    Else
                        _Move(NavigatorButtons.BottomBTN)
                    End If
                Else
                    ' The ID setter runs while FirstLoad is still True, so the id given to the
                    ' constructor is not skipped as unchanged.
                    Me.ID = _ID
                End If
                FirstLoad = False
            End If
        Catch ex As SqlException
            ClearDataSet()
            FormState = FormStates.ConnectionLost
            Globals.Log(ex, "Hálózati hiba!", Me.Text)
        Catch ex As Exception
            Globals.Log(ex, "Váratlan hiba történt!", Me.Text)
        End Try
    End Sub
    Private Sub DataForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataFormLoad()
    End Sub
    Private Sub DataForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Tells MainForm which form the navigator commands should go to.
        If RunTime Then CType(MdiParent, MainForm).WhichForm = Me
    End Sub
    Private Sub DataForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Key presses go to MainForm.CheckShortCut.
        If RunTime Then CType(MdiParent, MainForm).CheckShortCut(Me, e)
    End Sub
    Private Function GetFieldValue(ByVal Field As String) As String
        ' An empty field name gives "", otherwise the current parent row's value as text.
        If Field.Length > 0 Then
            Return ParentTableCM.Current(Field).ToString
        Else
            Return ""
        End If
    End Function
End Class
