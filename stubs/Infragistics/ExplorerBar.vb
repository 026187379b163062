' Stand-in for Infragistics.Win.UltraWinExplorerBar: an Outlook-style navigation pane with a header
' naming the selected group, that group's container below it and a button for each visible group
' at the bottom. A click on a button selects its group.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinExplorerBar

    ' The designers cast 2 and 6 for the styles that another form names SmallImages and ControlContainer.
    Public Enum GroupStyle
        SmallImages = 2
        ControlContainer = 6
    End Enum

    ' The designer casts 3 for the style that another form names OutlookNavigationPane.
    Public Enum UltraExplorerBarStyle
        OutlookNavigationPane = 3
    End Enum

    ' The designer casts 4 for the style that another form names Office2003.
    Public Enum UltraExplorerBarViewStyle
        Office2003 = 4
    End Enum

    Public Delegate Sub GroupEventHandler(sender As Object, e As GroupEventArgs)

    Public Class GroupEventArgs
        Inherits EventArgs

        Public Sub New(group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub

        Public ReadOnly Property Group As UltraExplorerBarGroup
    End Class

    Public Class UltraExplorerBar
        Inherits Control
        Implements ISupportInitialize

        Private Const HeaderHeight As Integer = 24
        Private Const ButtonHeight As Integer = 26
        Private ReadOnly _header As Label
        Private _selected As UltraExplorerBarGroup

        Public Event ActiveGroupChanged As GroupEventHandler
        Public Event SelectedGroupChanged As GroupEventHandler

        Public Sub New()
            Groups = New UltraExplorerBarGroupsCollection(Me)
            _header = New Label With {.Dock = DockStyle.None, .TextAlign = ContentAlignment.MiddleLeft,
                                      .BackColor = SystemColors.ControlDark, .ForeColor = SystemColors.ControlLightLight}
            _header.Font = New Font(_header.Font, FontStyle.Bold)
            Controls.Add(_header)
        End Sub

        Public ReadOnly Property Groups As UltraExplorerBarGroupsCollection
        Public ReadOnly Property GroupSettings As New GroupSettings
        Public Property AcceptsFocus As DefaultableBoolean
        Public Property ImageSizeLarge As Size
        Public Property ImageTransparentColor As Color
        Public Property NavigationAllowGroupReorder As Boolean
        Public Property Style As UltraExplorerBarStyle
        Public Property ViewStyle As UltraExplorerBarViewStyle

        Friend ReadOnly Property SelectedGroup As UltraExplorerBarGroup
            Get
                Return _selected
            End Get
        End Property

        Friend Sub GroupAdded(group As UltraExplorerBarGroup)
            Dim button As New Button With {.Text = group.Text, .TextAlign = ContentAlignment.MiddleLeft,
                                           .ImageAlign = ContentAlignment.MiddleLeft, .TextImageRelation = TextImageRelation.ImageBeforeText,
                                           .FlatStyle = FlatStyle.Flat, .Image = group.Settings.AppearancesSmall.HeaderAppearance.Picture}
            AddHandler button.Click, Sub(s, e)
                                         RaiseEvent ActiveGroupChanged(Me, New GroupEventArgs(group))
                                         SelectGroup(group)
                                     End Sub
            group.Button = button
            Controls.Add(button)
            If _selected Is Nothing Then _selected = group
            PerformLayout()
        End Sub

        Friend Sub SelectGroup(group As UltraExplorerBarGroup)
            If group Is _selected Then Return
            _selected = group
            PerformLayout()
            RaiseEvent SelectedGroupChanged(Me, New GroupEventArgs(group))
        End Sub

        ''' <summary>
        ''' Every visible group gets a full-width button stacked upward from the bottom, with no
        ''' overflow area and no splitter, so many groups leave the selected container little or no
        ''' height; the real Outlook-style pane moves groups that do not fit into a row of small
        ''' buttons.
        ''' </summary>
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If Groups Is Nothing Then Return ' during the base constructor
            Dim bottom As Integer = Height
            For i As Integer = Groups.Count - 1 To 0 Step -1
                Dim button As Button = Groups(i).Button
                button.Visible = Groups(i).Visible
                If Not button.Visible Then Continue For
                bottom -= ButtonHeight
                button.Bounds = New Rectangle(0, bottom, Width, ButtonHeight)
            Next
            _header.Bounds = New Rectangle(0, 0, Width, HeaderHeight)
            _header.Text = If(_selected Is Nothing, "", _selected.Text)
            Dim area As New Rectangle(0, HeaderHeight, Width, Math.Max(0, bottom - HeaderHeight))
            For Each group As UltraExplorerBarGroup In Groups
                If group.Container Is Nothing Then Continue For
                If group Is _selected Then
                    group.Container.Bounds = area
                    group.Container.Visible = True
                Else
                    group.Container.Visible = False
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

    Public Class UltraExplorerBarGroupsCollection
        Inherits KeyedCollection(Of String, UltraExplorerBarGroup)

        Private ReadOnly _owner As UltraExplorerBar

        Friend Sub New(owner As UltraExplorerBar)
            _owner = owner
        End Sub

        Public Sub AddRange(groups As UltraExplorerBarGroup())
            For Each group As UltraExplorerBarGroup In groups
                Add(group)
                group.Bar = _owner
                _owner.GroupAdded(group)
            Next
        End Sub

        Protected Overrides Function GetKeyForItem(item As UltraExplorerBarGroup) As String
            Return item.Key
        End Function
    End Class

    ''' <summary>
    ''' A group here holds no items, only a container, and ItemSettings is kept but shapes nothing,
    ''' while real groups list items that these settings style.
    ''' </summary>
    Public Class UltraExplorerBarGroup
        Private _text As String = ""
        Private _visible As Boolean = True
        Friend Bar As UltraExplorerBar
        Friend Button As Button

        Public Property Key As String
        Public Property Tag As Object
        Public Property Container As UltraExplorerBarContainerControl
        Public ReadOnly Property Settings As New GroupSettings
        Public ReadOnly Property ItemSettings As New ItemSettings

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If Button IsNot Nothing Then Button.Text = value
                If Bar IsNot Nothing Then Bar.PerformLayout()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Bar IsNot Nothing Then Bar.PerformLayout()
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return Bar IsNot Nothing AndAlso Bar.SelectedGroup Is Me
            End Get
            Set(value As Boolean)
                If value AndAlso Bar IsNot Nothing Then Bar.SelectGroup(Me)
            End Set
        End Property
    End Class

    Public Class UltraExplorerBarContainerControl
        Inherits Panel
    End Class

    Public Class GroupSettings
        Public Property Style As GroupStyle
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
    End Class

    Public Class ItemSettings
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
    End Class

    Public Class AppearancesSmall
        Public Property Appearance As New Appearance
        Public Property EditAppearance As New Appearance
        Public Property HeaderAppearance As New Appearance
    End Class

End Namespace
