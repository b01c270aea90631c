' Stand-in for members of the commercial WinForms control library (Infragistics.Win.*) that the V4
' dashboard (006) calls, which can't be had: added to the plain stand-in's types on Windows Forms'
' own controls.

Namespace Infragistics.Win

    ''' <summary>The editor of a text editor control: its own text box.</summary>
    Public Class EditorWithText
        Public Sub New(textBox As TextBox)
            Me.TextBox = textBox
        End Sub
        Public ReadOnly Property TextBox As TextBox
        Public Property SelectionStart As Integer
            Get
                Return TextBox.SelectionStart
            End Get
            Set(value As Integer)
                TextBox.SelectionStart = value
            End Set
        End Property
    End Class

    Public Enum ToolTipTextStyle
        [Default]
        Raw
        Formatted
    End Enum

    Public Enum ButtonDisplayStyle
        Always
        OnMouseEnter
        OnMouseEnterOrFocus
        Never
        OnFocus
    End Enum

    Public Enum AutoCompleteMode
        [Default]
        None
        Suggest
        Append
        SuggestAppend
    End Enum

    Public Enum SaveSettingsFormat
        Binary
        Xml
    End Enum

    Partial Public Class ValueListItem
        ''' <summary>Whether the item is ticked where its list shows check boxes.</summary>
        Public Property CheckState As CheckState
    End Class

    Partial Public Class FontData
        Public Property Strikeout As DefaultableBoolean
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinToolTip

    Partial Public Class UltraToolTipInfo
        Private m_Formatted As String
        ''' <summary>The tooltip text with simple markup; the plain text is what shows.</summary>
        Public Property ToolTipTextFormatted As String
            Get
                Return m_Formatted
            End Get
            Set(value As String)
                m_Formatted = value
                If value IsNot Nothing Then
                    ToolTipText = System.Text.RegularExpressions.Regex.Replace(value.Replace("<br/>", vbCrLf).Replace("<br />", vbCrLf), "<[^>]+>", "")
                End If
            End Set
        End Property
        Public Property ToolTipTextStyle As ToolTipTextStyle
        Public Property ToolTipTitleAppearance As New Appearance()
    End Class

    Partial Public Class UltraToolTipManager
        Public Property ToolTipTitle As String
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Partial Public Class UltraTab
        ''' <summary>
        ''' The tab's place among the visible tabs of its control, -1 when hidden. Setting it moves the
        ''' tab to that place in the visible order.
        ''' </summary>
        Public Property VisibleIndex As Integer
            Get
                If Control Is Nothing Then Return -1
                Return Control.VisibleTabs.IndexOf(Me)
            End Get
            Set(value As Integer)
                If Control Is Nothing Then Return
                Dim owner As UltraTabControl = Control
                Dim visible As List(Of UltraTab) = owner.VisibleTabs
                If value < 0 OrElse value >= visible.Count OrElse visible(value) Is Me Then Return
                Dim target As UltraTab = visible(value)
                Dim wasSelected As Boolean = Selected
                owner.Tabs.Remove(Me)
                Dim at As Integer = owner.Tabs.IndexOf(target)
                ' Moving forward puts the tab after the one now at that place, backward before it.
                If value > visible.IndexOf(Me) Then at += 1
                owner.Tabs.Insert(at, Me)
                If wasSelected Then Selected = True
            End Set
        End Property
    End Class

    Partial Public Class UltraTabControl
        ''' <summary>The visible tabs, in order.</summary>
        Public ReadOnly Property VisibleTabs As List(Of UltraTab)
            Get
                Dim list As New List(Of UltraTab)
                For Each t As UltraTab In Tabs
                    If t.Visible Then list.Add(t)
                Next
                Return list
            End Get
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    Public MustInherit Class EditorButtonBase
        Public Property Key As String
        Public Property Tag As Object
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property Appearance As New Appearance()
        Public Property Width As Integer
    End Class

    Public Class EditorButton
        Inherits EditorButtonBase
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Property Text As String
        Public Property ButtonStyle As UIElementButtonStyle
    End Class

    Public Class EditorButtonsCollection
        Inherits System.Collections.ObjectModel.Collection(Of EditorButtonBase)
        Default Public Overloads ReadOnly Property Item(key As String) As EditorButtonBase
            Get
                Return Me.FirstOrDefault(Function(b) String.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Sub AddRange(buttons As EditorButtonBase())
            For Each b In buttons
                Add(b)
            Next
        End Sub
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs
        Public Sub New(button As EditorButtonBase, context As Object)
            Me.Button = button
            Me.Context = context
        End Sub
        Public ReadOnly Property Button As EditorButtonBase
        Public ReadOnly Property Context As Object
    End Class

    Public Delegate Sub EditorButtonEventHandler(sender As Object, e As EditorButtonEventArgs)

    Partial Public Class UltraTextEditor
        Public ReadOnly Property ButtonsRight As New EditorButtonsCollection()
        Public ReadOnly Property ButtonsLeft As New EditorButtonsCollection()
        Public Event EditorButtonClick As EditorButtonEventHandler
        ''' <summary>Raises EditorButtonClick for the given button, as a click on it does.</summary>
        Public Sub PerformEditorButtonClick(button As EditorButtonBase)
            RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs(button, Nothing))
        End Sub
        Private m_Editor As EditorWithText
        ''' <summary>The editor of the text: this text box.</summary>
        Public ReadOnly Property Editor As EditorWithText
            Get
                If m_Editor Is Nothing Then m_Editor = New EditorWithText(Me)
                Return m_Editor
            End Get
        End Property
        Public Property SpellChecker As Object
        Public ReadOnly Property IsInEditMode As Boolean
            Get
                Return Focused
            End Get
        End Property
        ''' <summary>Editing starts when the box takes focus; a handler may cancel it (the box then stays read-only until it leaves).</summary>
        Public Event BeforeEnterEditMode As CancelEventHandler
        Public Event AfterEnterEditMode As EventHandler
        Public Event AfterExitEditMode As EventHandler
        Private m_EditCancelled As Boolean
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            Dim args As New CancelEventArgs()
            RaiseEvent BeforeEnterEditMode(Me, args)
            If args.Cancel Then
                If Not [ReadOnly] Then
                    [ReadOnly] = True
                    m_EditCancelled = True
                End If
                Return
            End If
            RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            If m_EditCancelled Then
                [ReadOnly] = False
                m_EditCancelled = False
                Return
            End If
            RaiseEvent AfterExitEditMode(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class UltraNumericEditor
        Public Property FormatString As String
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle
        Public Property SpinIncrement As Object
        Public Property NullText As String
    End Class

    Partial Public Class UltraDateTimeEditor
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle
        Public Property [ReadOnly] As Boolean
            Get
                Return Not Enabled
            End Get
            Set(value As Boolean)
                Enabled = Not value
            End Set
        End Property
    End Class

    Partial Public Class UltraOptionSet
        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property
    End Class

    Partial Public Class UltraCheckEditor
        Public Property CheckedValue As Object
            Get
                Return Checked
            End Get
            Set(value As Object)
                Checked = value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso CBool(value)
            End Set
        End Property
        Public Event CheckedValueChanged As EventHandler
        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            RaiseEvent CheckedValueChanged(Me, e)
        End Sub
    End Class

    Partial Public Class UltraComboEditor
        ''' <summary>Whether the typed text matches an item of the list.</summary>
        Public Function IsItemInList() As Boolean
            Return FindStringExact(Text) >= 0
        End Function
    End Class

End Namespace

Namespace Infragistics.Win.Misc

    Partial Public Class UltraGroupBox
        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property
    End Class

    Partial Public Class UltraLabel
        Public Property UseOsThemes As DefaultableBoolean
        Public Property ImageTransparentColor As Color
    End Class

    Partial Public Class UltraButton
        Public Property UseOsThemes As DefaultableBoolean
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinListView

    Partial Public Class UltraListViewMainColumn
        Public Property Width As Integer
            Get
                Return If(m_Owner.Columns.Count = 0, 0, m_Owner.Columns(0).Width)
            End Get
            Set(value As Integer)
                If m_Owner.Columns.Count = 0 Then m_Owner.Columns.Add("", value) Else m_Owner.Columns(0).Width = value
            End Set
        End Property
        Public Property DataType As Type = GetType(String)
        Public Property VisiblePositionInDetailsView As Integer
        Public Property Sorting As Sorting
    End Class

    Public Enum Sorting
        None
        Ascending
        Descending
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    Partial Public Class UltraOptionSet
        ''' <summary>The option set's items as a value list (the same item objects).</summary>
        Public ReadOnly Property ValueList As ValueList
            Get
                Dim list As New ValueList()
                For Each i As ValueListItem In Items
                    list.ValueListItems.Add(i)
                Next
                Return list
            End Get
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>Text that a list-bound editor could not take.</summary>
    Public Class ValidationErrorEventArgs
        Inherits EventArgs
        Public Sub New(invalidText As String)
            Me.InvalidText = invalidText
        End Sub
        Public ReadOnly Property InvalidText As String
        ''' <summary>Keeps the focus in the editor.</summary>
        Public Property RetainFocus As Boolean
    End Class

End Namespace

Namespace Infragistics.Win.Printing

    ''' <summary>A print document (the library's adds page headers and footers, which the program doesn't set).</summary>
    Public Class UltraPrintDocument
        Inherits System.Drawing.Printing.PrintDocument
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace

Namespace Infragistics.Shared

    ''' <summary>The names of the web colours (the named colours that are no system colours).</summary>
    Public Class WebColorsCollection
        Inherits List(Of String)
        Public Sub New()
            For Each k As KnownColor In [Enum].GetValues(GetType(KnownColor))
                Dim c = Color.FromKnownColor(k)
                If Not c.IsSystemColor AndAlso c.A = 255 Then Add(c.Name)
            Next
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSpellChecker

    Partial Public Class UltraSpellChecker
        ''' <summary>The word list's file; the stand-in keeps the name and checks nothing against it.</summary>
        Public Property Dictionary As String
        Public Property UserDictionary As String
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTree

    Public Enum NodeStyle
        [Default] = 0
        Standard
        CheckBox
        CheckBoxTriState
        OptionButton
        Synchronized
    End Enum

    Partial Public Class Override
        Public Property NodeStyle As NodeStyle
    End Class

    Public Class InitializeDataNodeEventArgs
        Inherits EventArgs
        Public Sub New(node As UltraTreeNode, reInitialize As Boolean)
            Me.Node = node
            Me.Reinitialize = reInitialize
        End Sub
        Public ReadOnly Property Node As UltraTreeNode
        Public ReadOnly Property Reinitialize As Boolean
    End Class

    Public Class BeforeCheckEventArgs
        Inherits CancelEventArgs
        Public Sub New(node As UltraTreeNode, newValue As CheckState)
            Me.TreeNode = node
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property TreeNode As UltraTreeNode
        Public ReadOnly Property NewValue As CheckState
    End Class

    Partial Public Class UltraTree
        Public Event InitializeDataNode As EventHandler(Of InitializeDataNodeEventArgs)
        Public Shadows Event BeforeCheck As EventHandler(Of BeforeCheckEventArgs)
        ''' <summary>Raises BeforeCheck with the library's arguments; a cancel keeps the node's old state.</summary>
        Protected Overrides Sub OnBeforeCheck(e As TreeViewCancelEventArgs)
            Dim node = TryCast(e.Node, UltraTreeNode)
            If node IsNot Nothing Then
                Dim args As New BeforeCheckEventArgs(node, If(e.Node.Checked, CheckState.Unchecked, CheckState.Checked))
                RaiseEvent BeforeCheck(Me, args)
                e.Cancel = args.Cancel
            End If
            MyBase.OnBeforeCheck(e)
        End Sub
        Friend Sub RaiseInitializeDataNode(node As UltraTreeNode)
            RaiseEvent InitializeDataNode(Me, New InitializeDataNodeEventArgs(node, False))
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinToolbars

    Partial Public Class AppearancesHolder
        Public Property AppearanceOnRibbonGroup As New Appearance()
        Public Property AppearanceOnToolbar As New Appearance()
        Public Property AppearanceOnMenu As New Appearance()
    End Class

    Partial Public Class SharedProps
        Public Property MinWidth As Integer
    End Class

    Partial Public Class ToolInstanceProps
        Public Property Spring As DefaultableBoolean
    End Class

    Partial Public Class ControlContainerTool
        Public Property VerticalDisplayStyle As VerticalDisplayStyle
    End Class

    Partial Public Class UltraToolbarsManager
        Private m_UpdateDepth As Integer
        ''' <summary>The key its saved layout is stored under; the stand-in saves none.</summary>
        Public Property SettingsKey As String
        Public Property SaveSettingsFormat As SaveSettingsFormat
        Public Property Appearance As New Appearance()
        ''' <summary>Hides the toolbars (the ribbon stays as it is).</summary>
        Public Property HideToolbars As Boolean
        ''' <summary>Whether the tools take clicks.</summary>
        Public Property Enabled As Boolean
            Get
                Return m_Strip Is Nothing OrElse m_Strip.Enabled
            End Get
            Set(value As Boolean)
                If m_Strip IsNot Nothing Then m_Strip.Enabled = value
            End Set
        End Property
        ''' <summary>Holds back repainting while many tools change.</summary>
        Public Sub BeginUpdate()
            m_UpdateDepth += 1
            If m_UpdateDepth = 1 AndAlso m_Strip IsNot Nothing Then m_Strip.SuspendLayout()
        End Sub
        Public Sub EndUpdate()
            If m_UpdateDepth = 0 Then Return
            m_UpdateDepth -= 1
            If m_UpdateDepth = 0 AndAlso m_Strip IsNot Nothing Then m_Strip.ResumeLayout()
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinExplorerBar

    Public Enum UltraExplorerBarViewStyle
        [Default] = 0
        Office2000
        Office2003
        Office2007
        XP
        VisualStudio2005
    End Enum

    Public Enum ItemDragStyle
        [Default] = 0
        None
        WithinGroup
        WithinExplorerBar
        Anywhere
    End Enum

    Public Enum AnimationSpeed
        [Default] = 0
        None
        Slow
        Medium
        Fast
    End Enum

    Public Enum ItemHotTrackStyle
        [Default] = 0
        None
        HighlightEntireItem
        HighlightImage
        HighlightText
    End Enum

    Partial Public Class ItemSettings
        Public Property AppearancesLarge As New ItemAppearances()
        Public Property Enabled As DefaultableBoolean
        Public Property HotTrackStyle As ItemHotTrackStyle
        Public Property AllowDragCopy As ItemDragStyle
        Public Property AllowDragMove As ItemDragStyle
        Public Property AllowEdit As DefaultableBoolean
    End Class

    Public Class GroupSettings
        Public Property AllowDrag As DefaultableBoolean
        Public Property AllowEdit As DefaultableBoolean
        Public Property AllowItemDrop As DefaultableBoolean
        Public Property AllowItemUncheck As DefaultableBoolean
        Public Property HotTracking As DefaultableBoolean
        Public Property AppearancesLarge As New ItemAppearances()
        Public Property AppearancesSmall As New ItemAppearances()
    End Class

    Partial Public Class UltraExplorerBarGroup
        Public Property Settings As New GroupSettings()
    End Class

    Partial Public Class UltraExplorerBarGroupsCollection
        Public Function Exists(key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function
    End Class

    Partial Public Class UltraExplorerBarItemsCollection
        Public Function Exists(key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function
    End Class

    Partial Public Class UltraExplorerBar
        Public Property ItemSettings As New ItemSettings()
        Public Property GroupSettings As New GroupSettings()
        Public Property ViewStyle As UltraExplorerBarViewStyle
        Public Property AnimationSpeed As AnimationSpeed
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public Property NavigationOverflowButtonAreaAppearance As New Appearance()
        Public Event GroupClick As EventHandler(Of GroupEventArgs)
        Public Event ItemClick As EventHandler(Of ItemEventArgs)
        ''' <summary>A click on a group's header (after it opens or closes).</summary>
        Protected Sub OnGroupClick(group As UltraExplorerBarGroup)
            RaiseEvent GroupClick(Me, New GroupEventArgs(group))
        End Sub
        ''' <summary>A click on an item.</summary>
        Protected Sub OnItemClick(item As UltraExplorerBarItem)
            RaiseEvent ItemClick(Me, New ItemEventArgs(item))
        End Sub
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs
        Public Sub New(group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub
        Public ReadOnly Property Group As UltraExplorerBarGroup
    End Class

End Namespace
