' Stand-in for Infragistics.Win: the Appearance object with its FontData, the value list item and the
' shared enumerations, with the members the program's forms use.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum HAlign
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum VAlign
        Middle = 2
    End Enum

    ' The designers cast 2 and 15; other forms name the same buttons Button3D and Office2003ToolbarButton.
    Public Enum UIElementButtonStyle
        FlatButtonControl = 1
        Button3D = 2
        Office2003Button = 3
        VisualStudio2005Toolbar = 4
        WindowsVistaButton = 5
        WindowsXPButton = 6
        WindowsXPButtonEmbossed = 7
        WindowsXPToolbarButton = 8
        WindowsXPToolbarHotTracked = 9
        Office2003ToolbarButton = 15
    End Enum

    Public Enum UIElementBorderStyle
        Solid = 1
    End Enum

    ''' <summary>Colours, image, alignment and font of an element. Changed tells the owner to redraw.</summary>
    Public Class Appearance
        Private _image As Object
        Private _imageHAlign As HAlign
        Private _imageVAlign As VAlign
        Private _textHAlign As HAlign
        Private _textVAlign As VAlign
        Private _foreColor As Color = Color.Empty
        Private _backColor As Color = Color.Empty
        Private ReadOnly _fontData As FontData

        Friend Event Changed As EventHandler

        Public Sub New()
            _fontData = New FontData(Me)
        End Sub

        Public Property Image As Object
            Get
                Return _image
            End Get
            Set(value As Object)
                _image = value
                OnChanged()
            End Set
        End Property

        Public Property ImageHAlign As HAlign
            Get
                Return _imageHAlign
            End Get
            Set(value As HAlign)
                _imageHAlign = value
                OnChanged()
            End Set
        End Property

        Public Property ImageVAlign As VAlign
            Get
                Return _imageVAlign
            End Get
            Set(value As VAlign)
                _imageVAlign = value
                OnChanged()
            End Set
        End Property

        Public Property TextHAlign As HAlign
            Get
                Return _textHAlign
            End Get
            Set(value As HAlign)
                _textHAlign = value
                OnChanged()
            End Set
        End Property

        Public Property TextVAlign As VAlign
            Get
                Return _textVAlign
            End Get
            Set(value As VAlign)
                _textVAlign = value
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                OnChanged()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                OnChanged()
            End Set
        End Property

        Public ReadOnly Property FontData As FontData
            Get
                Return _fontData
            End Get
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The image when it is a picture (an Integer is an index that the owner resolves).</summary>
        Friend ReadOnly Property Picture As Image
            Get
                ' An Integer image gives Nothing here, so only a control that reads Image itself
                ' can use the index; Infragistics resolves such an index against the owning
                ' control's image list.
                Return TryCast(_image, Image)
            End Get
        End Property

        Friend Shared Function ToContentAlignment(h As HAlign, v As VAlign) As ContentAlignment
            Select Case h
                Case HAlign.Left
                    Return ContentAlignment.MiddleLeft
                Case HAlign.Right
                    Return ContentAlignment.MiddleRight
                Case Else
                    Return ContentAlignment.MiddleCenter
            End Select
        End Function

        Friend Shared Function ToHorizontalAlignment(h As HAlign) As HorizontalAlignment
            Select Case h
                Case HAlign.Center
                    Return HorizontalAlignment.Center
                Case HAlign.Right
                    Return HorizontalAlignment.Right
                Case Else
                    Return HorizontalAlignment.Left
            End Select
        End Function
    End Class

    ''' <summary>The font settings of an Appearance; what is left at its default keeps the owner's font.</summary>
    Public Class FontData
        Private ReadOnly _owner As Appearance
        Private _bold As DefaultableBoolean
        Private _strikeout As DefaultableBoolean
        Private _sizeInPoints As Single

        Friend Sub New(owner As Appearance)
            _owner = owner
        End Sub

        Public Property Bold As DefaultableBoolean
            Get
                Return _bold
            End Get
            Set(value As DefaultableBoolean)
                _bold = value
                _owner.OnChanged()
            End Set
        End Property

        Public Property BoldAsString As String
            Get
                Return _bold.ToString
            End Get
            Set(value As String)
                Bold = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property

        Public Property Strikeout As DefaultableBoolean
            Get
                Return _strikeout
            End Get
            Set(value As DefaultableBoolean)
                _strikeout = value
                _owner.OnChanged()
            End Set
        End Property

        Public Property SizeInPoints As Single
            Get
                Return _sizeInPoints
            End Get
            Set(value As Single)
                _sizeInPoints = value
                _owner.OnChanged()
            End Set
        End Property

        ''' <summary>The owner's font changed by these settings, or Nothing when none is set.</summary>
        Friend Function MakeFont(baseFont As Font) As Font
            If _bold = DefaultableBoolean.Default AndAlso _strikeout = DefaultableBoolean.Default AndAlso _sizeInPoints <= 0 Then Return Nothing
            Dim style As FontStyle = baseFont.Style
            If _bold = DefaultableBoolean.True Then style = style Or FontStyle.Bold
            If _bold = DefaultableBoolean.False Then style = style And Not FontStyle.Bold
            If _strikeout = DefaultableBoolean.True Then style = style Or FontStyle.Strikeout
            If _strikeout = DefaultableBoolean.False Then style = style And Not FontStyle.Strikeout
            Dim size As Single = If(_sizeInPoints > 0, _sizeInPoints, baseFont.SizeInPoints)
            Return New Font(baseFont.FontFamily, size, style, GraphicsUnit.Point)
        End Function
    End Class

    ''' <summary>One entry of an option set: the value it stands for and the text it shows.</summary>
    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String
    End Class

End Namespace
