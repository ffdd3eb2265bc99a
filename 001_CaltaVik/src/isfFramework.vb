' Lists the .NET Framework versions found on the machine in a text box, below the text from
' GetHostnameAndIpAddress. Version folder names are gathered by trying drives C to G in order
' until one has the Framework directory. A registry key for v2.0 then adds its service pack level.
' The field count carries the drive index through the recursive scan, so it must be zero before a
' scan starts at C. Two link labels open pages in a browser, and the button closes the form.
Imports Microsoft.Win32
Imports System.IO
Public Class isfFramework

    Private Const NetVersionsFolderName As String = ":\windows\Microsoft.NET\Framework\"
    Private Const RegistryPath As String = "SOFTWARE\\Microsoft\\NET Framework Setup\\NDP\\v2.0.50727"

    ''' <summary>
    ''' Positions 0 to 4 set the order in which drives are tried, and count picks the current one.
    ''' </summary>
    Private DrivesName As String() = New String() {"C", "D", "E", "F", "G"}
    Private count As Integer = 0
    Private fomenu1 As Boolean = False
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal fomenu As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        fomenu1 = True

        ' The argument picks which of the two panels is shown; both get the same top offset so the
        ' visible one sits in the same place.
        Panel1.Visible = Not fomenu
        Panel2.Visible = fomenu

        Panel1.Top = 8
        Panel2.Top = 8

        VersionsRTB.Text = GetHostnameAndIpAddress()
        SearchNetFrameWorkVersions("C")
    End Sub

    Private Sub isfFramework_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles Me.Load
        ' Assigning rather than appending clears whatever an earlier scan wrote, so the list is
        ' not shown twice.
        VersionsRTB.Text = GetHostnameAndIpAddress()
        count = 0
        SearchNetFrameWorkVersions("C")

        GetNetFrameworkFromRegistry()

    End Sub

    Private Sub SearchNetFrameWorkVersions(ByVal Drive As String)
        ' For drive "C" the path becomes "C:\windows\Microsoft.NET\Framework\".
        Dim path As String = Drive & NetVersionsFolderName
        Dim dir As New DirectoryInfo(path.ToString)
        If (dir.Exists) Then

            Dim subdirs As DirectoryInfo() = dir.GetDirectories()
            Dim subdir As DirectoryInfo
            Dim dirPathString As String
            Dim matchOK As Boolean = False
            Dim reg As System.Text.RegularExpressions.Regex

            For Each subdir In subdirs

                dirPathString = subdir.Name
                ' Matches subfolder names that begin with "v" and a digit, such as "v2.0.50727",
                ' and skips others such as "Config".
                reg = New System.Text.RegularExpressions.Regex("^v[0-9].*")
                matchOK = reg.IsMatch(dirPathString)

                If matchOK = True Then

                    VersionsRTB.Text &= ControlChars.CrLf & dirPathString
                    matchOK = False

                End If
            Next
        Else
            ' count is reset before each scan from C; each failed lookup moves on to the next drive.
            ' Checking count <= 4 keeps the index inside DrivesName, and at most C to G are
            ' scanned.
            count = count + 1
            If count <= 4 Then
                SearchNetFrameWorkVersions(DrivesName(count))
            End If
        End If
        Return
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, _
    ByVal e As _
    System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
    Handles LinkLabel1.LinkClicked
        Dim myProcess As New System.Diagnostics.Process()
        myProcess.StartInfo.FileName = "iexplore.exe"
        ' -- Set target URI
        myProcess.StartInfo.Arguments = "http://download.vendor.example/Framework/2.0/setup.exe"
        myProcess.Start()
    End Sub

    Private Sub LinkPartnerOldal_LinkClicked(ByVal sender As System.Object, _
    ByVal e As _
    System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
    Handles LinkPartnerOldal.LinkClicked
        Dim myProcess As New System.Diagnostics.Process()
        myProcess.StartInfo.FileName = "iexplore.exe"
        ' -- Set target URI
        myProcess.StartInfo.Arguments = "http://www.vendor.example/partneroldal/"
        myProcess.Start()
    End Sub
    Private Sub BezarBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BezarBTN.Click
        Me.Close()
    End Sub



    Private Sub GetNetFrameworkFromRegistry()
        Try
            Dim regKey As RegistryKey
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegistryPath)
            If Not IsNothing(regKey) Then

                Dim install As String
                Dim sp As String
                ' A missing value gives the default 0, which CStr turns into "0"; a value CDbl
                ' can't parse throws and is logged by the Catch below.
                install = CStr(regKey.GetValue("Install", 0))

                sp = CStr(regKey.GetValue("SP", "0"))
                ' Only a nonzero Install value adds the separator and the service pack line, so an
                ' SP value of 2 gives "v2.0 Service Pack 2".
                If CDbl(install) <> 0 Then
                    VersionsRTB.Text = VersionsRTB.Text & CChar(ControlChars.Cr) & CChar(ControlChars.Lf) & "--------------" & CChar(ControlChars.Cr) & CChar(ControlChars.Lf) & "v2.0 Service Pack " & sp
                End If

            End If
        Catch ex As Exception
            WriteToLog(132, Me.Name, ex.Message, "", "", "", Nothing)
        End Try
    End Sub


End Class
