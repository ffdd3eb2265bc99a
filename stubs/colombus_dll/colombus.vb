' Stand-in for the Colombus import DLL (colombus_dll), written from its callers in this repository:
' only the members they use. ReadFolder takes every file of Folder by moving it into MoveFolder
' (created when missing) and logs each file it took; ShowLog returns that log. Nothing is written
' to the database.

Public Class colombus
    Private ReadOnly _connection As SqlConnection
    Private ReadOnly _log As New System.Text.StringBuilder

    Public Sub New(ByVal connection As SqlConnection)
        _connection = connection
    End Sub

    Public Property OfficeTechId As Integer
    Public Property UserTechId As Integer
    Public Property Folder As String
    Public Property MoveFolder As String

    Public Sub ReadFolder()
        Dim source As String = LocalPath(Folder)
        Dim target As String = LocalPath(MoveFolder)
        Directory.CreateDirectory(target)
        For Each file As String In Directory.GetFiles(source)
            Dim moved As String = Path.Combine(target, Path.GetFileName(file))
            Dim size As Long = New FileInfo(file).Length
            If System.IO.File.Exists(moved) Then System.IO.File.Delete(moved)
            System.IO.File.Move(file, moved)
            _log.AppendLine(String.Format("{0:yyyy-MM-dd HH:mm:ss} office {1} user {2}: took {3} ({4} bytes) -> {5}", _
                DateTime.Now, OfficeTechId, UserTechId, Path.GetFileName(file), size, moved))
        Next
    End Sub

    Public Function ShowLog() As String
        Return _log.ToString()
    End Function

    ''' <summary>The callers build paths with backslashes; on other systems they stand for the local separator.</summary>
    Private Shared Function LocalPath(ByVal p As String) As String
        Return p.Replace("\"c, Path.DirectorySeparatorChar)
    End Function
End Class

Namespace NU_SQL
    ''' <summary>Imported by 006's FlightTicketController, which uses nothing from it.</summary>
    Public Module NuSqlNamespace
    End Module
End Namespace

Namespace serviceplus
    ''' <summary>Imported by 006's FlightTicketController, which uses nothing from it.</summary>
    Public Module ServicePlusNamespace
    End Module
End Namespace
