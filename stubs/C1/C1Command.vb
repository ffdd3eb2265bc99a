' Stand-in for the ComponentOne C1.Win.C1Command library (commands, command links, menus and
' toolbars), written from its callers in this repository: only the members they use. Commands live
' in a C1CommandHolder; toolbars and menus show links to them as Windows Forms ToolStrip items, and
' clicking an item raises its command's Click event.
Namespace C1.Win.C1Command

    Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As ClickEventArgs)

    Public Class ClickEventArgs
        Inherits System.EventArgs
    End Class

    ''' <summary>Whatever shows links: a toolbar, a main menu or a command menu.</summary>
    Friend Interface ILinkOwner
        ''' <param name="layout">True when the items must be built again, False when only their state changed.</param>
        Sub LinksChanged(ByVal layout As Boolean)
    End Interface

    Public Class C1Command
        Inherits Component

        Private _text As String = ""
        Private _toolTipText As String = ""
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _checked As Boolean
        Private _imageIndex As Integer = -1
        Private _image As Image
        Friend Holder As C1CommandHolder

        Public Event Click As ClickEventHandler
        Friend Event Changed(ByVal layout As Boolean)

        Public Property Name As String

        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value : OnChanged(False)
            End Set
        End Property

        Public Property ToolTipText() As String
            Get
                Return _toolTipText
            End Get
            Set(ByVal value As String)
                _toolTipText = value : OnChanged(False)
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value : OnChanged(False)
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value : OnChanged(False)
            End Set
        End Property

        Public Property Checked() As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                _checked = value : OnChanged(False)
            End Set
        End Property

        ''' <summary>Index into the holder's ImageList; used when Image is not set.</summary>
        Public Property ImageIndex() As Integer
            Get
                Return _imageIndex
            End Get
            Set(ByVal value As Integer)
                _imageIndex = value : OnChanged(False)
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value : OnChanged(False)
            End Set
        End Property

        ''' <summary>Raises Click as a click on one of its items does; nothing happens while disabled.</summary>
        Public Sub PerformClick()
            If _enabled Then RaiseEvent Click(Me, New ClickEventArgs())
        End Sub

        Friend Sub OnChanged(ByVal layout As Boolean)
            RaiseEvent Changed(layout)
        End Sub

        Friend Function GetImage() As Image
            If _image IsNot Nothing Then Return _image
            If Holder Is Nothing OrElse Holder.ImageList Is Nothing Then Return Nothing
            If _imageIndex < 0 OrElse _imageIndex >= Holder.ImageList.Images.Count Then Return Nothing
            Return Holder.ImageList.Images(_imageIndex)
        End Function
    End Class

    ''' <summary>A command whose links open a submenu of its own links.</summary>
    Public Class C1CommandMenu
        Inherits C1Command
        Implements ILinkOwner

        Private ReadOnly _links As C1CommandLinks

        Public Sub New()
            _links = New C1CommandLinks(Me)
        End Sub

        Public ReadOnly Property CommandLinks() As C1CommandLinks
            Get
                Return _links
            End Get
        End Property

        Private Sub LinksChanged(ByVal layout As Boolean) Implements ILinkOwner.LinksChanged
            OnChanged(layout)
        End Sub
    End Class

    Public Class C1ContextMenu
        Inherits C1CommandMenu
    End Class

    ''' <summary>
    ''' One place where a command shows. Its own Text and ToolTipText win over the command's when
    ''' set; Enabled and Visible follow the command.
    ''' </summary>
    Public Class C1CommandLink
        Inherits Component

        Private _command As C1Command
        Private _text As String = ""
        Private _toolTipText As String = ""
        Private _delimiter As Boolean
        Friend Owner As ILinkOwner

        Public Property Command() As C1Command
            Get
                Return _command
            End Get
            Set(ByVal value As C1Command)
                If _command IsNot Nothing Then RemoveHandler _command.Changed, AddressOf Notify
                _command = value
                If _command IsNot Nothing Then AddHandler _command.Changed, AddressOf Notify
                Notify(True)
            End Set
        End Property

        Public Property Text() As String
            Get
                If _text = "" AndAlso _command IsNot Nothing Then Return _command.Text
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value : Notify(False)
            End Set
        End Property

        Public Property ToolTipText() As String
            Get
                If _toolTipText = "" AndAlso _command IsNot Nothing Then Return _command.ToolTipText
                Return _toolTipText
            End Get
            Set(ByVal value As String)
                _toolTipText = value : Notify(False)
            End Set
        End Property

        ''' <summary>Shows a separator before the link.</summary>
        Public Property Delimiter() As Boolean
            Get
                Return _delimiter
            End Get
            Set(ByVal value As Boolean)
                _delimiter = value : Notify(True)
            End Set
        End Property

        Public ReadOnly Property Enabled() As Boolean
            Get
                Return _command IsNot Nothing AndAlso _command.Enabled
            End Get
        End Property

        Public ReadOnly Property Visible() As Boolean
            Get
                Return _command Is Nothing OrElse _command.Visible
            End Get
        End Property

        Private Sub Notify(ByVal layout As Boolean)
            If Owner IsNot Nothing Then Owner.LinksChanged(layout)
        End Sub
    End Class

    Public Class C1CommandLinks
        Inherits System.Collections.ObjectModel.Collection(Of C1CommandLink)

        Private ReadOnly _owner As ILinkOwner

        Friend Sub New(ByVal owner As ILinkOwner)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C1CommandLink)
            MyBase.InsertItem(index, item)
            item.Owner = _owner
            _owner.LinksChanged(True)
        End Sub
    End Class

    ''' <summary>Holds a form's commands and the ImageList their ImageIndex refers to.</summary>
    Public Class C1CommandHolder
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _commands As C1Commands
        Private _imageList As ImageList

        Public Sub New()
            _commands = New C1Commands(Me)
        End Sub

        Public ReadOnly Property Commands() As C1Commands
            Get
                Return _commands
            End Get
        End Property

        Public Property ImageList() As ImageList
            Get
                Return _imageList
            End Get
            Set(ByVal value As ImageList)
                _imageList = value
                For Each c As C1Command In _commands
                    c.OnChanged(False)
                Next
            End Set
        End Property

        Public Property Owner As Form
        Public Property SmoothImages As Boolean = True
        Public Property AutoSaveLayout As Boolean = True
        ''' <summary>
        ''' Stored only in this stub; nothing here reads it, so no command state is updated on idle.
        ''' In the ComponentOne holder, True has command state refreshed while the application is
        ''' idle.
        ''' </summary>
        Public Property StateUpdateOnIdle As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1Commands
        Inherits System.Collections.ObjectModel.Collection(Of C1Command)

        Private ReadOnly _holder As C1CommandHolder

        Friend Sub New(ByVal holder As C1CommandHolder)
            _holder = holder
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C1Command)
            MyBase.InsertItem(index, item)
            item.Holder = _holder
            item.OnChanged(False)
        End Sub
    End Class

End Namespace
