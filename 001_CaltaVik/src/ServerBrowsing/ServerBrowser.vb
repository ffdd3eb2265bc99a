' Lets the user browse the drives and directories of the SQL Server machine through master
' extended stored procedures run on a supplied connection. Connection must be set before Init,
' which builds one shared data adapter and fills the tree with drive roots. Selecting a tree node
' loads that directory's subfolders and shows its path in the label. FullPath joins that label to
' the typed file name, and IsFileExists and IsDirectory check the combined path on the server.
Imports System.Data.SqlClient
Imports System.ComponentModel


Namespace ServerBrowsing
Partial Public Class ServerBrowser

#Region "Constants"
    Private Const SQL_SELECT_DRIVES As String = "EXEC master.dbo.xp_fixeddrives"
    Private Const SQL_SELECT_SUBDIRS As String = "EXEC master.dbo.xp_subdirs @dir"
    Private Const SQL_IS_FILE_EXIST As String = "EXEC master.dbo.xp_fileexist @fullpath"
    ''' <summary>
    ''' Used as the tree's separator so a node's FullPath is a server path such as "C:\Data\Backup".
    ''' </summary>
    Public Const PathSeparator As String = "\"
#End Region

#Region "Local variables"
    ''' <summary>
    ''' A single adapter serves every query, so each method sets its own CommandText and, where
    ''' needed, its parameters before Fill.
    ''' </summary>
    Private DA As SqlDataAdapter
    Private conn As SqlConnection
#End Region

#Region "Constructor"
    Sub New()
        'This call is required by the Windows UserControl Designer.
        InitializeComponent()

        'Add any initialization after the
        'InitializeComponent() call.

        Me.tvServerPath.PathSeparator = PathSeparator
    End Sub
#End Region

#Region "Properties"

    Public Property Connection() As SqlConnection
        Get
            Return Me.conn
        End Get
        Set(ByVal Value As SqlConnection)
            Me.conn = Value
        End Set
    End Property

    ''' <summary>
    ''' For example, a label of "C:\Data" and a file name of "a.bak" give "C:\Data\a.bak".
    ''' </summary>
    Public ReadOnly Property FullPath() As String
        Get
            Return lblFullPath.Text & PathSeparator & tbFileName.Text
        End Get
    End Property
#End Region

#Region "Methods"
    Private Sub FillTV()
        Dim drives As ArrayList = Me.GetDrives()
        Dim drive As String
        Dim node As TreeNode
        Me.tvServerPath.BeginUpdate()
        For Each drive In drives
            node = New TreeNode(drive)
            Me.tvServerPath.Nodes.Add(node)
        Next
        Me.tvServerPath.EndUpdate()
    End Sub

    Private Function GetDrives() As ArrayList
        Dim drives As New ArrayList()
        ' Parameters are not cleared here; this query is only reached through Init, which runs on
        ' a freshly created command.
        Me.DA.SelectCommand.CommandText = SQL_SELECT_DRIVES
        Dim dt As New DataTable()
        Me.DA.Fill(dt)
        Dim row As DataRow
        For Each row In dt.Rows
            ' Appends a colon, so "C" becomes the root "C:" that child node paths extend.
            drives.Add(CStr(row("drive")) & ":")
        Next
        Return drives
    End Function

    Private Function GetSubDirs(ByVal dir As String) As ArrayList
        Dim subDirs As New ArrayList()
        Me.DA.SelectCommand.CommandText = SQL_SELECT_SUBDIRS
        ' Clearing removes the parameter left by the previous query on the shared command.
        Me.DA.SelectCommand.Parameters.Clear()
        Me.DA.SelectCommand.Parameters.AddWithValue("@dir", dir)
        Dim dt As New DataTable()
        Me.DA.Fill(dt)
        Dim row As DataRow
        For Each row In dt.Rows
            subDirs.Add(CStr(row("subdirectory")))
        Next
        Return subDirs
    End Function

    Public Sub Init()
        ' Builds a new adapter each time, bound to whatever Connection holds at that moment. Later
        ' queries use that connection.
        Me.DA = New SqlDataAdapter
        Me.DA.SelectCommand = New SqlCommand
        Me.DA.SelectCommand.Connection = Me.Connection
        FillTV()
    End Sub

    Public Function IsFileExists() As Boolean
        Me.DA.SelectCommand.CommandText = SQL_IS_FILE_EXIST
        Me.DA.SelectCommand.Parameters.Clear()
        Me.DA.SelectCommand.Parameters.AddWithValue("@fullpath", Me.FullPath)
        Dim dt As New DataTable()
        Me.DA.Fill(dt)
        ' xp_fileexist returns a single row. Its "File Exists" column answers for the current
        ' FullPath.
        Return CBool(dt.Rows(0)("File Exists"))
    End Function

    Public Function IsDirectory() As Boolean
        Me.DA.SelectCommand.CommandText = SQL_IS_FILE_EXIST
        Me.DA.SelectCommand.Parameters.Clear()
        Me.DA.SelectCommand.Parameters.AddWithValue("@fullpath", Me.FullPath)
        Dim dt As New DataTable()
        Me.DA.Fill(dt)
        ' Runs the same query as IsFileExists but reads the directory flag instead.
        Return CBool(dt.Rows(0)("File is a Directory"))
    End Function

#End Region

#Region "Event handlers and controls"
    Private Sub tvServerPath_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvServerPath.AfterSelect
        ' Subfolders are fetched again on every selection. Clearing the children first keeps a
        ' re-selected node from showing duplicates.
        Dim subdirs As ArrayList = Me.GetSubDirs(Me.tvServerPath.SelectedNode.FullPath)
        Dim subdir As String
        Me.tvServerPath.SelectedNode.Nodes.Clear()
        Me.tvServerPath.BeginUpdate()
        For Each subdir In subdirs
            Me.tvServerPath.SelectedNode.Nodes.Add(subdir)
        Next
        Me.tvServerPath.EndUpdate()

        ' The label becomes the directory part of FullPath.
        Me.lblFullPath.Text = Me.tvServerPath.SelectedNode.FullPath
    End Sub
#End Region

End Class
End Namespace
