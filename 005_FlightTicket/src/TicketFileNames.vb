Imports System.Collections.Specialized
Imports System.IO.Directory

Public Class TicketFileNames
    Public Const FILENAME_FILTER As String = "*"
    Public Const AIR_EXT As String = ".air"
    Public Const MIR_EXT As String = ".mir"
    Public Const TXT_EXT As String = ".txt"
    Public Const MIRFILENAME As String = "mirfile.txt"

    ''' <summary>
    ''' Only Amadeus and Galileo are handled. Any other type returns Nothing.
    ''' </summary>
    Public Shared Function GetTicketNames(ByVal crspath As String, ByVal tickettype As TicketEnums.SupportedTickets) As String()
        Dim filenames() As String
        Dim air_filenames() As String
        Dim txt_filenames() As String
        Dim filestringcoll As StringCollection
        Dim i As Integer

        Select Case tickettype
            Case TicketEnums.SupportedTickets.Amadeus
                air_filenames = GetFiles(crspath, FILENAME_FILTER & AIR_EXT)
                txt_filenames = GetFiles(crspath, FILENAME_FILTER & TXT_EXT)
                filestringcoll = New StringCollection
                filestringcoll.AddRange(air_filenames)
                filestringcoll.AddRange(txt_filenames)

                'Eltor a mirfile.txt
                For i = filestringcoll.Count - 1 To 0 Step -1
                    ' Only the name is compared: Mono joins a crspath ending in "\" and the name with "/".
                    If System.IO.Path.GetFileName(filestringcoll(i)).ToLower = MIRFILENAME Then
                        filestringcoll.RemoveAt(i)
                    End If
                Next

                ' With an empty collection this becomes ReDim(-1), which gives an empty array, not
                ' Nothing.
                ReDim filenames(filestringcoll.Count - 1)
                filestringcoll.CopyTo(filenames, 0)

            Case TicketEnums.SupportedTickets.Galileo
                filenames = GetFiles(crspath, FILENAME_FILTER & MIR_EXT)
        End Select

        Return filenames
    End Function

    ''' <summary>
    ''' Directory.GetFiles for a "*.ext" pattern with the extension matched in any case and the names
    ''' in name order, as Windows lists them: on Linux "*.air" would miss 00000041.AIR.
    ''' </summary>
    Private Shared Function GetFiles(ByVal path As String, ByVal pattern As String) As String()
        Dim names() As String = Array.FindAll(System.IO.Directory.GetFiles(path), Function(f) f.ToLower.EndsWith(pattern.Substring(1)))
        Array.Sort(names, StringComparer.OrdinalIgnoreCase)
        Return names
    End Function

End Class
