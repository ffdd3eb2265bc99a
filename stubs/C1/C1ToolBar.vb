' Stand-in for the ComponentOne C1.Win.C1Command toolbar, main menu and command dock, written from
' the callers in this repository. C1ToolBar is a ToolStrip and C1MainMenu a MenuStrip whose items
' are built from their command links (a link to a command menu opens a drop-down of its links);
' a command's Enabled, Visible, Text, Image and Checked show on its items at once.
Namespace C1.Win.C1Command

    Public Class C1ToolBar
        Inherits ToolStrip
        Implements ILinkOwner

        Private ReadOnly _links As C1CommandLinks

        Public Sub New()
            MyBase.New()
            _links = New C1CommandLinks(Me)
            Dock = DockStyle.None
        End Sub

        Public ReadOnly Property CommandLinks() As C1CommandLinks
            Get
                Return _links
            End Get
        End Property

        Public Property CommandHolder As C1CommandHolder
        Public Property MinButtonSize As Integer

        ''' <summary>A toolbar that cannot be moved shows no grip.</summary>
        Public Property Movable() As Boolean
            Get
                Return GripStyle = ToolStripGripStyle.Visible
            End Get
            Set(ByVal value As Boolean)
                GripStyle = If(value, ToolStripGripStyle.Visible, ToolStripGripStyle.Hidden)
            End Set
        End Property

        Private Sub LinksChanged(ByVal layout As Boolean) Implements ILinkOwner.LinksChanged
            LinkItems.Show(Items, _links, layout, True)
        End Sub
    End Class

    Public Class C1MainMenu
        Inherits MenuStrip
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

        Public Property CommandHolder As C1CommandHolder

        Private Sub LinksChanged(ByVal layout As Boolean) Implements ILinkOwner.LinksChanged
            LinkItems.Show(Items, _links, layout, False)
        End Sub
    End Class

    ''' <summary>A strip along the top of the form that holds toolbars.</summary>
    Public Class C1CommandDock
        Inherits Panel
        Implements ISupportInitialize

        Public Sub New()
            Dock = DockStyle.Top
        End Sub

        Public Property Id As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Builds and refreshes the ToolStrip items of a list of links; each item's Tag is its link.</summary>
    Friend Module LinkItems

        Friend Sub Show(ByVal items As ToolStripItemCollection, ByVal links As C1CommandLinks, ByVal layout As Boolean, ByVal onBar As Boolean)
            If layout Then Build(items, links, onBar)
            Refresh(items)
        End Sub

        Private Sub Build(ByVal items As ToolStripItemCollection, ByVal links As C1CommandLinks, ByVal onBar As Boolean)
            items.Clear()
            For Each link As C1CommandLink In links
                If link.Delimiter AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator() With {.Tag = link})
                Dim item As ToolStripItem
                Dim menu As C1CommandMenu = TryCast(link.Command, C1CommandMenu)
                If menu IsNot Nothing Then
                    Dim dropDown As ToolStripDropDownItem
                    If onBar Then dropDown = New ToolStripDropDownButton() Else dropDown = New ToolStripMenuItem()
                    Build(dropDown.DropDownItems, menu.CommandLinks, False)
                    item = dropDown
                ElseIf onBar Then
                    item = New ToolStripButton()
                Else
                    item = New ToolStripMenuItem()
                End If
                If onBar Then item.ImageScaling = ToolStripItemImageScaling.None
                item.Tag = link
                AddHandler item.Click, AddressOf ItemClick
                items.Add(item)
            Next
        End Sub

        Private Sub Refresh(ByVal items As ToolStripItemCollection)
            For Each item As ToolStripItem In items
                Dim link As C1CommandLink = TryCast(item.Tag, C1CommandLink)
                If link Is Nothing Then Continue For
                item.Visible = link.Visible
                If TypeOf item Is ToolStripSeparator Then Continue For
                item.Text = link.Text
                item.ToolTipText = If(link.ToolTipText <> "", link.ToolTipText, link.Text)
                item.Enabled = link.Enabled
                item.Image = If(link.Command Is Nothing, Nothing, link.Command.GetImage())
                If TypeOf item Is ToolStripButton OrElse TypeOf item Is ToolStripDropDownButton Then
                    ' Toolbar buttons show their picture alone, or their text when they have none.
                    item.DisplayStyle = If(item.Image Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.Image)
                End If
                Dim menuItem As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
                If menuItem IsNot Nothing Then menuItem.Checked = link.Command IsNot Nothing AndAlso link.Command.Checked
                Dim dropDown As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
                If dropDown IsNot Nothing Then Refresh(dropDown.DropDownItems)
            Next
        End Sub

        Private Sub ItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim link As C1CommandLink = CType(CType(sender, ToolStripItem).Tag, C1CommandLink)
            If link.Command IsNot Nothing Then link.Command.PerformClick()
        End Sub
    End Module

End Namespace
