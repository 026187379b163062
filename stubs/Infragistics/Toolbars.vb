' Stand-in for Infragistics.Win.UltraWinToolbars: the toolbars manager builds a MenuStrip for the
' main menu bar and a ToolStrip for each other toolbar in the top dock area of its form. Each item
' takes caption, shortcut, image and visibility from the tool of the same key in the manager's
' Tools (SharedProps); a click raises ToolClick with that tool. The MDI window list lists the open
' MDI children of the form.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinToolbars

    ' The designers cast 2 for the style that another form names OfficeXP.
    Public Enum ToolbarStyle
        OfficeXP = 2
    End Enum

    Public Enum DockedPosition
        Top
        Bottom
        Left
        Right
    End Enum

    ' The designers cast 2 for the merge type that another form names MergeItems.
    Public Enum MenuMergeType
        MergeItems = 2
    End Enum

    Public Enum MdiWindowListCommandDisplayStyle
        [Default]
        Hide
    End Enum

    Public Delegate Sub ToolClickEventHandler(sender As Object, e As ToolClickEventArgs)

    Public Class ToolClickEventArgs
        Inherits EventArgs

        Public Sub New(tool As ToolBase)
            Me.Tool = tool
        End Sub

        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Friend ReadOnly DockAreas As New List(Of UltraToolbarsDockArea)

        Public Event ToolClick As ToolClickEventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property DesignerFlags As Integer
        Public Property DockWithinContainer As Control
        Public Property ImageTransparentColor As Color
        Public Property LockToolbars As Boolean
        Public Property ShowFullMenusDelay As Integer
        Public Property Style As ToolbarStyle
        Public ReadOnly Property OptionSets As New List(Of OptionSet)
        Public ReadOnly Property Toolbars As New ToolbarsCollection
        Public ReadOnly Property Tools As New ToolsCollection

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Build()
        End Sub

        ''' <summary>Puts the toolbars into the top dock area, row 0 at the top.</summary>
        Private Sub Build()
            ' Every toolbar goes into the top dock area and DockedColumn is never read, so in this
            ' stub a toolbar cannot sit at another edge or beside another toolbar in the same row,
            ' as it can in Infragistics.
            Dim area As UltraToolbarsDockArea = DockAreas.Find(Function(a) a.DockedPosition = DockedPosition.Top)
            If area Is Nothing Then Return
            Dim bars As New List(Of UltraToolbar)(Toolbars)
            bars.Sort(Function(a, b) b.DockedRow.CompareTo(a.DockedRow))
            For Each bar As UltraToolbar In bars
                Dim strip As ToolStrip = If(bar.IsMainMenuBar, New MenuStrip, New ToolStrip)
                strip.Text = bar.Text
                ' Grips are always hidden and LockToolbars is only stored, so toolbars here can
                ' never be dragged, unlike an unlocked Infragistics toolbar.
                strip.GripStyle = ToolStripGripStyle.Hidden
                strip.Dock = DockStyle.Top
                For Each tool As ToolBase In bar.Tools
                    AddItem(strip.Items, tool, bar.IsMainMenuBar)
                Next
                area.Controls.Add(strip)
                Dim frm As Form = TryCast(DockWithinContainer, Form)
                If bar.IsMainMenuBar AndAlso frm IsNot Nothing AndAlso frm.IsMdiContainer Then frm.MainMenuStrip = DirectCast(strip, MenuStrip)
            Next
        End Sub

        Private Function RootTool(tool As ToolBase) As ToolBase
            Return If(Tools.Contains(tool.Key), Tools(tool.Key), tool)
        End Function

        Private Sub AddItem(items As ToolStripItemCollection, instance As ToolBase, inMenu As Boolean)
            Dim root As ToolBase = RootTool(instance)
            ' A ListTool gives no item at all in this stub, while in Infragistics a list tool
            ' shows its list entries in the menu.
            If TypeOf root Is ListTool Then Return
            If instance.InstanceProps.IsFirstInGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator)
            If TypeOf root Is MdiWindowListTool Then
                ' Marks the place where the MDI children are listed when the menu opens.
                items.Add(New ToolStripSeparator With {.Tag = root, .Available = False})
                Return
            End If
            Dim props As SharedProps = root.SharedProps
            Dim item As ToolStripItem
            If TypeOf root Is PopupMenuTool Then
                Dim popup As ToolStripDropDownItem = If(inMenu, CType(New ToolStripMenuItem, ToolStripDropDownItem), New ToolStripDropDownButton)
                For Each child As ToolBase In DirectCast(root, PopupMenuTool).Tools
                    AddItem(popup.DropDownItems, child, True)
                Next
                AddHandler popup.DropDownOpening, AddressOf PopupOpening
                item = popup
            ElseIf inMenu Then
                Dim mi As New ToolStripMenuItem
                Dim keys As Keys = CType(props.Shortcut, Keys)
                If props.Shortcut <> Shortcut.None AndAlso ToolStripManager.IsValidShortcut(keys) Then mi.ShortcutKeys = keys
                item = mi
            Else
                item = New ToolStripButton
            End If
            ' An image set as an Integer index gives no Picture, so such a tool shows no image in
            ' this stub, unlike Infragistics, which resolves the index against the manager's
            ' images.
            Dim img As Image = props.AppearancesSmall.Appearance.Picture
            If img IsNot Nothing Then item.Image = img
            If Not inMenu AndAlso img IsNot Nothing Then item.DisplayStyle = ToolStripItemDisplayStyle.Image
            ' A hidden tool does nothing, also not through its shortcut (the menu item keeps it while hidden).
            If Not TypeOf root Is PopupMenuTool Then AddHandler item.Click, Sub(s, e) If props.Visible Then OnToolClick(root)
            props.Attach(item)
            items.Add(item)
            If TypeOf root Is StateButtonTool Then DirectCast(root, StateButtonTool).ShowChecked()
        End Sub

        Private Sub OnToolClick(tool As ToolBase)
            Dim state As StateButtonTool = TryCast(tool, StateButtonTool)
            ' The state button toggles on its own here because OptionSetKey is ignored; in
            ' Infragistics the state buttons of one option set form a group in which checking one
            ' unchecks the others.
            If state IsNot Nothing Then state.Checked = Not state.Checked
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub

        ''' <summary>Fills the MDI window list of a menu that is opening with the form's MDI children.</summary>
        Private Sub PopupOpening(sender As Object, e As EventArgs)
            Dim items As ToolStripItemCollection = DirectCast(sender, ToolStripDropDownItem).DropDownItems
            Dim marker As ToolStripItem = Nothing
            For i As Integer = items.Count - 1 To 0 Step -1
                If TypeOf items(i).Tag Is Form Then
                    items.RemoveAt(i)
                ElseIf TypeOf items(i).Tag Is MdiWindowListTool Then
                    marker = items(i)
                End If
            Next
            Dim frm As Form = TryCast(DockWithinContainer, Form)
            If marker Is Nothing OrElse frm Is Nothing Then Return
            Dim children As Form() = frm.MdiChildren
            marker.Available = children.Length > 0 AndAlso DirectCast(marker.Tag, ToolBase).InstanceProps.IsFirstInGroup
            Dim index As Integer = items.IndexOf(marker)
            For Each child As Form In children
                Dim target As Form = child
                Dim mi As New ToolStripMenuItem(child.Text) With {.Tag = child, .Checked = child Is frm.ActiveMdiChild}
                AddHandler mi.Click, Sub(s, ev) target.Activate()
                index += 1
                items.Insert(index, mi)
            Next
        End Sub
    End Class

    ''' <summary>The area at one edge of the form that holds the docked toolbars.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Control

        Private _position As DockedPosition
        Private _manager As UltraToolbarsManager

        Public Property DockedPosition As DockedPosition
            Get
                Return _position
            End Get
            Set(value As DockedPosition)
                _position = value
                Select Case value
                    Case DockedPosition.Top
                        Dock = DockStyle.Top
                    Case DockedPosition.Bottom
                        Dock = DockStyle.Bottom
                    Case DockedPosition.Left
                        Dock = DockStyle.Left
                    Case DockedPosition.Right
                        Dock = DockStyle.Right
                End Select
            End Set
        End Property

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return _manager
            End Get
            Set(value As UltraToolbarsManager)
                If _manager IsNot Nothing Then _manager.DockAreas.Remove(Me)
                _manager = value
                If _manager IsNot Nothing Then _manager.DockAreas.Add(Me)
            End Set
        End Property

        ' The area is as high as the toolbars in it.
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If Controls.Count = 0 Then Return
            Dim h As Integer = 0
            For Each c As Control In Controls
                h += c.Height
            Next
            If Height <> h Then Height = h
        End Sub
    End Class

    Public Class UltraToolbar
        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property IsMainMenuBar As Boolean
        Public Property Text As String
        Public ReadOnly Property Tools As New ToolsCollection
    End Class

    Public Class ToolbarsCollection
        Inherits List(Of UltraToolbar)
    End Class

    Public Class ToolsCollection
        Inherits KeyedCollection(Of String, ToolBase)

        Public Sub AddRange(tools As ToolBase())
            For Each tool As ToolBase In tools
                Add(tool)
            Next
        End Sub

        Protected Overrides Function GetKeyForItem(item As ToolBase) As String
            Return item.Key
        End Function
    End Class

    Public Class OptionSet
        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
    End Class

    Public MustInherit Class ToolBase
        Protected Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
        Public ReadOnly Property SharedProps As New SharedProps
        Public ReadOnly Property InstanceProps As New InstanceProps
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class StateButtonTool
        Inherits ToolBase

        Private _checked As Boolean

        Public Sub New(key As String, optionSetKey As String)
            MyBase.New(key)
            Me.OptionSetKey = optionSetKey
        End Sub

        Public ReadOnly Property OptionSetKey As String

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                ShowChecked()
            End Set
        End Property

        Friend Sub ShowChecked()
            For Each item As ToolStripItem In SharedProps.Items
                If TypeOf item Is ToolStripMenuItem Then DirectCast(item, ToolStripMenuItem).Checked = _checked
                If TypeOf item Is ToolStripButton Then DirectCast(item, ToolStripButton).Checked = _checked
            Next
        End Sub
    End Class

    Public Class PopupMenuTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public ReadOnly Property Tools As New ToolsCollection
    End Class

    Public Class MdiWindowListTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public Property DisplayArrangeIconsCommand As MdiWindowListCommandDisplayStyle
        Public Property DisplayCascadeCommand As MdiWindowListCommandDisplayStyle
        Public Property DisplayCloseWindowsCommand As MdiWindowListCommandDisplayStyle
        Public Property DisplayMinimizeCommand As MdiWindowListCommandDisplayStyle
        Public Property DisplayTileHorizontalCommand As MdiWindowListCommandDisplayStyle
        Public Property DisplayTileVerticalCommand As MdiWindowListCommandDisplayStyle
    End Class

    Public Class ListTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public Property DisplayCheckmark As Boolean
        Public Property MaxItemsToDisplay As Integer
        Public Property MoreItemsText As String
    End Class

    ''' <summary>The settings that all instances of a tool share; changes show on every item of the tool.</summary>
    Public Class SharedProps
        Private _caption As String = ""
        Private _visible As Boolean = True
        Friend ReadOnly Items As New List(Of ToolStripItem)

        Public Property Shortcut As Shortcut
        ''' <summary>
        ''' MergeOrder and MergeType are only stored; this stub merges no menus of MDI children into
        ''' the parent's menu bar, as Infragistics does.
        ''' </summary>
        Public Property MergeOrder As Integer
        Public Property MergeType As MenuMergeType
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                For Each item As ToolStripItem In Items
                    ShowCaption(item)
                Next
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                For Each item As ToolStripItem In Items
                    item.Available = value
                Next
            End Set
        End Property

        Friend Sub Attach(item As ToolStripItem)
            Items.Add(item)
            ShowCaption(item)
            item.Available = _visible
        End Sub

        Private Sub ShowCaption(item As ToolStripItem)
            item.Text = _caption
            item.ToolTipText = _caption.Replace("&", "")
        End Sub
    End Class

    Public Class InstanceProps
        Public Property IsFirstInGroup As Boolean
    End Class

    Public Class AppearancesSmall
        Public Property Appearance As New Appearance
    End Class

End Namespace
