' Stand-in for Infragistics.Win.UltraWinEditors of the commercial WinForms control library, which
' can't be had: the editors sit on Windows Forms' own TextBox, CheckBox, DateTimePicker,
' NumericUpDown and ComboBox, with the library's Value, Appearance and styling properties.

Namespace Infragistics.Win.UltraWinEditors

    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property AlwaysInEditMode As Boolean
        Public Property NullText As String
        Public Property Nullable As Boolean = True
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public Event ValueChanged As EventHandler
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub
        ''' <summary>The text as a value.</summary>
        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
            End Set
        End Property
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private m_Appearance As Appearance
        Public Property Appearance As Appearance
            Get
                If m_Appearance Is Nothing Then m_Appearance = New Appearance()
                Return m_Appearance
            End Get
            Set(value As Appearance)
                m_Appearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property
        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property
        Public Property UseAppStyling As Boolean = True
        Public Property GlyphInfo As Object
    End Class

    ''' <summary>A date editor whose Value may be Nothing (no date).</summary>
    Public Class UltraDateTimeEditor
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private m_HasValue As Boolean = True
        Public Property AlwaysInEditMode As Boolean
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property Nullable As Boolean = True
        Public Property NullText As String
        Public Property MaskInput As String
        Public Property FormatString As String
        Public Property DropDownButtonDisplayStyle As Integer
        Public Shadows Property Value As Object
            Get
                If Not m_HasValue Then Return Nothing
                Return MyBase.Value
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    m_HasValue = False
                    MyBase.Text = ""
                Else
                    m_HasValue = True
                    MyBase.Value = CDate(value)
                End If
            End Set
        End Property
        Public Property DateTime As Date
            Get
                Return MyBase.Value
            End Get
            Set(value As Date)
                m_HasValue = True
                MyBase.Value = value
            End Set
        End Property
    End Class

    Public Enum NumericType
        [Integer] = 0
        [Double]
        [Decimal]
        [Single]
    End Enum

    ''' <summary>A number editor whose Value is an Object.</summary>
    Public Class UltraNumericEditor
        Inherits NumericUpDown
        Public Sub New()
            Maximum = Decimal.MaxValue
            Minimum = Decimal.MinValue
        End Sub
        Public Property MaskInput As String
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property NumericType As NumericType
        Public Property PromptChar As Char = "_"c
        Public Property Nullable As Boolean
        Public Property MinValue As Object
            Get
                Return Minimum
            End Get
            Set(value As Object)
                Minimum = CDec(value)
            End Set
        End Property
        Public Property MaxValue As Object
            Get
                Return Maximum
            End Get
            Set(value As Object)
                Maximum = CDec(value)
            End Set
        End Property
        Public Shadows Property Value As Object
            Get
                Return MyBase.Value
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    MyBase.Value = Math.Max(0D, Minimum)
                Else
                    MyBase.Value = CDec(value)
                End If
            End Set
        End Property
    End Class

    ''' <summary>A set of option buttons, one per item; Value is the checked item's DataValue.</summary>
    Public Class UltraOptionSet
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private ReadOnly m_Items As New ValueListItemsCollection()
        Private m_CheckedIndex As Integer = -1
        Public Event ValueChanged As EventHandler
        Public Property Appearance As New Appearance()
        Public Property ItemAppearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public Property ItemSpacingHorizontal As Integer
        Public Property ItemSpacingVertical As Integer
        Public Property ItemOrigin As Point
        Public Property GlyphInfo As Object
        Public ReadOnly Property Items As ValueListItemsCollection
            Get
                Return m_Items
            End Get
        End Property
        Public Property CheckedIndex As Integer
            Get
                Return m_CheckedIndex
            End Get
            Set(value As Integer)
                If value = m_CheckedIndex Then Return
                m_CheckedIndex = value
                SyncButtons()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property CheckedItem As ValueListItem
            Get
                If m_CheckedIndex < 0 OrElse m_CheckedIndex >= m_Items.Count Then Return Nothing
                Return m_Items(m_CheckedIndex)
            End Get
            Set(value As ValueListItem)
                CheckedIndex = m_Items.IndexOf(value)
            End Set
        End Property
        Public Property Value As Object
            Get
                Dim item = CheckedItem
                Return If(item Is Nothing, Nothing, item.DataValue)
            End Get
            Set(value As Object)
                Dim item = m_Items.ValueListItemFromValue(value)
                CheckedIndex = If(item Is Nothing, -1, m_Items.IndexOf(item))
            End Set
        End Property

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            If Controls.Count <> m_Items.Count Then BuildButtons()
            MyBase.OnLayout(levent)
        End Sub

        Private Sub BuildButtons()
            Controls.Clear()
            Dim y = 2
            For i = 0 To m_Items.Count - 1
                Dim rb As New RadioButton() With {.Text = m_Items(i).DisplayText, .Tag = i, .AutoSize = True, .Location = New Point(2, y)}
                y += rb.PreferredSize.Height + ItemSpacingVertical
                AddHandler rb.CheckedChanged, AddressOf ButtonChanged
                Controls.Add(rb)
            Next
            SyncButtons()
        End Sub

        Private Sub SyncButtons()
            For Each rb As RadioButton In Controls.OfType(Of RadioButton)()
                rb.Checked = (CInt(rb.Tag) = m_CheckedIndex)
            Next
        End Sub

        Private Sub ButtonChanged(sender As Object, e As EventArgs)
            Dim rb = CType(sender, RadioButton)
            If rb.Checked Then CheckedIndex = CInt(rb.Tag)
        End Sub
    End Class

    ''' <summary>Picks a colour; Color holds it.</summary>
    Public Class UltraColorPicker
        Inherits Button
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private m_Color As Color = Color.Black
        Public Event ColorChanged As EventHandler
        Public Event ValueChanged As EventHandler
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value
                BackColor = value
                RaiseEvent ColorChanged(Me, EventArgs.Empty)
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Value As Object
            Get
                Return m_Color
            End Get
            Set(value As Object)
                Color = CType(value, Color)
            End Set
        End Property
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Using dlg As New ColorDialog() With {.Color = m_Color}
                If dlg.ShowDialog(Me) = DialogResult.OK Then Color = dlg.Color
            End Using
        End Sub
    End Class

    ''' <summary>A drop-down list editor on a ComboBox; Value is the selected item's DataValue.</summary>
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private ReadOnly m_Items As New ValueListItemsCollection()
        Public Event ValueChanged As EventHandler
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property NullText As String
        Public Shadows ReadOnly Property Items As ValueListItemsCollection
            Get
                Return m_Items
            End Get
        End Property
        Public Property Value As Object
            Get
                Dim it = TryCast(SelectedItem, ValueListItem)
                If it IsNot Nothing Then Return it.DataValue
                If DataSource IsNot Nothing Then Return SelectedValue
                Return Nothing
            End Get
            Set(value As Object)
                If DataSource IsNot Nothing Then
                    SelectedValue = value
                    Return
                End If
                SyncItems()
                SelectedItem = m_Items.ValueListItemFromValue(value)
            End Set
        End Property
        Private Sub SyncItems()
            If MyBase.Items.Count = m_Items.Count Then Return
            MyBase.Items.Clear()
            For Each it In m_Items
                MyBase.Items.Add(it)
            Next
        End Sub
        Protected Overrides Sub OnCreateControl()
            SyncItems()
            MyBase.OnCreateControl()
        End Sub
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    Public Enum TrackBarViewStyle
        [Default] = 0
        Standard
        MicrosoftOffice2003
        Office2007
        VisualStudio2005
    End Enum

    ''' <summary>Track bar: Windows Forms' TrackBar with MinValue/MaxValue names.</summary>
    Public Class UltraTrackBar
        Inherits TrackBar
        Public Property MaxValue As Integer
            Get
                Return Maximum
            End Get
            Set(ByVal value As Integer)
                Maximum = value
            End Set
        End Property
        Public Property MinValue As Integer
            Get
                Return Minimum
            End Get
            Set(ByVal value As Integer)
                Minimum = value
            End Set
        End Property
        Public Property ViewStyle As TrackBarViewStyle
    End Class

End Namespace
