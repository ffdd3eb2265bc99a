''' <summary>
''' The base class for all form controllers.
''' </summary>
Public MustInherit Class AbstractControl
    Implements ICommand, IObserver

    Protected CallForm As Form    ' the form calling the controller
    Protected View As AbstractForm    ' the view
    Public Model As AbstractModel    ' the model
    Protected result As Object    ' method result

    ''' <summary>
    ''' Constructor of the controller.
    ''' </summary>
    ''' <param name="CallForm">
    ''' The form that has instantiated the controller.
    ''' This is the calling form
    ''' </param>
    Public Sub New(ByVal CallForm As Form)
        ' Only the calling form is stored here. Model and View stay Nothing until a subclass or
        ' caller sets them, and DoCommand skips the model call while Model is Nothing.
        Me.CallForm = CallForm
    End Sub

    ''' <summary>Executes a command on the controller.</summary>
    ''' <param name="Sender">The command sender.</param>
    ''' <param name="Args">
    ''' Parameters of the command as name/value pairs. The method will
    ''' use these parameters.
    ''' </param>
    ''' <returns>
    ''' The DoCommand method (default) just returns the value that the Model.DoCommand
    ''' has returned for the given command.
    ''' </returns>
    ''' <remarks>
    ''' This DoCommand method simply calls the Model.DoCommand and returns its return value.
    ''' <example>
    ''' The controller of TermyekListForm <see cref="TermekListForm"/>
    ''' </example>
    ''' </remarks>
    Public Overridable Function DoCommand(ByVal Sender As Object, ByVal Args As Collections.Hashtable) As Object Implements ICommand.DoCommand
        Try
            ' Reset so that a skipped or blocked command returns Nothing instead of the result of
            ' the previous call.
            Me.result = Nothing
            If BeforeDoCommand(Sender, Args) Then
                ' The model is called only when the sender's runtime type name is exactly
                ' "CaltaVik.DbButton". Subclasses of that button and all other senders leave the
                ' result as Nothing.
                If Me.Model IsNot Nothing AndAlso Sender.GetType.ToString = "CaltaVik.DbButton" Then
                    Me.result = Me.Model.DoCommand(Sender, Args)
                End If
            End If
            ' Runs even when BeforeDoCommand returned False or the model was not called. Its
            ' return value is ignored.
            AfterDoCommand(Sender, Args)
            Return Me.result
        Catch ex As Exception
            ' Exceptions from BeforeDoCommand, the model and AfterDoCommand all end up here. Throw
            ' rethrows with the original stack trace.
            If Not OnException(ex) Then
                ' Throw exception if not handled
                Throw
            End If
            ' A handled exception makes DoCommand return Nothing.
            Exit Function
        End Try
    End Function

    ''' <summary>Handles the exceptions.</summary>
    ''' <param name="ex">An exception object. Contains the exception data.</param>
    ''' <returns>
    ''' Returns false by default. In this case the caller of this function 
    ''' (DoCommand) will throw the exception again.
    ''' </returns>
    Public Overridable Function OnException(ByVal ex As System.Exception) As Boolean
        ' False makes DoCommand rethrow. Override and return True to swallow the exception.
        Return False
    End Function

    ''' <summary>The function is called before the command execution.</summary>
    ''' <param name="sender">The command sender (e.g. a button object).</param>
    ''' <param name="args">The parameters of the command as name/value pairs.</param>
    ''' <returns>
    ''' Returns true by default. If false, the command should not be executed. 
    ''' </returns>
    Protected Overridable Function BeforeDoCommand(ByVal sender As Object, ByVal args As Collections.Hashtable) As Boolean Implements ICommand.BeforeDoCommand
        ' Returning False skips the model call, but AfterDoCommand still runs.
        Return True
    End Function

    ''' <summary>The function is called after the command execution.</summary>
    ''' <param name="sender">The command sender (e.g. a button object).</param>
    ''' <param name="args">The parameters of the command as name/value pairs.</param>
    Protected Overridable Function AfterDoCommand(ByVal sender As Object, ByVal args As Collections.Hashtable) As Boolean Implements ICommand.AfterDoCommand
        Return True
    End Function

    ''' <summary>Invokes the view update after the observed
    ''' object is changed.
    ''' </summary>
    ''' <remarks>
    ''' Does nothing by default. Derived controllers override it to
    ''' refresh their view when the model sends a notification.
    ''' </remarks>
    Public Overridable Sub Update() Implements IObserver.Update
    End Sub

    ''' <summary>Invokes the view update with parameters after the observed
    ''' object is changed.
    ''' </summary>
    ''' <remarks>
    ''' Does nothing by default. Derived controllers override it to
    ''' refresh their view when the model sends a notification.
    ''' </remarks>
    Public Overridable Sub Update(ByVal args As Object) Implements IObserver.Update
    End Sub
End Class
