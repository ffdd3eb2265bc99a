' A Windows Forms text box that keeps an unformatted value apart from the formatted text it shows,
' and switches between the two as focus comes and goes. Setting Value stores RemoveFormat's result
' in _Value and shows Format's output. On Enter, the shown text is stripped back to plain form for
' editing, and on Leave the edited text goes back through Value to be reformatted. KeyPress
' filters keystrokes by format type, decimal places and the negative setting. The code looks for
' "," in Double.ToString output, so it expects a culture that writes a comma as the decimal
' separator.
Namespace Controls

    Public Class TextBox
        Inherits System.Windows.Forms.TextBox

        ''' <summary>
        ''' Chooses the branch taken in KeyPress, Format and RemoveFormat; the default Text type
        ''' passes input through, and RemoveFormat trims it.
        ''' </summary>
        Private _FormatType As TextBoxTypes = TextBoxTypes.Text

        Private _CustomFormat As String = ""

        ''' <summary>
        ''' Unformatted value: Nothing for blank or "-" numeric input, "0" for zero, otherwise the
        ''' CDbl round-trip string of the input.
        ''' </summary>
        Private _Value As String = ""

        ''' <summary>
        ''' Digits Format pads after the comma, and the most KeyPress lets the user type after it; 0
        ''' also makes KeyPress reject the comma key.
        ''' </summary>
        Private _DecimalPlaces As Byte = 0
        ''' <summary>
        ''' Read only for SerialNumber, as the width Format left-pads with zeros.
        ''' </summary>
        Private _IntegerPlaces As Byte = 1

        Private _AllowNegative As Boolean = False
        ''' <summary>
        ''' When set, Enter selects the whole plain text after it replaces the formatted text.
        ''' </summary>
        Private _SelectAfterEnter As Boolean = True


        '-------------------------------------------------------
        '
        '                        CONSTRUCTOR
        '
        '-------------------------------------------------------
        '
        Public Sub New()

            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

        End Sub


        '-------------------------------------------------------
        '
        '                        PROPERTIES
        '
        '-------------------------------------------------------
        ' FORMATTER TYPE (MONEY OR NUMBER)
        '
        Public Property FormatType() As TextBoxTypes
            Get
                Return _FormatType
            End Get
            Set(ByVal Value As TextBoxTypes)

                _FormatType = Value

                ' Numeric types align right and Text aligns left; SerialNumber is not listed, so
                ' its alignment is left unchanged.
                Select Case _FormatType
                    Case TextBoxTypes.Number, TextBoxTypes.Money
                        Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                    Case TextBoxTypes.Text
                        Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
                End Select

                ' Resets the value for the new type; with Money and 2 decimals, RemoveFormat("")
                ' gives Nothing for _Value and Format("") shows "0,00".
                Me.Value = ""

            End Set
        End Property


        Public Property CustomFormat() As String
            Get
                Return _CustomFormat
            End Get
            Set(ByVal Value As String)
                _CustomFormat = Value
            End Set
        End Property


        '
        '
        ' BINDING TO DATA
        '
        <System.ComponentModel.Bindable(True)> _
        Public Property Value() As String
            Get
                Return _Value
            End Get
            Set(ByVal Value As String)
                ' Nothing is kept as Nothing, and the display shows Format(""), which is the zero
                ' form for numeric types and an empty string for Text.
                If IsNothing(Value) Then
                    _Value = Nothing
                    MyBase.Text = Me.Format("")
                    Exit Property
                End If

                'SET MY REAL VALUE AND FORMAT THE TEXT
                _Value = Me.RemoveFormat(Value)
                ' Format gets the same raw input that RemoveFormat got and parses it again itself,
                ' so _Value and the display come from one input.
                MyBase.Text = Me.Format(Value)

            End Set
        End Property

        '
        '
        ' DECIMAL PLACES
        '
        Public Property DecimalPlaces() As Byte
            Get
                Return _DecimalPlaces
            End Get
            Set(ByVal Value As Byte)
                _DecimalPlaces = Value
            End Set
        End Property

        '
        '
        ' INTEGER PLACES
        '
        Public Property IntegerPlaces() As Byte
            Get
                Return _IntegerPlaces
            End Get
            Set(ByVal Value As Byte)
                _IntegerPlaces = Value
            End Set
        End Property

        '
        '
        ' NEGATIVE VALUES
        '
        Public Property AllowNegative() As Boolean
            Get
                Return _AllowNegative
            End Get
            Set(ByVal Value As Boolean)
                _AllowNegative = Value
            End Set
        End Property

        '
        '
        ' SELECT ALL ON ENTER
        '
        Public Property SelectAfterEnter() As Boolean
            Get
                Return _SelectAfterEnter
            End Get
            Set(ByVal Value As Boolean)
                _SelectAfterEnter = Value
            End Set
        End Property

        '
        '
        ' DEACTIVATE .TEXT
        '
        <System.ComponentModel.Bindable(False)> _
        Public Shadows ReadOnly Property Text() As String
            Get
                Return MyBase.Text
            End Get
        End Property


        '-------------------------------------------------------
        '
        '                            METHODS
        '
        '-------------------------------------------------------
        ' OVERRIDES TEXTBOX FUNCTIONS BY FORMAT TYPE
        '
        Private Sub TextBox_KeyPress(ByVal eventControl As Object, ByVal theKeyEvent As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

            ' Setting Handled to True throws the keystroke away; the Text type has no case here,
            ' so it accepts every key.
            Select Case _FormatType

                Case TextBoxTypes.Money, TextBoxTypes.Number
                    If _DecimalPlaces > 0 Then
                        ' With decimals, only control keys, digits, comma and minus get past this
                        ' test.
                        If Char.IsControl(theKeyEvent.KeyChar) Or Char.IsDigit(theKeyEvent.KeyChar) Or CStr(theKeyEvent.KeyChar) = "," Or CStr(theKeyEvent.KeyChar) = "-" Then

                            If Not Char.IsControl(theKeyEvent.KeyChar) Then

                                Select Case theKeyEvent.KeyChar
                                    Case ","
                                        'SI INTRODUJIMOS UNA COMA
                                        'Y YA HABIA COMA EN EL TEXTO,
                                        'PROCEDEMOS A BORRAR LA COMA QUE INTRODUJIMOS
                                        If Me.Text.IndexOf(",") <> -1 Then theKeyEvent.Handled = True

                                    Case "-"
                                        'SI INTRODUJIMOS UN MENOS EN EL TEXTO
                                        If _AllowNegative = True And Me.SelectionStart = 0 And Me.Text.IndexOf("-") = -1 Or Me.Text.Substring(Me.SelectionStart, Me.SelectionLength).IndexOf("-") <> -1 Then
                                            'NO HACEMOS NADA
                                        Else
                                            'BORRAMOS EL MENOS
                                            theKeyEvent.Handled = True
                                        End If

                                    Case Else
                                        ' With DecimalPlaces 2, a digit typed after the comma in
                                        ' "12,34" is rejected unless it replaces a selection. Digits
                                        ' before the comma are still accepted.
                                        If Me.Text.IndexOf(",") <> -1 Then
                                            'SI INTRODUJIMOS OTRO NUMERO EN EL TEXTO,
                                            'LO BORRAMOS SI ESTA INVALIDANDO EL NUMERO DE DECIMALES
                                            If _DecimalPlaces = Me.Text.Split(",")(1).Length And Me.SelectionStart > Me.Text.IndexOf(",") And Me.SelectionLength = 0 Then theKeyEvent.Handled = True
                                        End If

                                End Select
                            End If

                        Else
                            'REJECTS EACH NON-VALID KEY
                            theKeyEvent.Handled = True
                        End If

                    Else
                        ' With no decimals the comma is not in the allowed set, so only whole
                        ' numbers can be typed.
                        If Char.IsControl(theKeyEvent.KeyChar) Or Char.IsDigit(theKeyEvent.KeyChar) Or CStr(theKeyEvent.KeyChar) = "-" Then

                            If Not Char.IsControl(theKeyEvent.KeyChar) Then

                                Select Case theKeyEvent.KeyChar
                                    Case "-"
                                        'SI INTRODUJIMOS UN MENOS EN EL TEXTO
                                        If _AllowNegative = True And Me.SelectionStart = 0 And Me.Text.IndexOf("-") = -1 Or Me.Text.Substring(Me.SelectionStart, Me.SelectionLength).IndexOf("-") <> -1 Then
                                            'NO HACEMOS NADA
                                        Else
                                            'BORRAMOS EL MENOS
                                            theKeyEvent.Handled = True
                                        End If

                                End Select
                            End If


                        Else
                            'REJECTS EACH NON-VALID KEY
                            theKeyEvent.Handled = True
                        End If
                    End If

                Case TextBoxTypes.SerialNumber
                    ' Serial numbers take digits and control keys only, with no sign or comma.
                    If Not (Char.IsControl(theKeyEvent.KeyChar)) And Not (Char.IsDigit(theKeyEvent.KeyChar)) Then
                        theKeyEvent.Handled = True
                    End If

            End Select
        End Sub

        '
        '
        '  PROCEDURE THAT MAKES TEXT FORMATING WHEN LEAVE
        '
        Private Sub TextBox_Leave(ByVal eventControl As Object, ByVal theEvents As System.EventArgs) Handles MyBase.Leave
            ' Passing the edited text through Value works out _Value again and reformats the
            ' display. A ReadOnly box keeps its text as set, and errors show in a message box
            ' instead of being raised.
            Try
                'SET DEFAULT TEXT VALUE
                If Not Me.ReadOnly Then Me.Value = Me.Text
            Catch Exc As Exception
                MsgBox(Exc.ToString())
            End Try
        End Sub

        '
        '
        '  PROCEDURE THAT MAKES TEXT FORMATING WHEN ENTER
        '
        Private Sub TextBox_Enter(ByVal eventControl As Object, ByVal theEvents As System.EventArgs) Handles MyBase.Enter
            Try
                'CHANGE FORMAT FROM DEFAULT VALUE
                If Not Me.ReadOnly Then
                    ' Shows the plain form for editing: "0,00" becomes "0", and blank numeric text
                    ' becomes Nothing, which the TextBox shows as empty.
                    MyBase.Text = Me.RemoveFormat(Me.Text)
                    ' Runs after the text is replaced, because assigning Text afterwards would
                    ' drop the selection.
                    If _SelectAfterEnter Then MyBase.SelectAll()
                End If
            Catch Exc As Exception
                MsgBox(Exc.ToString())
            End Try
        End Sub

        '
        '
        '  PROCEDURE THAT MAKES VALUE FORMATING
        '
        ' ['Receives the String to be formatted]
        ' ['Returns the formated new string]
        Private Function Format(ByVal Text As String) As String
            ' Builds the display string from raw input. The sign is removed with Math.Abs and put
            ' back at the end, based only on whether the input held a "-".
            Dim NewText As String

            Try
                Dim arrDecimalCount As Integer
                Dim intCountPoints As Int16
                Dim My_Loop1, My_Loop2, My_Loop3, My_Loop4 As Integer
                Dim DecimalCount As Integer, IntegerCount As Int16
                Dim dblValue As Double



                Select Case _FormatType

                    Case TextBoxTypes.Money, TextBoxTypes.Number
                        ' Because OrElse comes last, CDbl runs only when the earlier tests fail,
                        ' so "" and "-" never reach it. These cases give the zero form: "0,00" for
                        ' 2 decimals, or "0" from the integer 0 when there are no decimals.
                        If Text = "" Or Text = "-" Or Text.IndexOf("-,") <> -1 OrElse CDbl(Text) = 0 Then
                            'FORMATS VALUE WITH 0
                            If _DecimalPlaces > 0 Then
                                NewText = "0,"
                                For DecimalCount = 1 To _DecimalPlaces Step 1
                                    NewText = NewText & "0"
                                Next
                            Else
                                NewText = 0
                            End If

                            Return NewText
                        End If

                        'FORMATS VALUE
                        dblValue = Math.Abs(CDbl(Text))
                        NewText = dblValue.ToString()

                        If _DecimalPlaces > 0 Then
                            If NewText.IndexOf(",") <> -1 Then
                                arrDecimalCount = NewText.Split(",")(1).Length
                                ' Pads up to DecimalPlaces: "12,5" with 2 gives "12,50". Extra
                                ' decimals are neither cut nor rounded, so "12,345" stays as it
                                ' is.
                                For My_Loop1 = 1 To _DecimalPlaces - arrDecimalCount Step 1
                                    NewText = NewText & "0"
                                Next
                            Else
                                ' A whole number gets a comma and the zeros: "12" with 2 becomes
                                ' "12,00".
                                NewText = NewText & ","
                                For My_Loop1 = 1 To _DecimalPlaces Step 1
                                    NewText = NewText & "0"
                                Next
                            End If
                        End If

                        If _FormatType = TextBoxTypes.Money Then
                            'STORES NUMBER OF POINTS
                            intCountPoints = CType(NewText.Split(",")(0).Length(), Short)
                            'INSERTS POINTS FOR THOUSANDS
                            For My_Loop2 = 1 To (intCountPoints - 1) \ 3
                                IntegerCount = My_Loop2 * 3
                                NewText = NewText.Insert(intCountPoints - IntegerCount, " ")
                            Next
                            If Text.IndexOf("-") <> -1 Then
                                ' Money negatives get "- " with a space, while Number negatives
                                ' get a bare "-".
                                NewText = "- " + NewText.Trim
                            End If
                        Else
                            If Text.IndexOf("-") <> -1 Then
                                NewText = "-" + NewText
                            End If
                        End If

                    Case TextBoxTypes.SerialNumber
                        If Text = "" Or Text = "-" Or Text.IndexOf("-,") <> -1 OrElse CDbl(Text) = 0 Then
                            ' The zero serial is IntegerPlaces zeros, such as "0000" for 4,
                            ' because "0" & Nothing is "0".
                            For My_Loop3 = 1 To _IntegerPlaces Step 1
                                NewText = "0" & NewText
                            Next
                        Else
                            dblValue = Math.Abs(CDbl(Text))
                            NewText = dblValue.ToString()
                            ' Left-pads to IntegerPlaces: "42" with 5 gives "00042". Longer values
                            ' stay unchanged.
                            For My_Loop4 = 1 To _IntegerPlaces - NewText.Length Step 1
                                NewText = "0" & NewText
                            Next
                        End If

                    Case Else
                        NewText = Text

                End Select

                Return NewText


            Catch Exc As Exception
                ' After the message the function falls through and returns Nothing.
                MsgBox(Exc.ToString())
            End Try

        End Function

        '
        '
        '  PROCEDURE THAT REMOVES FORMAT
        '
        ' ['Receives the Formated String]
        ' ['Returns the Original String]
        Private Function RemoveFormat(ByVal Text As String) As String
            ' Turns displayed text back into a plain value. Spaces are removed first so Money
            ' separators go before parsing: "- 1 234,50" becomes "-1234,50", which becomes
            ' "-1234,5". Leading zeros of a serial are lost, so "00042" becomes "42".
            Dim NewText As String

            Try
                Select Case _FormatType
                    Case TextBoxTypes.Number, TextBoxTypes.SerialNumber, TextBoxTypes.Money
                        If Text.Replace(" ", "") = "" Or Text.Replace(" ", "") = "-" Or Text.IndexOf("-,") <> -1 Then
                            ' Blank or "-" input, or input holding "-,", gives Nothing; zero gives
                            ' "0".
                            NewText = Nothing
                        ElseIf CDbl(Text.Replace(" ", "")) = 0 Then
                            NewText = "0"
                        Else
                            NewText = CDbl(Text.Replace(" ", "")).ToString
                        End If
                    Case Else
                        ' Text and other types are only trimmed.
                        NewText = Text.Trim()
                End Select

                Return NewText

            Catch Exc As Exception
                MsgBox(Exc.ToString())
            End Try
        End Function

    End Class
End Namespace
