' Copies a resource from a URL to a local file: DownloadFile requests SourcePath with an empty
' proxy, so the connection is direct, and streams the response into TargetPath in chunks of up to
' 65536 bytes. The target file is created, replacing any existing one, before the request, so a
' failed download leaves a partial or empty file; Finally closes whatever was opened.
Imports System.IO
Imports System.Net


Public Class FileDownloader

    Public Shared Function DownloadFile(ByVal SourcePath As String, ByVal TargetPath As String)

        Dim MyFileStream As New FileStream(TargetPath, FileMode.Create)
        Dim MyWebRequest As WebRequest
        Dim MyWebResponse As WebResponse = Nothing
        Dim MyStream As Stream = Nothing
        Dim myBuffer() As [Byte]
        Dim Ret As Integer
        Dim BufferLength As Integer

        Try
        MyWebRequest = WebRequest.Create(SourcePath)

        MyWebRequest.Proxy = Global.System.Net.GlobalProxySelection.GetEmptyWebProxy()

        MyWebResponse = MyWebRequest.GetResponse()
        MyStream = MyWebResponse.GetResponseStream()

        BufferLength = 65536
        ReDim myBuffer(BufferLength)
        Ret = MyStream.Read(myBuffer, 0, BufferLength)
        While Ret > 0
            MyFileStream.Write(myBuffer, 0, Ret)
            Ret = MyStream.Read(myBuffer, 0, BufferLength)
        End While

        Finally
            MyFileStream.Close()
            If MyStream IsNot Nothing Then MyStream.Close()
            If MyWebResponse IsNot Nothing Then MyWebResponse.Close()
        End Try

    End Function


End Class
