' Loads, edits and saves simple name=value settings held in one NameValueCollection. ReadFromFile
' replaces the whole collection with the file's entries, and WriteToFile writes it back one entry
' per line, so lines starting with '#' are not kept when the settings are saved again.
Imports System.IO
Imports System.Text
Imports System.Collections.Specialized

Public Class Properties

#Region "Private members"

    Private Coll As NameValueCollection

#End Region

#Region "Constructor"

    Sub New()

        Me.Coll = New NameValueCollection

    End Sub

#End Region

#Region "Public methods/properties"

    ''' <summary>
    ''' Returns the stored value for a name or position; a missing name gives Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal Index) As Object

        Get

            Return Me.Coll.Item(Index)

        End Get

    End Property

    ''' <summary>
    ''' The first argument becomes the name and the second its value, which is the order
    ''' ReadFromFile uses.
    ''' </summary>
    Public Sub Add(ByVal Item As String, ByVal Key As String)

        Me.Coll.Add(Item, Key)

    End Sub

    Public Sub Remove(ByVal Key As String)

        Me.Coll.Remove(Key)

    End Sub

    Public Sub ReadFromFile(ByVal FileName As String)

        Dim StrRead As StreamReader = New StreamReader(FileName, Encoding.Default, False)
        Dim str As String
        Dim ItemName As String
        Dim ItemValue As String

        Me.Coll.Clear()

        Do While StrRead.Peek > -1

            str = StrRead.ReadLine

            ' Splitting at the first '=' only keeps later signs in the value, so "url=a=b" stores
            ' "a=b". Only the name is trimmed, of spaces first and then of tabs.
            If Not str.StartsWith("#") AndAlso str.IndexOf("=") >= 0 Then

                ItemName = str.Split({"="c}, 2)(0)
                ItemValue = str.Split({"="c}, 2)(1)
                ItemName = ItemName.Trim(New Char() {" "c})
                ItemName = ItemName.Trim(New Char() {vbTab})
                Me.Coll.Add(ItemName, ItemValue)

            End If

        Loop

        StrRead.Close()

    End Sub

    Public Sub WriteToFile(ByVal FileName As String)

        Dim StrWrite As StreamWriter = New StreamWriter(FileName)

        Dim Key As String
        Dim Item As String

        For Each Key In Me.Coll.Keys

            Item = Me.Coll(Key)
            StrWrite.WriteLine(Key & "=" & Item)

        Next

        StrWrite.Close()

    End Sub

#End Region

End Class
