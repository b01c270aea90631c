' Stand-in for the core types of the commercial WinForms control library's Infragistics.Win namespace
' (Appearance, value lists, the shared enums), which can't be had. Plain classes with the members
' the program's designers set and its code reads.

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum Alpha
        [Default] = 0
        Opaque = 1
        Transparent = 2
        UseAlphaLevel = 3
    End Enum

    Public Enum GradientStyle
        [Default] = 0
        None
        Vertical
        Horizontal
        BackwardDiagonal
        ForwardDiagonal
        Elliptical
        Rectangular
        Circular
        VerticalBump
        HorizontalBump
        GlassTop20
        GlassTop37
        GlassTop50
    End Enum

    Public Enum GradientAlignment
        [Default] = 0
        Element
        Client
        Form
        Container
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None
        Dotted
        Dashed
        Solid
        Inset
        Raised
        InsetSoft
        RaisedSoft
        Etched
        Rounded1
        Rounded4
    End Enum

    Public Enum UIElementButtonStyle
        [Default] = 0
        Flat
        Button
        Button3D
        PopupBorderless
        Borderless
        Office2007RibbonButton
        WindowsVistaButton
    End Enum

    Public Enum HAlign
        [Default] = 0
        Left
        Center
        Right
    End Enum

    Public Enum VAlign
        [Default] = 0
        Top
        Middle
        Bottom
    End Enum

    Public Enum TextTrimming
        [Default] = 0
        None
        Character
        Word
        EllipsisCharacter
        EllipsisWord
        EllipsisPath
    End Enum

    Public Enum HeaderStyle
        [Default] = 0
        Standard
        XPThemed
        WindowsXPCommand
        WindowsVista
    End Enum

    Public Enum ToolTipDisplayStyle
        [Default] = 0
        Standard
        BalloonTip
        Office2007
        WindowsVista
    End Enum

    Public Enum ToolTipImage
        [Default] = 0
        None
        [Error]
        Info
        Warning
        Custom
    End Enum

    Public Enum RelativePosition
        Before = 0
        After
        BeforeItem
        AfterItem
        BeforeTarget = Before
        AfterTarget = After
    End Enum

    Public Enum EmbeddableElementDisplayStyle
        [Default] = 0
        Standard
        Office2000
        OfficeXP
        Office2003
        VisualStudio2005
        Office2007
        WindowsVista
    End Enum

    ''' <summary>Font settings of an Appearance.</summary>
    Public Class FontData
        Public Property Name As String
        Public Property SizeInPoints As Single
        Public Property BoldAsString As String = "Default"
        Public Property ItalicAsString As String = "Default"
        Public Property UnderlineAsString As String = "Default"
        Public Property StrikeoutAsString As String = "Default"
        Public Property Bold As DefaultableBoolean
            Get
                Return ParseBool(BoldAsString)
            End Get
            Set(value As DefaultableBoolean)
                BoldAsString = value.ToString()
            End Set
        End Property
        Public Property Italic As DefaultableBoolean
            Get
                Return ParseBool(ItalicAsString)
            End Get
            Set(value As DefaultableBoolean)
                ItalicAsString = value.ToString()
            End Set
        End Property
        Public Property Underline As DefaultableBoolean
            Get
                Return ParseBool(UnderlineAsString)
            End Get
            Set(value As DefaultableBoolean)
                UnderlineAsString = value.ToString()
            End Set
        End Property
        Private Shared Function ParseBool(s As String) As DefaultableBoolean
            Dim result As DefaultableBoolean
            If [Enum].TryParse(s, True, result) Then Return result
            Return DefaultableBoolean.Default
        End Function
    End Class

    ''' <summary>How an element looks: colours, gradient, image, font, alignment.</summary>
    Public Class Appearance
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Property Key As String
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColorDisabled As Color = Color.Empty
        Public Property BackColorDisabled2 As Color = Color.Empty
        Public Property BackColorAlpha As Alpha
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackHatchStyle As Integer
        Public Property BorderColor As Color = Color.Empty
        Public Property BorderColor2 As Color = Color.Empty
        Public Property BorderAlpha As Alpha
        Public Property ForeColor As Color = Color.Empty
        Public Property ForeColorDisabled As Color = Color.Empty
        Public Property ForegroundAlpha As Alpha
        Public Property AlphaLevel As Short
        Public Property Image As Object
        Public Property ImageAlpha As Alpha
        Public Property ImageBackground As Image
        Public Property ImageBackgroundAlpha As Alpha
        Public Property ImageBackgroundStyle As Integer
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        Public Property TextHAlign As HAlign
        Public Property TextVAlign As VAlign
        Public Property TextTrimming As TextTrimming
        Public Property ThemedElementAlpha As Alpha
        Public Property Cursor As Cursor
        Public ReadOnly Property FontData As New FontData()
        Public Property TextHAlignAsString As String
            Get
                Return TextHAlign.ToString()
            End Get
            Set(value As String)
                TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
            End Set
        End Property
        Public Property TextVAlignAsString As String
            Get
                Return TextVAlign.ToString()
            End Get
            Set(value As String)
                TextVAlign = CType([Enum].Parse(GetType(VAlign), value, True), VAlign)
            End Set
        End Property

        ''' <summary>Puts the colours, font weight and image that are set on a Windows Forms control.</summary>
        Friend Sub ApplyTo(ctl As Control)
            If ctl Is Nothing Then Return
            If Not BackColor.IsEmpty AndAlso BackColorAlpha <> Alpha.Transparent Then ctl.BackColor = BackColor
            If BackColorAlpha = Alpha.Transparent Then
                Try
                    ctl.BackColor = Color.Transparent
                Catch ex As ArgumentException
                End Try
            End If
            If Not ForeColor.IsEmpty Then ctl.ForeColor = ForeColor
            If FontData.Bold = DefaultableBoolean.True AndAlso Not ctl.Font.Bold Then ctl.Font = New Font(ctl.Font, ctl.Font.Style Or FontStyle.Bold)
            Dim img = TryCast(Image, Image)
            If TypeOf ctl Is Label Then
                If img IsNot Nothing Then CType(ctl, Label).Image = img
                CType(ctl, Label).TextAlign = ToContentAlignment(CType(ctl, Label).TextAlign)
            ElseIf TypeOf ctl Is ButtonBase Then
                If img IsNot Nothing Then CType(ctl, ButtonBase).Image = img
            End If
        End Sub

        Private Function ToContentAlignment(current As ContentAlignment) As ContentAlignment
            If TextHAlign = HAlign.Default AndAlso TextVAlign = VAlign.Default Then Return current
            Dim row As Integer = If(TextVAlign = VAlign.Middle, 1, If(TextVAlign = VAlign.Bottom, 2, 0))
            Dim col As Integer = If(TextHAlign = HAlign.Center, 1, If(TextHAlign = HAlign.Right, 2, 0))
            Return CType(1 << (row * 4 + col), ContentAlignment)
        End Function
    End Class

    ''' <summary>Appearances collection by key, as on a layout.</summary>
    Public Class AppearancesCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Appearance)
        Protected Overrides Function GetKeyForItem(item As Appearance) As String
            Return item.Key
        End Function
        Public Overloads Function Add(key As String) As Appearance
            Dim a As New Appearance(key)
            MyBase.Add(a)
            Return a
        End Function
    End Class

    ''' <summary>One entry of a ValueList: a stored value and the text shown for it.</summary>
    Public Class ValueListItem
        Public Sub New()
        End Sub
        Public Sub New(dataValue As Object)
            Me.DataValue = dataValue
        End Sub
        Public Sub New(dataValue As Object, displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub
        Public Property DataValue As Object
        Private m_DisplayText As String
        Public Property DisplayText As String
            Get
                If m_DisplayText Is Nothing AndAlso DataValue IsNot Nothing Then Return DataValue.ToString()
                Return m_DisplayText
            End Get
            Set(value As String)
                m_DisplayText = value
            End Set
        End Property
        Public Property Tag As Object
        Public Property Appearance As New Appearance()
        Public Property Enabled As Boolean = True
        Public Property Index As Integer
        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)
        Public Overloads Function Add(dataValue As Object) As ValueListItem
            Dim item As New ValueListItem(dataValue)
            MyBase.Add(item)
            Return item
        End Function
        Public Overloads Function Add(dataValue As Object, displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            MyBase.Add(item)
            Return item
        End Function
        Public Sub AddRange(items As ValueListItem())
            For Each it In items
                MyBase.Add(it)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As ValueListItem)
            MyBase.InsertItem(index, item)
            Reindex()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Reindex()
        End Sub
        Private Sub Reindex()
            For i = 0 To Count - 1
                Items(i).Index = i
            Next
        End Sub
        ''' <summary>The first item whose DataValue equals the value, or Nothing.</summary>
        Public Function ValueListItemFromValue(value As Object) As ValueListItem
            For Each it In Me
                If Object.Equals(it.DataValue, value) Then Return it
                If it.DataValue IsNot Nothing AndAlso value IsNot Nothing AndAlso it.DataValue.ToString() = value.ToString() Then Return it
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>A list of values with display texts, for combos, option sets and grid cells.</summary>
    Public Class ValueList
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Property Key As String
        Public Property Tag As Object
        Public Property DisplayStyle As ValueListDisplayStyle
        Public Property SortStyle As ValueListSortStyle
        Public Property SelectedIndex As Integer = -1
        Public ReadOnly Property ValueListItems As New ValueListItemsCollection()
        Public Function FindByDataValue(value As Object) As ValueListItem
            Return ValueListItems.ValueListItemFromValue(value)
        End Function
    End Class

    Public Enum ValueListDisplayStyle
        [Default] = 0
        DisplayText
        Picture
        DisplayTextAndPicture
        DataValue
        DataValueAndPicture
    End Enum

    Public Enum ValueListSortStyle
        None = 0
        Ascending
        Descending
    End Enum

    Public Class ValueListsCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, ValueList)
        Protected Overrides Function GetKeyForItem(item As ValueList) As String
            Return item.Key
        End Function
        Public Overloads Function Add(key As String) As ValueList
            Dim v As New ValueList(key)
            MyBase.Add(v)
            Return v
        End Function
        Public Sub AddRange(lists As ValueList())
            For Each v In lists
                MyBase.Add(v)
            Next
        End Sub
        Public Function Exists(key As String) As Boolean
            Return Contains(key)
        End Function
    End Class

End Namespace
