' Stand-in for controls and members of the commercial WinForms control library (Infragistics.Win.*)
' that the V4 dashboard (006) calls, which can't be had: currency, picture, masked, formatted-text and
' progress controls, expandable group boxes, the desktop alert, the calculation manager, the flow
' layout manager, UI elements for hit tests, each on Windows Forms' own controls.

Namespace Infragistics.Win

    Public Enum DropDownStyle
        [Default] = 0
        DropDown
        DropDownList
    End Enum

    Public Enum SoundEvents
        None = 0
        [Default]
        Asterisk
        Beep
        Exclamation
        Hand
        Question
        Warning
    End Enum

    <Flags>
    Public Enum AppearancePropFlags As Long
        None = 0
        BackColor = 1
        BackColor2 = 2
        ForeColor = 4
        BorderColor = 8
        FontData = 16
        Image = 32
        TextHAlign = 64
        TextVAlign = 128
        AllRender = &HFFFF
    End Enum

    ''' <summary>The resolved look of one element, filled in by InitAppearance.</summary>
    Public Structure AppearanceData
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property ForeColor As Color
        Public Property BorderColor As Color
        Public Property Image As Object
        Public Property TextHAlign As HAlign
        Public Property TextVAlign As VAlign
    End Structure

    ''' <summary>
    ''' A rectangle of a control that stands for one thing on it (a row, a cell, an appointment),
    ''' with its child elements; hit tests walk down to the innermost element under a point.
    ''' </summary>
    Public Class UIElement
        Private ReadOnly m_Children As New List(Of UIElement)
        Public Sub New(parent As UIElement)
            Me.Parent = parent
        End Sub
        Public Sub New(parent As UIElement, context As Object)
            Me.New(parent)
            Me.Context = context
        End Sub
        Public ReadOnly Property Parent As UIElement
        Public Property Rect As Rectangle
        Public Property Context As Object
        Public Overridable ReadOnly Property ChildElements As List(Of UIElement)
            Get
                Return m_Children
            End Get
        End Property
        ''' <summary>The innermost element whose Rect holds the point, or Nothing when none does.</summary>
        Public Overridable Function ElementFromPoint(point As Point) As UIElement
            If Not Rect.Contains(point) Then Return Nothing
            For Each child In ChildElements
                Dim hit = child.ElementFromPoint(point)
                If hit IsNot Nothing Then Return hit
            Next
            Return Me
        End Function
        ''' <summary>The thing of the given type this element or (when searching up) one of its parents stands for.</summary>
        Public Function GetContext(type As Type, Optional searchUpward As Boolean = True) As Object
            Dim e = Me
            While e IsNot Nothing
                If e.Context IsNot Nothing AndAlso type.IsInstanceOfType(e.Context) Then Return e.Context
                If Not searchUpward Then Exit While
                e = e.Parent
            End While
            Return Nothing
        End Function
        Public Function GetContext() As Object
            Dim e = Me
            While e IsNot Nothing
                If e.Context IsNot Nothing Then Return e.Context
                e = e.Parent
            End While
            Return Nothing
        End Function
        Public Function GetAncestor(type As Type) As UIElement
            Dim e = Parent
            While e IsNot Nothing
                If type.IsInstanceOfType(e) Then Return e
                e = e.Parent
            End While
            Return Nothing
        End Function
        ''' <summary>Fills in the element's look; derived elements change what they draw differently.</summary>
        Protected Overridable Sub InitAppearance(ByRef appearance As AppearanceData, ByRef requestedProps As AppearancePropFlags)
        End Sub
        ''' <summary>The element's look as InitAppearance resolves it.</summary>
        Public Function ResolveAppearance() As AppearanceData
            Dim data As New AppearanceData()
            Dim props = AppearancePropFlags.AllRender
            InitAppearance(data, props)
            Return data
        End Function
        Public Overridable Sub Draw(g As Graphics)
            Dim data = ResolveAppearance()
            If Not data.BackColor.IsEmpty Then
                Using b As New SolidBrush(data.BackColor)
                    g.FillRectangle(b, Rect)
                End Using
            End If
            For Each child In ChildElements
                child.Draw(g)
            Next
        End Sub
    End Class

    Public Class ImageUIElement
        Inherits UIElement
        Public Sub New(parent As UIElement, image As Image)
            MyBase.New(parent)
            Me.Image = image
        End Sub
        Public Property Image As Image
        Public Overrides Sub Draw(g As Graphics)
            MyBase.Draw(g)
            If Image IsNot Nothing Then g.DrawImage(Image, Rect)
        End Sub
    End Class

    Public Class EditorWithTextDisplayTextUIElement
        Inherits UIElement
        Public Sub New(parent As UIElement, text As String)
            MyBase.New(parent)
            Me.Text = text
        End Sub
        Public Property Text As String
        Public Overrides Sub Draw(g As Graphics)
            MyBase.Draw(g)
            Dim data = ResolveAppearance()
            Using b As New SolidBrush(If(data.ForeColor.IsEmpty, SystemColors.ControlText, data.ForeColor))
                g.DrawString(Text, SystemFonts.DefaultFont, b, Rect)
            End Using
        End Sub
    End Class

    Partial Public Class Appearance
        Public Property StyleResourceName As String
        ''' <summary>Puts every setting back to its default.</summary>
        Public Sub Reset()
            BackColor = Color.Empty
            BackColor2 = Color.Empty
            ForeColor = Color.Empty
            BorderColor = Color.Empty
            Image = Nothing
        End Sub
        Public Sub ResetForeColor()
            ForeColor = Color.Empty
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.Layout

    Public Enum DefaultableFlowLayoutAlignment
        [Default] = 0
        Near
        Center
        Far
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinScrollBar

    Public Enum ScrollBarDisplayStyle
        Automatic = 0
        Always
        Never
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>A money editor: a number editor of two decimal places whose Value is a Decimal.</summary>
    Public Class UltraCurrencyEditor
        Inherits UltraNumericEditor
        Public Sub New()
            NumericType = NumericType.Decimal
            DecimalPlaces = 2
            ThousandsSeparator = True
        End Sub
        Public Property PromptChar2 As Char
        Public Shadows Property Value As Decimal
            Get
                Return CDec(MyBase.Value)
            End Get
            Set(value As Decimal)
                MyBase.Value = value
            End Set
        End Property
    End Class

    ''' <summary>A picture box that keeps the image's proportions when MaintainAspectRatio is set.</summary>
    Public Class UltraPictureBox
        Inherits PictureBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
        End Sub
        Public Property Appearance As New Appearance()
        Public Property BorderShadowColor As Color
        Public Property DrawBorderShadow As Boolean
        Public Property UseAppStyling As Boolean = True
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public Property MaintainAspectRatio As Boolean
            Get
                Return SizeMode = PictureBoxSizeMode.Zoom
            End Get
            Set(value As Boolean)
                SizeMode = If(value, PictureBoxSizeMode.Zoom, PictureBoxSizeMode.StretchImage)
            End Set
        End Property
        Public Shadows Property Image As Object
            Get
                Return MyBase.Image
            End Get
            Set(value As Object)
                MyBase.Image = TryCast(value, Image)
            End Set
        End Property
    End Class

    ''' <summary>Hosts one control as the editor of grid cells; the stand-in only keeps its settings.</summary>
    Public Class UltraControlContainerEditor
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property Name As String
        Public Property ContainingControl As ContainerControl
        Public Property EditingControl As Control
        Public Property RenderingControl As Control
    End Class

End Namespace

Namespace Infragistics.Win.FormattedLinkLabel

    ''' <summary>Shows formatted text (simple markup); the stand-in shows the text with its tags taken out.</summary>
    Public Class UltraFormattedTextEditor
        Inherits TextBox
        Private m_Value As Object
        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            BorderStyle = System.Windows.Forms.BorderStyle.None
        End Sub
        Public Property ScrollBarDisplayStyle As UltraWinScrollBar.ScrollBarDisplayStyle
        Public Property Appearance As New Appearance()
        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property
        ''' <summary>The formatted text; what shows is its plain text, line breaks kept.</summary>
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                m_Value = value
                Dim s = If(value Is Nothing, "", value.ToString())
                s = System.Text.RegularExpressions.Regex.Replace(s, "<br\s*/?>|</p>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                s = System.Text.RegularExpressions.Regex.Replace(s, "<[^>]+>", "")
                Text = System.Net.WebUtility.HtmlDecode(s)
            End Set
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinMaskedEdit

    Public Enum EditAsType
        UseSpecifiedMask = 0
        [String]
        [Text]
        [Integer]
        [Double]
        [Date]
        Currency
    End Enum

    ''' <summary>A text box whose input follows a mask ("#" a digit, other characters as written).</summary>
    Public Class UltraMaskedEdit
        Inherits MaskedTextBox
        Public Property EditAs As EditAsType
        Public Property NonAutoSizeHeight As Integer
        Public Property Appearance As New Appearance()
        Public Property InputMask As String
            Get
                Return Mask.Replace("0"c, "#"c)
            End Get
            Set(value As String)
                Mask = If(value, "").Replace("#"c, "0"c)
            End Set
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinProgressBar

    Public Enum ProgressBarStyle
        [Default] = 0
        Continuous
        Blocks
        Segmented
    End Enum

    Public Class UltraProgressBar
        Inherits ProgressBar
        Public Property TextVisible As Boolean = True
        Public Property Appearance As New Appearance()
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinCalcManager

    ''' <summary>Evaluates column formulas of the grids that name it; the stand-in keeps the form it belongs to.</summary>
    Public Class UltraCalcManager
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property ContainingControl As ContainerControl
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinDataSource

    Public Class UltraDataBand
        Public Property Key As String
    End Class

    Public Class UltraDataSource
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property Band As New UltraDataBand()
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.Misc

    Public Enum GroupBoxBorderStyle
        [Default] = 0
        None
        Rectangular3D
        RectangularInset
        RectangularSolid
        Rounded
        RoundedFlat
        HeaderSolid
    End Enum

    Public Enum DesktopAlertStyle
        [Default] = 0
        Office2007
        WindowsLive
    End Enum

    ''' <summary>The panel that holds an expandable group box's controls.</summary>
    Public Class UltraExpandableGroupBoxPanel
        Inherits Panel
    End Class

    ''' <summary>A group box that a click on its caption collapses to the caption and opens again to ExpandedSize.</summary>
    Public Class UltraExpandableGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Private m_Expanded As Boolean = True
        Private m_ExpandedSize As Size
        Public Event ExpandedStateChanged As EventHandler
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property Appearance As New Appearance()
        Public Property ViewStyle As GroupBoxViewStyle
        Public Property ExpandedSize As Size
            Get
                If m_ExpandedSize.IsEmpty Then Return Size
                Return m_ExpandedSize
            End Get
            Set(value As Size)
                m_ExpandedSize = value
                If m_Expanded Then Size = value
            End Set
        End Property
        Public Property Expanded As Boolean
            Get
                Return m_Expanded
            End Get
            Set(value As Boolean)
                If m_Expanded = value Then Return
                If m_Expanded Then m_ExpandedSize = Size
                m_Expanded = value
                Height = If(value, ExpandedSize.Height, Font.Height + 6)
                For Each c As Control In Controls
                    c.Visible = value
                Next
                RaiseEvent ExpandedStateChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y <= Font.Height + 4 Then Expanded = Not Expanded
        End Sub
    End Class

    ''' <summary>Lays its container's controls out one after another (vertically or horizontally).</summary>
    Public Class UltraFlowLayoutManager
        Inherits Component
        Implements ISupportInitialize
        Private m_Container As Control
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
        Public Property Orientation As Orientation = Orientation.Horizontal
        Public Property WrapItems As Boolean = True
        Public Property HorizontalAlignment As Layout.DefaultableFlowLayoutAlignment
        Public Property VerticalAlignment As Layout.DefaultableFlowLayoutAlignment
        Public Property HorizontalGap As Integer = 2
        Public Property VerticalGap As Integer = 2
        Public Property ContainerControl As Control
            Get
                Return m_Container
            End Get
            Set(value As Control)
                If m_Container IsNot Nothing Then RemoveHandler m_Container.Layout, AddressOf ContainerLayout
                m_Container = value
                If m_Container IsNot Nothing Then AddHandler m_Container.Layout, AddressOf ContainerLayout
            End Set
        End Property
        Private Sub ContainerLayout(sender As Object, e As LayoutEventArgs)
            PerformLayout()
        End Sub
        ''' <summary>Places the visible controls one after another from the top left.</summary>
        Public Sub PerformLayout()
            If m_Container Is Nothing Then Return
            Dim x = HorizontalGap
            Dim y = VerticalGap
            For Each c As Control In m_Container.Controls
                If Not c.Visible Then Continue For
                c.Location = New Point(x, y)
                If Orientation = Orientation.Vertical Then
                    y += c.Height + VerticalGap
                Else
                    x += c.Width + HorizontalGap
                End If
            Next
        End Sub
    End Class

    Public Class UltraDesktopAlertButton
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As String
        Public Property ToolTipText As String
        Public Property Appearance As New Appearance()
        Public Property Visible As Boolean = True
    End Class

    Public Class UltraDesktopAlertButtonsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraDesktopAlertButton)
        Public Overloads Function Add(key As String) As UltraDesktopAlertButton
            Dim b As New UltraDesktopAlertButton(key)
            Add(b)
            Return b
        End Function
        Default Public Overloads ReadOnly Property Item(key As String) As UltraDesktopAlertButton
            Get
                Return Me.FirstOrDefault(Function(b) String.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    ''' <summary>What one alert window shows.</summary>
    Public Class UltraDesktopAlertShowWindowInfo
        Public Property Key As String
        Public Property Caption As String
        Public Property Text As String
        Public Property FooterText As String
        Public Property Image As Image
        Public Property Data As Object
        Public Property Sound As SoundEvents
    End Class

    Public Class AlertButtonClickedEventArgs
        Inherits EventArgs
        Public Sub New(button As UltraDesktopAlertButton, windowInfo As UltraDesktopAlertShowWindowInfo)
            Me.Button = button
            Me.WindowInfo = windowInfo
        End Sub
        Public ReadOnly Property Button As UltraDesktopAlertButton
        Public ReadOnly Property WindowInfo As UltraDesktopAlertShowWindowInfo
    End Class

    Public Class DesktopAlertLinkClickedEventArgs
        Inherits EventArgs
        Public Sub New(windowInfo As UltraDesktopAlertShowWindowInfo)
            Me.WindowInfo = windowInfo
        End Sub
        Public ReadOnly Property WindowInfo As UltraDesktopAlertShowWindowInfo
    End Class

    ''' <summary>
    ''' A small window at the bottom right of the screen with a caption, text, footer and a row of
    ''' buttons; a click on the text raises DesktopAlertLinkClicked, on a button AlertButtonClicked.
    ''' </summary>
    Public Class UltraDesktopAlert
        Inherits Component
        Private ReadOnly m_Windows As New Dictionary(Of String, UltraDesktopAlertShowWindowInfo)(StringComparer.OrdinalIgnoreCase)
        Public Event AlertButtonClicked As EventHandler(Of AlertButtonClickedEventArgs)
        Public Event DesktopAlertLinkClicked As EventHandler(Of DesktopAlertLinkClickedEventArgs)
        Public ReadOnly Property AlertButtons As New UltraDesktopAlertButtonsCollection()
        Public Property Style As DesktopAlertStyle
        Public Property ButtonImageSize As Size
        Public Property AutoClose As DefaultableBoolean
        Public Property AutoCloseDelay As Integer = 7000
        Public Property TreatTextAsLink As DefaultableBoolean
        Public Property TreatCaptionAsLink As DefaultableBoolean
        Public Property TreatFooterTextAsLink As DefaultableBoolean

        Public Function GetWindowInfo(key As String) As UltraDesktopAlertShowWindowInfo
            Dim info As UltraDesktopAlertShowWindowInfo = Nothing
            m_Windows.TryGetValue(If(key, ""), info)
            Return info
        End Function

        Public Sub Show(windowInfo As UltraDesktopAlertShowWindowInfo)
            m_Windows(If(windowInfo.Key, "")) = windowInfo
            Dim f As New Form() With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False, .TopMost = True,
                .StartPosition = FormStartPosition.Manual, .Size = New Size(320, 180), .Text = StripTags(windowInfo.Caption)}
            Dim area = Screen.PrimaryScreen.WorkingArea
            f.Location = New Point(area.Right - f.Width, area.Bottom - f.Height)
            Dim text As New LinkLabel() With {.Dock = DockStyle.Fill, .Text = StripTags(windowInfo.Text)}
            AddHandler text.Click, Sub() RaiseEvent DesktopAlertLinkClicked(Me, New DesktopAlertLinkClickedEventArgs(windowInfo))
            Dim buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 26}
            For Each b In AlertButtons.Where(Function(x) x.Visible)
                Dim btn As New Button() With {.Text = If(b.Appearance.Image Is Nothing, b.Key, ""), .Image = TryCast(b.Appearance.Image, Image), .Width = 24, .Height = 22}
                AddHandler btn.Click, Sub() RaiseEvent AlertButtonClicked(Me, New AlertButtonClickedEventArgs(b, windowInfo))
                buttons.Controls.Add(btn)
            Next
            Dim footer As New Label() With {.Dock = DockStyle.Bottom, .Text = StripTags(windowInfo.FooterText)}
            f.Controls.Add(text)
            f.Controls.Add(footer)
            f.Controls.Add(buttons)
            If AutoClose <> DefaultableBoolean.False Then
                Dim t As New Timer() With {.Interval = AutoCloseDelay}
                AddHandler t.Tick, Sub()
                                       t.Stop()
                                       f.Close()
                                   End Sub
                t.Start()
            End If
            f.Show()
        End Sub

        Private Shared Function StripTags(s As String) As String
            If s Is Nothing Then Return ""
            s = System.Text.RegularExpressions.Regex.Replace(s, "<br\s*/?>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return System.Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(s, "<[^>]+>", ""))
        End Function
    End Class

End Namespace

Namespace Infragistics.Win.IGControls

    Public Class IGMenuItem
        Inherits MenuItem
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            MyBase.New(text)
        End Sub
        Public Sub New(text As String, onClick As EventHandler)
            MyBase.New(text, onClick)
        End Sub
    End Class

    Public Class IGContextMenu
        Inherits ContextMenu
        Public Sub New()
        End Sub
        Public Sub New(items As MenuItem())
            MyBase.New(items)
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinListView

    ''' <summary>The selected items of a list view, as the library's items.</summary>
    Public Class UltraListViewSelectedItemsCollection
        Implements IEnumerable(Of UltraListViewItem)
        Private ReadOnly m_Owner As UltraListView
        Friend Sub New(owner As UltraListView)
            m_Owner = owner
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_Owner.BaseSelectedItems.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As UltraListViewItem
            Get
                Return CType(m_Owner.BaseSelectedItems(index), UltraListViewItem)
            End Get
        End Property
        Public Sub Add(item As UltraListViewItem)
            item.Selected = True
        End Sub
        Public Sub Clear()
            For Each i In Me.ToList()
                i.Selected = False
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of UltraListViewItem) Implements IEnumerable(Of UltraListViewItem).GetEnumerator
            Return m_Owner.BaseSelectedItems.Cast(Of UltraListViewItem)().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Partial Public Class UltraListView
        Private m_SelectedItems As UltraListViewSelectedItemsCollection
        Friend ReadOnly Property BaseSelectedItems As SelectedListViewItemCollection
            Get
                Return MyBase.SelectedItems
            End Get
        End Property
        Public Shadows ReadOnly Property SelectedItems As UltraListViewSelectedItemsCollection
            Get
                If m_SelectedItems Is Nothing Then m_SelectedItems = New UltraListViewSelectedItemsCollection(Me)
                Return m_SelectedItems
            End Get
        End Property
        Public Property UseFlatMode As DefaultableBoolean
        Public Event ItemDoubleClick As EventHandler(Of ItemDoubleClickEventArgs)
        Public Shadows Event ItemSelectionChanged As EventHandler(Of ItemSelectionChangedEventArgs)

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim hit = TryCast(GetItemAt(e.X, e.Y), UltraListViewItem)
            If hit IsNot Nothing Then RaiseEvent ItemDoubleClick(Me, New ItemDoubleClickEventArgs(hit))
        End Sub

        Protected Overrides Sub OnItemSelectionChanged(e As ListViewItemSelectionChangedEventArgs)
            MyBase.OnItemSelectionChanged(e)
            RaiseEvent ItemSelectionChanged(Me, New ItemSelectionChangedEventArgs(SelectedItems))
        End Sub
    End Class

    Public Class ItemDoubleClickEventArgs
        Inherits EventArgs
        Public Sub New(item As UltraListViewItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraListViewItem
    End Class

    Public Class ItemSelectionChangedEventArgs
        Inherits EventArgs
        Public Sub New(selectedItems As UltraListViewSelectedItemsCollection)
            Me.SelectedItems = selectedItems
        End Sub
        Public ReadOnly Property SelectedItems As UltraListViewSelectedItemsCollection
    End Class

    Partial Public Class ItemSettings
        Public Property DefaultImage As Image
    End Class

    Partial Public Class UltraListViewSubItemColumn
        Public Property DataType As Type = GetType(String)
        Public Property VisibleInDetailsView As DefaultableBoolean
    End Class

End Namespace
