' Stores mail-sending settings in a one-line text file at the path given to the constructor.
' WriteParamFile joins configfilename, the two ids and the mail fields with '|' in a fixed order.
' ReadParamFile splits the file, assigns the pieces back by position, then deletes it. The public
' fields are the only shared state, so they must be filled before writing and are read after
' reading.
Imports System.IO

''' <remarks>
'''     Responsibilities:
'''         - egy paramfájl felépítését definiálja
'''         - paramfájl írása
'''         - paramfájl olvasása
''' </remarks>
Public Class FileParam

    Public Const SEPARATOR As Char = "|"c

    Private paramfilepath As String

    Public configfilename As String = ""
    Public office_TechId As Integer = 0
    Public user_TechId As Integer = 0
    Public m_from As String = ""
    Public m_to As String = ""
    Public m_bcc As String = ""
    Public m_subject As String = ""
    Public m_text As String = ""
    Public m_attachmentpath As String = ""


    Public Sub New(ByVal paramfile As String)
        Me.paramfilepath = paramfile
    End Sub

    Public Sub ReadParamFile()
        Dim fsr As FileStream = Nothing
        Dim strr As StreamReader = Nothing
        Dim s As String
        Dim valuelist() As String

        Try
            fsr = New FileStream(paramfilepath, FileMode.Open)
            strr = New StreamReader(fsr)
            s = strr.ReadToEnd()
            ' A value containing '|' shifts every later field; the trailing separator from
            ' WriteParamFile yields an ignored empty tenth piece, e.g. 'cfg|3|7|f|t|b|s|x|p|'
            ' splits into 10 pieces.
            valuelist = s.Split(SEPARATOR)
            ' Fewer than nine pieces throws IndexOutOfRangeException at the first missing index.
            configfilename = valuelist(0)
            ' Non-numeric or empty ids throw FormatException from Convert.ToInt32.
            office_TechId = Convert.ToInt32(valuelist(1))
            user_TechId = Convert.ToInt32(valuelist(2))
            m_from = valuelist(3)
            m_to = valuelist(4)
            m_bcc = valuelist(5)
            m_subject = valuelist(6)
            m_text = valuelist(7)
            m_attachmentpath = valuelist(8)

        Catch e As Exception
            Throw
        Finally
            If Not strr Is Nothing Then strr.Close()
            If Not fsr Is Nothing Then fsr.Close()

            ' Runs even after a failure, so the file is gone once read; the exception still
            ' reaches the caller.
            File.Delete(paramfilepath)
        End Try
    End Sub

    Public Sub WriteParamFile()
        Dim fs As FileStream = Nothing
        Dim stw As StreamWriter = Nothing

        Try
            ' FileMode.Create overwrites any earlier parameter file at the same path.
            fs = New FileStream(paramfilepath, FileMode.Create)
            stw = New StreamWriter(fs)
            stw.Write(configfilename)
            stw.Write(SEPARATOR)
            stw.Write(Convert.ToString(office_TechId))
            stw.Write(SEPARATOR)
            stw.Write(Convert.ToString(user_TechId))
            stw.Write(SEPARATOR)
            stw.Write(m_from)
            stw.Write(SEPARATOR)
            stw.Write(m_to)
            stw.Write(SEPARATOR)
            stw.Write(m_bcc)
            stw.Write(SEPARATOR)
            stw.Write(m_subject)
            stw.Write(SEPARATOR)
            stw.Write(m_text)
            stw.Write(SEPARATOR)
            stw.Write(m_attachmentpath)
            stw.Write(SEPARATOR)


        Catch e As Exception
            Throw
        Finally
            If Not stw Is Nothing Then stw.Close()
            If Not fs Is Nothing Then fs.Close()
        End Try
    End Sub

End Class
