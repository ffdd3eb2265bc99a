Imports CaltaVik.Enums

Public Class AbstractForm
    Implements ICommand

    ''' <summary>
    ''' Unlike the other constructors, this one calls the base constructor without a calling form or
    ''' form type.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Holds the value DoCommand returns; DoCommand resets it to Nothing and the hooks may set it.
    ''' </summary>
    Protected result As Object

    ''' <summary>
    ''' Vrcí connection DataForm
    ''' </summary>
    Public ReadOnly Property DbConnection() As System.Data.SqlClient.SqlConnection
        Get
            Return Connection
        End Get
    End Property

    Private _Control As AbstractControl
    ''' <summary>
    ''' Vrací control
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property Control() As AbstractControl
        Get
            Return _Control
        End Get
    End Property

    Public Sub New(ByVal Control As AbstractControl)
        ' Delegates with no calling form and FormTypes.SimpleForm.
        Me.New(Control, Nothing, Enums.FormTypes.SimpleForm)
    End Sub

    Public Sub New(ByVal Control As AbstractControl, ByVal CallForm As Object, ByVal FormType As FormTypes)
        MyBase.New(CallForm, FormType)
        ' _Control is assigned before InitializeComponent, so Control is already available while
        ' the designer code runs.
        _Control = Control
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs BeforeDoCommand, then AfterDoCommand, and returns result. The hooks' Boolean results
    ''' are ignored, so the call returns Nothing unless an override sets result.
    ''' </summary>
    Public Overridable Function DoCommand(ByVal Sender As Object, ByVal Args As System.Collections.Hashtable) As Object Implements ICommand.DoCommand
        result = Nothing
        Me.BeforeDoCommand(Sender, Args)
        Me.AfterDoCommand(Sender, Args)
        Return result
    End Function

    Public Overridable Function BeforeDoCommand(ByVal sender As Object, ByVal args As System.Collections.Hashtable) As Boolean Implements ICommand.BeforeDoCommand
        Return True
    End Function

    Public Overridable Function AfterDoCommand(ByVal sender As Object, ByVal args As System.Collections.Hashtable) As Boolean Implements ICommand.AfterDoCommand
        Return True
    End Function
End Class
