' Stand-in for the web browser (iexplore.exe) that the client starts with an address. It opens
' nothing: it appends one line, the time and the address it was given, to iexplore.log in the folder
' named by the IEXPLORE_LOG_DIR environment variable, or else in the current folder, and exits.
Module Program
    Sub Main(ByVal args As String())
        Dim folder As String = Environment.GetEnvironmentVariable("IEXPLORE_LOG_DIR")
        If String.IsNullOrEmpty(folder) Then folder = Directory.GetCurrentDirectory()
        File.AppendAllText(Path.Combine(folder, "iexplore.log"), _
            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
