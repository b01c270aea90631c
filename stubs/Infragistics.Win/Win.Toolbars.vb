' Stand-in for Infragistics.Win.UltraWinToolbars of the commercial WinForms control library (the
' toolbars manager with its ribbon, toolbars and tools), which can't be had. The manager keeps
' its tools by key; a tool placed in a ribbon group, toolbar or menu is an instance of the
' manager's tool of that key and shares its SharedProps. With DockWithinContainer set, the manager
' shows its ribbon tabs and toolbars as a plain Windows Forms menu strip whose items raise ToolClick.

Imports System.Collections.ObjectModel

Namespace Infragistics.Win.UltraWinToolbars

    Public Enum RibbonToolSize
        [Default] = 0
        ImageOnly
        Normal
        Large
        Small
    End Enum

    Public Enum DockedPosition
        Top = 0
        Bottom
        Left
        Right
        Floating
    End Enum

    Public Enum ToolDisplayStyle
        [Default] = 0
        ImageOnlyOnToolbars
        TextOnlyInMenus
        TextOnlyAlways
        ImageAndText
        DefaultForToolType
        AppearancesOnly
        ImageOnlyOnRibbon
    End Enum

    Public Enum GrabHandleStyle
        [Default] = 0
        None
        Standard
        Office2003
    End Enum

    Public Enum FormDisplayStyle
        [Default] = 0
        Standard
        RoundedSizable
        RoundedFixed
        None
    End Enum

    Public Enum DropDownArrowStyle
        [Default] = 0
        None
        Standard
        Segmented
    End Enum

    <Flags>
    Public Enum RuntimeCustomizationOptions
        None = 0
        AllowCustomizeDialog = 1
        AllowToolbarCustomization = 2
        All = -1
    End Enum

    Public Enum LabelMenuDisplayStyle
        [Default] = 0
        Always
        IfToolHasItems
        Never
    End Enum

    Public Enum ToolbarStyle
        [Default] = 0
        Office2000
        OfficeXP
        Office2003
        VisualStudio2005
        Office2007
        Office2010
    End Enum

    Public Enum VerticalDisplayStyle
        [Default] = 0
        Hide
        Show
    End Enum

    Public Enum DropDownStyle
        [Default] = 0
        DropDown
        DropDownList
    End Enum


    ''' <summary>Small and large appearance of a tool.</summary>
    Public Class AppearancesHolder
        Public Property Appearance As New Appearance()
        Public Property HotTrackAppearance As New Appearance()
        Public Property PressedAppearance As New Appearance()
    End Class

    ''' <summary>Properties that all instances of one tool share.</summary>
    Public Class SharedProps
        Inherits ToolPropsBase
        Public Sub New()
            Caption = ""
        End Sub
        Public Property CustomizerCaption As String
        Public Property Category As String
        Public Property DescriptionOnMenu As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property ToolTipText As String
        Public Property ToolTipTitle As String
        Public Property StatusText As String
        Public Property Shortcut As Shortcut
        Public Property PopularCommand As Boolean
        Public Property ShowInCustomizer As Boolean = True
        Public Property MergeOrder As Integer
    End Class

    ''' <summary>Properties of one instance of a tool (its place in a group, toolbar or menu).</summary>
    Public Class ToolInstanceProps
        Inherits ToolPropsBase
        Public Property IsFirstInGroup As Boolean
        Public Property PreferredSizeOnRibbon As RibbonToolSize
        Public Property MinimumSizeOnRibbon As RibbonToolSize
        Public Property MaximumSizeOnRibbon As RibbonToolSize
        Public Property Visible As DefaultableBoolean
        Public Property ButtonGroup As String
    End Class

    ''' <summary>What the shared and the instance properties of a tool have in common.</summary>
    Public Class ToolPropsBase
        Public Property Caption As String
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Width As Integer
        Public Property Tag As Object
        Public Property AppearancesSmall As New AppearancesHolder()
        Public Property AppearancesLarge As New AppearancesHolder()
    End Class

    Public Class PopupMenuToolSettings
        Public Property ToolDisplayStyle As ToolDisplayStyle
        Public Property Appearance As New Appearance()
    End Class

    ''' <summary>A command of the toolbars manager, by Key.</summary>
    Partial Public MustInherit Class ToolBase
        Private m_SharedProps As New SharedProps()
        Private m_InstanceProps As ToolInstanceProps
        Friend Owner As ToolsCollection

        Protected Sub New(key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property Tag As Object

        ''' <summary>The tool of the same key in the manager's own Tools, which holds the shared settings.</summary>
        Friend Function RootTool() As ToolBase
            If Owner Is Nothing OrElse Owner.IsRoot Then Return Me
            Dim manager = Owner.Manager
            If manager Is Nothing OrElse Not manager.Tools.Exists(Key) Then Return Me
            Return manager.Tools(Key)
        End Function

        Public ReadOnly Property SharedProps As SharedProps
            Get
                Dim root = RootTool()
                If root IsNot Me Then Return root.SharedProps
                Return m_SharedProps
            End Get
        End Property

        Public ReadOnly Property SharedPropsInternal As SharedProps
            Get
                Return m_SharedProps
            End Get
        End Property

        Public ReadOnly Property InstanceProps As ToolInstanceProps
            Get
                If m_InstanceProps Is Nothing Then m_InstanceProps = New ToolInstanceProps()
                Return m_InstanceProps
            End Get
        End Property

        Public ReadOnly Property ToolbarsManager As UltraToolbarsManager
            Get
                Return If(Owner Is Nothing, Nothing, Owner.Manager)
            End Get
        End Property

        Public Property Control As Control
            Get
                Return RootTool().ControlCore
            End Get
            Set(value As Control)
                RootTool().ControlCore = value
            End Set
        End Property
        Protected Friend Overridable Property ControlCore As Control

        Public ReadOnly Property EnabledResolved As Boolean
            Get
                Return SharedProps.Enabled
            End Get
        End Property

        ''' <summary>Raises the manager's ToolClick for this tool.</summary>
        Public Sub PerformClick()
            Dim manager = ToolbarsManager
            If manager IsNot Nothing Then manager.OnToolClick(New ToolClickEventArgs(Me, Nothing))
        End Sub

        ''' <summary>A new instance of this tool for a group, toolbar or menu.</summary>
        Friend Function CreateInstance() As ToolBase
            Dim copy = CType(MemberwiseClone(), ToolBase)
            copy.m_InstanceProps = Nothing
            copy.Owner = Nothing
            copy.InitInstance(Me)
            Return copy
        End Function

        Protected Overridable Sub InitInstance(root As ToolBase)
        End Sub
    End Class

    Public Class ButtonTool
        Inherits ToolBase
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class StateButtonTool
        Inherits ToolBase
        Private m_Checked As Boolean
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public Sub New(key As String, optionSetKey As String)
            MyBase.New(key)
            Me.OptionSetKey = optionSetKey
        End Sub
        Public Property OptionSetKey As String
        Public Property MenuDisplayStyle As Integer
        Public Property Checked As Boolean
            Get
                Dim root = TryCast(RootTool(), StateButtonTool)
                If root IsNot Nothing AndAlso root IsNot Me Then Return root.Checked
                Return m_Checked
            End Get
            Set(value As Boolean)
                Dim root = TryCast(RootTool(), StateButtonTool)
                If root IsNot Nothing AndAlso root IsNot Me Then
                    root.Checked = value
                    Return
                End If
                If m_Checked = value Then Return
                m_Checked = value
                If ToolbarsManager IsNot Nothing Then ToolbarsManager.OnToolValueChanged(New ToolEventArgs(Me))
            End Set
        End Property
    End Class

    Public Class LabelTool
        Inherits ToolBase
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class TextBoxTool
        Inherits ToolBase
        Private m_Text As String = ""
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public Property Text As String
            Get
                Dim root = TryCast(RootTool(), TextBoxTool)
                If root IsNot Nothing AndAlso root IsNot Me Then Return root.Text
                Return m_Text
            End Get
            Set(value As String)
                Dim root = TryCast(RootTool(), TextBoxTool)
                If root IsNot Nothing AndAlso root IsNot Me Then
                    root.Text = value
                    Return
                End If
                m_Text = value
                If ToolbarsManager IsNot Nothing Then ToolbarsManager.OnToolValueChanged(New ToolEventArgs(Me))
            End Set
        End Property
    End Class

    Public Class ControlContainerTool
        Inherits ToolBase
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public Property ControlName As String

        ''' <summary>The control set, else the one its ControlName names on the manager's form.</summary>
        Protected Friend Overrides Property ControlCore As Control
            Get
                Dim Container As Control = ToolbarsManager?.DockWithinContainer
                If MyBase.ControlCore Is Nothing AndAlso Container IsNot Nothing AndAlso Not String.IsNullOrEmpty(ControlName) Then
                    Do While Container.Parent IsNot Nothing
                        Container = Container.Parent
                    Loop
                    MyBase.ControlCore = Container.Controls.Find(ControlName, True).FirstOrDefault
                End If
                Return MyBase.ControlCore
            End Get
            Set(value As Control)
                MyBase.ControlCore = value
            End Set
        End Property
    End Class

    Public Class ComboBoxTool
        Inherits ToolBase
        Private m_ValueList As New ValueList()
        Private m_SelectedIndex As Integer = -1
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public Property AutoComplete As Boolean
        Public Property DropDownStyle As DropDownStyle
        Public Property ValueList As ValueList
            Get
                Dim root = TryCast(RootTool(), ComboBoxTool)
                If root IsNot Nothing AndAlso root IsNot Me Then Return root.ValueList
                Return m_ValueList
            End Get
            Set(value As ValueList)
                m_ValueList = value
            End Set
        End Property
        Public Property SelectedIndex As Integer
            Get
                Dim root = TryCast(RootTool(), ComboBoxTool)
                If root IsNot Nothing AndAlso root IsNot Me Then Return root.SelectedIndex
                Return m_SelectedIndex
            End Get
            Set(value As Integer)
                Dim root = TryCast(RootTool(), ComboBoxTool)
                If root IsNot Nothing AndAlso root IsNot Me Then
                    root.SelectedIndex = value
                    Return
                End If
                If m_SelectedIndex = value Then Return
                m_SelectedIndex = value
                If ToolbarsManager IsNot Nothing Then ToolbarsManager.OnToolValueChanged(New ToolEventArgs(Me))
            End Set
        End Property
        Public Property SelectedItem As ValueListItem
            Get
                Dim i = SelectedIndex
                If i < 0 OrElse i >= ValueList.ValueListItems.Count Then Return Nothing
                Return ValueList.ValueListItems(i)
            End Get
            Set(value As ValueListItem)
                SelectedIndex = ValueList.ValueListItems.IndexOf(value)
            End Set
        End Property
        ''' <summary>The selected item's DataValue.</summary>
        Public Property Value As Object
            Get
                Dim item = SelectedItem
                Return If(item Is Nothing, Nothing, item.DataValue)
            End Get
            Set(value As Object)
                SelectedItem = ValueList.ValueListItems.ValueListItemFromValue(value)
            End Set
        End Property
        Private m_Text As String = ""
        ''' <summary>The selected item's text; text that no item shows stands as typed (no item selected).</summary>
        Public Overridable Property Text As String
            Get
                Dim item = SelectedItem
                Return If(item Is Nothing, m_Text, item.DisplayText)
            End Get
            Set(value As String)
                Dim match = ValueList.ValueListItems.Cast(Of ValueListItem)().FirstOrDefault(Function(i) i.DisplayText = value)
                m_Text = If(match Is Nothing, value, "")
                SelectedItem = match
            End Set
        End Property
    End Class

    ''' <summary>A menu of tools.</summary>
    Partial Public Class PopupMenuTool
        Inherits ToolBase
        Private m_Tools As ToolsCollection
        Public Sub New(key As String)
            MyBase.New(key)
            m_Tools = New ToolsCollection(Function() ToolbarsManager, False) With {.Owner = Me}
        End Sub
        Public Property DropDownArrowStyle As DropDownArrowStyle
        Public ReadOnly Property Settings As New PopupMenuToolSettings()
        Public ReadOnly Property Tools As ToolsCollection
            Get
                Dim root = TryCast(RootTool(), PopupMenuTool)
                If root IsNot Nothing AndAlso root IsNot Me Then Return root.Tools
                Return m_Tools
            End Get
        End Property
        Protected Overrides Sub InitInstance(root As ToolBase)
            m_Tools = New ToolsCollection(Function() ToolbarsManager, False) With {.Owner = Me}
        End Sub
    End Class

    Public Class PopupGalleryTool
        Inherits PopupMenuTool
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public ReadOnly Property Items As New GalleryToolItemCollection()
        Public ReadOnly Property Groups As New GalleryToolItemGroupCollection()
        Public ReadOnly Property GroupFilters As New List(Of GalleryToolItemGroupFilter)()
        Public ReadOnly Property ItemSettings As New GalleryToolItemSettings()
        Public ReadOnly Property ItemPadding As New GalleryToolPadding()
        Public Property ItemStyle As ItemStyle = ItemStyle.ImageOnly
        Public Property MinPreviewColumns As Integer
        Public Property MaxPreviewColumns As Integer
        Public Property MinDropDownColumns As Integer
        Public Property MaxDropDownColumns As Integer
        Public Property PreferredDropDownColumns As Integer
        Public Property ItemSizeInPreview As Size
        Public Property ItemSizeInDropDown As Size
    End Class

    Public Enum ItemStyle
        [Default] = 0
        ImageOnly
        ImageAboveText
        ImageAndText
        TextOnly
    End Enum

    Public Class GalleryToolPadding
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer
    End Class

    Public Class GalleryToolItemSettings
        Public Property Appearance As New Appearance()
    End Class

    ''' <summary>One item of a gallery tool, by Key.</summary>
    Public Class GalleryToolItem
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Property Key As String
        Public Property Title As String
        Public Property Description As String
        Public Property ToolTipTextFormatted As String
        Public Property Tag As Object
        Public ReadOnly Property Settings As New GalleryToolItemSettings()
    End Class

    Public Class GalleryToolItemCollection
        Inherits Collection(Of GalleryToolItem)
        Default Public Overloads ReadOnly Property Item(key As String) As GalleryToolItem
            Get
                For Each i In Me
                    If String.Equals(i.Key, key, StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Throw New KeyNotFoundException(key)
            End Get
        End Property
    End Class

    ''' <summary>A named group of a gallery; Items holds the keys of the gallery's items in it.</summary>
    Public Class GalleryToolItemGroup
        Public Sub New(key As String, text As String)
            Me.Key = key
            Me.Text = text
        End Sub
        Public Property Key As String
        Public Property Text As String
        Public ReadOnly Property Items As New List(Of String)()
    End Class

    Public Class GalleryToolItemGroupCollection
        Inherits Collection(Of GalleryToolItemGroup)
        Default Public Overloads ReadOnly Property Item(key As String) As GalleryToolItemGroup
            Get
                For Each g In Me
                    If String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase) Then Return g
                Next
                Throw New KeyNotFoundException(key)
            End Get
        End Property
    End Class

    ''' <summary>A filter of a gallery that shows only the named groups.</summary>
    Public Class GalleryToolItemGroupFilter
        Public Sub New(key As String, text As String, groupKeys As String())
            Me.Key = key
            Me.Text = text
            Me.GroupKeys.AddRange(groupKeys)
        End Sub
        Public Property Key As String
        Public Property Text As String
        Public ReadOnly Property GroupKeys As New List(Of String)()
    End Class

    ''' <summary>Tools by index or key.</summary>
    Public MustInherit Class ToolsCollectionBase
        Inherits Collection(Of ToolBase)

        Default Public Overloads ReadOnly Property Item(key As String) As ToolBase
            Get
                For Each t In Me
                    If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Throw New ArgumentException("Key not found: " & key, NameOf(key))
            End Get
        End Property

        Public Function Exists(key As String) As Boolean
            For Each t In Me
                If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>Walks the tools in order.</summary>
        Public Shadows Function GetEnumerator() As ToolEnumerator
            Return New ToolEnumerator(MyBase.GetEnumerator())
        End Function
    End Class

    ''' <summary>Walks a tools collection.</summary>
    Public Class ToolEnumerator
        Implements IEnumerator(Of ToolBase)
        Private ReadOnly m_Inner As IEnumerator(Of ToolBase)
        Friend Sub New(inner As IEnumerator(Of ToolBase))
            m_Inner = inner
        End Sub
        Public ReadOnly Property Current As ToolBase Implements IEnumerator(Of ToolBase).Current
            Get
                Return m_Inner.Current
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return m_Inner.Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return m_Inner.MoveNext()
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            m_Inner.Reset()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            m_Inner.Dispose()
        End Sub
    End Class

    ''' <summary>Tools by index or key. The manager's own collection holds the tools; the others hold instances of them.</summary>
    Partial Public Class ToolsCollection
        Inherits ToolsCollectionBase
        Private ReadOnly m_Manager As Func(Of UltraToolbarsManager)
        Friend ReadOnly IsRoot As Boolean

        Friend Sub New(manager As Func(Of UltraToolbarsManager), isRoot As Boolean)
            m_Manager = manager
            Me.IsRoot = isRoot
        End Sub

        Friend ReadOnly Property Manager As UltraToolbarsManager
            Get
                Return If(m_Manager Is Nothing, Nothing, m_Manager())
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As ToolBase)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            item.Owner = Me
            MyBase.InsertItem(index, item)
        End Sub

        Public Sub AddRange(tools As ToolBase())
            For Each t In tools
                Add(t)
            Next
        End Sub

        ''' <summary>Adds an instance of the manager's tool of this key.</summary>
        Public Function AddTool(key As String) As ToolBase
            Dim m = Manager
            If m Is Nothing OrElse Not m.Tools.Exists(key) Then Throw New ArgumentException("The toolbars manager has no tool with key " & key, NameOf(key))
            Dim instance = m.Tools(key).CreateInstance()
            Add(instance)
            Return instance
        End Function

        Public Sub AddToolRange(keys As String())
            For Each k In keys
                AddTool(k)
            Next
        End Sub

        Public Sub Remove(key As String)
            For i = Count - 1 To 0 Step -1
                If String.Equals(Me(i).Key, key, StringComparison.OrdinalIgnoreCase) Then RemoveAt(i)
            Next
        End Sub
    End Class

    Public Class ToolbarSettings
        Public Property AllowCustomize As DefaultableBoolean
        Public Property AllowHiding As DefaultableBoolean
        Public Property GrabHandleStyle As GrabHandleStyle
        Public Property ToolDisplayStyle As ToolDisplayStyle
        Public Property LabelDisplayStyle As LabelMenuDisplayStyle
        Public Property Appearance As New Appearance()
        Public Property FillEntireRow As DefaultableBoolean
        Public Property UseLargeImages As DefaultableBoolean
    End Class

    ''' <summary>What toolbars, the quick access toolbar and the application menu areas share: their tools.</summary>
    Public Class UltraToolbarBase
        Private ReadOnly m_Tools As ToolsCollection
        Friend Manager As UltraToolbarsManager
        Public Sub New()
            m_Tools = New ToolsCollection(Function() Manager, False)
        End Sub
        Public Sub New(key As String)
            Me.New()
            Me.Key = key
        End Sub
        Public Property Key As String
        Public Property Text As String
        Public Property Visible As Boolean = True
        Public ReadOnly Property Settings As New ToolbarSettings()
        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return m_Tools
            End Get
        End Property
        Public ReadOnly Property NonInheritedTools As ToolsCollection
            Get
                Return m_Tools
            End Get
        End Property
    End Class

    Public Class UltraToolbar
        Inherits UltraToolbarBase
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property DockedPosition As DockedPosition
        Public Property IsMainMenuBar As Boolean
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property ShowInToolbarList As Boolean = True
    End Class

    Public Class UltraToolbarsCollection
        Inherits Collection(Of UltraToolbar)
        Private ReadOnly m_Manager As UltraToolbarsManager
        Friend Sub New(manager As UltraToolbarsManager)
            m_Manager = manager
        End Sub
        Default Public Overloads ReadOnly Property Item(key As String) As UltraToolbar
            Get
                Return Me.First(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As UltraToolbar)
            item.Manager = m_Manager
            MyBase.InsertItem(index, item)
        End Sub
        Public Sub AddRange(toolbars As UltraToolbar())
            For Each t In toolbars
                Add(t)
            Next
        End Sub
        Public Overloads Function AddToolbar(key As String) As UltraToolbar
            Dim t As New UltraToolbar(key)
            Add(t)
            Return t
        End Function
    End Class

    ''' <summary>A group of tools on a ribbon tab.</summary>
    Public Class RibbonGroup
        Private ReadOnly m_Tools As ToolsCollection
        Public Sub New()
            Me.New("")
        End Sub
        Public Sub New(key As String)
            Me.Key = key
            m_Tools = New ToolsCollection(Function() If(Ribbon Is Nothing, Nothing, Ribbon.ToolbarsManager), False)
        End Sub
        Public Sub New(key As String, caption As String)
            Me.New(key)
            Me.Caption = caption
        End Sub
        Public Property Key As String
        Public Property Caption As String
        Public Property Visible As Boolean = True
        Public Property Tab As RibbonTab
        Public Property LayoutDirection As Integer
        Public Property PreferredToolSize As RibbonToolSize
        Public Property Settings As New ToolbarSettings()
        Public ReadOnly Property Ribbon As Ribbon
            Get
                Return If(Tab Is Nothing, Nothing, Tab.Ribbon)
            End Get
        End Property
        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return m_Tools
            End Get
        End Property
    End Class

    Public Class RibbonGroupCollection
        Inherits Collection(Of RibbonGroup)
        Private ReadOnly m_Tab As RibbonTab
        Friend Sub New(tab As RibbonTab)
            m_Tab = tab
        End Sub
        Default Public Overloads ReadOnly Property Item(key As String) As RibbonGroup
            Get
                Return Me.First(Function(g) String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(g) String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As RibbonGroup)
            item.Tab = m_Tab
            MyBase.InsertItem(index, item)
        End Sub
        Public Sub AddRange(groups As RibbonGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub
        Public Overloads Function Add(key As String) As RibbonGroup
            Dim g As New RibbonGroup(key)
            Add(g)
            Return g
        End Function
        Public Overloads Function Add(key As String, caption As String) As RibbonGroup
            Dim g As New RibbonGroup(key, caption)
            Add(g)
            Return g
        End Function
        Public Overloads Sub Remove(key As String)
            If Exists(key) Then Remove(Me(key))
        End Sub
    End Class

    ''' <summary>A tab of the ribbon.</summary>
    Public Class RibbonTab
        Private ReadOnly m_Groups As RibbonGroupCollection
        Public Sub New()
            Me.New("")
        End Sub
        Public Sub New(key As String)
            Me.Key = key
            m_Groups = New RibbonGroupCollection(Me)
        End Sub
        Public Sub New(key As String, caption As String)
            Me.New(key)
            Me.Caption = caption
        End Sub
        Public Property Key As String
        Public Property Caption As String
        Public Property Visible As Boolean = True
        Public Property Tag As Object
        Public Property Ribbon As Ribbon
        Public Property ContextualTabGroup As Object
        Public Property MergeOrder As Integer
        Public ReadOnly Property Groups As RibbonGroupCollection
            Get
                Return m_Groups
            End Get
        End Property
        Public ReadOnly Property Index As Integer
            Get
                Return If(Ribbon Is Nothing, -1, Ribbon.Tabs.IndexOf(Me))
            End Get
        End Property
        ''' <summary>Moves this tab before or after another tab of the same ribbon.</summary>
        Public Sub Reposition(relativeTo As RibbonTab, position As RelativePosition)
            Dim tabs = Ribbon.Tabs
            tabs.Remove(Me)
            Dim i = tabs.IndexOf(relativeTo)
            If position = RelativePosition.After OrElse position = RelativePosition.AfterItem Then i += 1
            tabs.Insert(i, Me)
        End Sub
    End Class

    Public Class RibbonTabCollection
        Inherits Collection(Of RibbonTab)
        Private ReadOnly m_Ribbon As Ribbon
        Friend Sub New(ribbon As Ribbon)
            m_Ribbon = ribbon
        End Sub
        Default Public Overloads ReadOnly Property Item(key As String) As RibbonTab
            Get
                Return Me.First(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As RibbonTab)
            item.Ribbon = m_Ribbon
            MyBase.InsertItem(index, item)
        End Sub
        Public Sub AddRange(tabs As RibbonTab())
            For Each t In tabs
                Add(t)
            Next
        End Sub
        Public Overloads Function Add(key As String) As RibbonTab
            Dim t As New RibbonTab(key)
            Add(t)
            Return t
        End Function
        Public Overloads Function Add(key As String, caption As String) As RibbonTab
            Dim t As New RibbonTab(key, caption)
            Add(t)
            Return t
        End Function
        Public Overloads Sub Remove(key As String)
            If Exists(key) Then Remove(Me(key))
        End Sub
    End Class

    Public Class ApplicationMenu
        Friend Sub New(manager As UltraToolbarsManager)
            FooterToolbar = New UltraToolbarBase() With {.Manager = manager}
            ToolAreaLeft = New UltraToolbarBase() With {.Manager = manager}
            ToolAreaRight = New UltraToolbarBase() With {.Manager = manager}
        End Sub
        Public ReadOnly Property FooterToolbar As UltraToolbarBase
        Public ReadOnly Property ToolAreaLeft As UltraToolbarBase
        Public ReadOnly Property ToolAreaRight As UltraToolbarBase
    End Class

    ''' <summary>The ribbon of a toolbars manager.</summary>
    Public Class Ribbon
        Private ReadOnly m_Tabs As RibbonTabCollection
        Friend Sub New(manager As UltraToolbarsManager)
            ToolbarsManager = manager
            m_Tabs = New RibbonTabCollection(Me)
            ApplicationMenu = New ApplicationMenu(manager)
            QuickAccessToolbar = New UltraToolbarBase() With {.Manager = manager}
            TabItemToolbar = New UltraToolbarBase() With {.Manager = manager}
        End Sub
        Public ReadOnly Property ToolbarsManager As UltraToolbarsManager
        Public Property Visible As Boolean
        Public Property Caption As String
        Public Property ApplicationMenuButtonImage As Image
        Public ReadOnly Property ApplicationMenu As ApplicationMenu
        Public ReadOnly Property QuickAccessToolbar As UltraToolbarBase
        Public ReadOnly Property TabItemToolbar As UltraToolbarBase
        Public Property SelectedTab As RibbonTab
        Public ReadOnly Property Tabs As RibbonTabCollection
            Get
                Return m_Tabs
            End Get
        End Property
        Public ReadOnly Property NonInheritedRibbonTabs As RibbonTabCollection
            Get
                Return m_Tabs
            End Get
        End Property
    End Class

#Region "Event arguments"
    Public Class ToolEventArgs
        Inherits EventArgs
        Public Sub New(tool As ToolBase)
            Me.Tool = tool
        End Sub
        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class ToolClickEventArgs
        Inherits ToolEventArgs
        Public Sub New(tool As ToolBase, listToolItem As Object)
            MyBase.New(tool)
            Me.ListToolItem = listToolItem
        End Sub
        Public ReadOnly Property ListToolItem As Object
    End Class

    Public Class CancelableToolEventArgs
        Inherits CancelEventArgs
        Public Sub New(tool As ToolBase)
            Me.Tool = tool
        End Sub
        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class BeforeToolDropdownEventArgs
        Inherits CancelableToolEventArgs
        Public Sub New(tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class RibbonTabEventArgs
        Inherits EventArgs
        Public Sub New(tab As RibbonTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As RibbonTab
    End Class

    Public Class BeforeRibbonTabSelectedEventArgs
        Inherits CancelEventArgs
        Public Sub New(tab As RibbonTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As RibbonTab
    End Class

    Public Class GalleryToolItemEventArgs
        Inherits EventArgs
        Public Sub New(tool As PopupGalleryTool, item As GalleryToolItem)
            Me.GalleryTool = tool
            Me.Item = item
        End Sub
        Public ReadOnly Property GalleryTool As PopupGalleryTool
        Public ReadOnly Property Tool As ToolBase
            Get
                Return GalleryTool
            End Get
        End Property
        Public ReadOnly Property Item As GalleryToolItem
    End Class
#End Region

    ''' <summary>The toolbars manager: tools by key, the ribbon and the toolbars of one form or user control.</summary>
    Partial Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize
        Private ReadOnly m_Tools As ToolsCollection
        Private ReadOnly m_Toolbars As UltraToolbarsCollection
        Private ReadOnly m_Ribbon As Ribbon
        Private m_DockWithinContainer As Control
        Private m_Strip As MenuStrip
        Private m_Visible As Boolean = True

        Public Event ToolClick As EventHandler(Of ToolClickEventArgs)
        Public Event ToolValueChanged As EventHandler(Of ToolEventArgs)
        Public Event BeforeToolDropdown As EventHandler(Of BeforeToolDropdownEventArgs)
        Public Event AfterToolCloseup As EventHandler(Of ToolEventArgs)
        Public Event AfterRibbonTabSelected As EventHandler(Of RibbonTabEventArgs)
        Public Event BeforeRibbonTabSelected As EventHandler(Of BeforeRibbonTabSelectedEventArgs)
        Public Event ToolKeyDown As EventHandler(Of KeyEventArgs)
        Public Event GalleryToolItemClick As EventHandler(Of GalleryToolItemEventArgs)

        Public Sub New()
            m_Tools = New ToolsCollection(Function() Me, True)
            m_Toolbars = New UltraToolbarsCollection(Me)
            m_Ribbon = New Ribbon(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return m_Tools
            End Get
        End Property
        Public ReadOnly Property Toolbars As UltraToolbarsCollection
            Get
                Return m_Toolbars
            End Get
        End Property
        Public ReadOnly Property Ribbon As Ribbon
            Get
                Return m_Ribbon
            End Get
        End Property
        Public Property DesignerFlags As Integer
        Public Property DockWithinContainerBaseType As Type
        Public Property FormDisplayStyle As FormDisplayStyle
        Public Property IsGlassSupported As Boolean
        Public Property Office2007UICompatibility As Boolean
        Public Property RuntimeCustomizationOptions As RuntimeCustomizationOptions
        Public Property ShowFullMenusDelay As Integer
        Public Property ShowQuickCustomizeButton As Boolean
        Public Property Style As ToolbarStyle
        Public Property UseAppStyling As Boolean = True
        Public Property ImageListSmall As ImageList
        Public Property ImageListLarge As ImageList
        Public Property ImageSizeSmall As Size = New Size(16, 16)
        Public Property ImageSizeLarge As Size = New Size(32, 32)
        Public Property MenuAnimationStyle As Integer
        Public Property AlwaysShowMenusExpanded As DefaultableBoolean
        Public Property ToolbarSettings As New ToolbarSettings()
        Public Property MdiMergeable As Boolean = True

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                If m_Strip IsNot Nothing Then m_Strip.Visible = value
            End Set
        End Property

        Public Property DockWithinContainer As Control
            Get
                Return m_DockWithinContainer
            End Get
            Set(value As Control)
                m_DockWithinContainer = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            BuildStrip()
        End Sub

        ''' <summary>Shows the popup menu tool of this key as a context menu at the mouse position.</summary>
        Public Sub ShowPopup(key As String)
            ShowPopup(key, Nothing)
        End Sub

        Public Sub ShowPopup(key As String, owner As Control)
            Dim menu = TryCast(m_Tools(key), PopupMenuTool)
            If menu Is Nothing Then Throw New ArgumentException("No popup menu tool with key " & key, NameOf(key))
            Dim strip As New ContextMenuStrip()
            For Each child In menu.Tools
                strip.Items.Add(MenuItemFor(child))
            Next
            strip.Show(Cursor.Position)
        End Sub

        Protected Friend Sub OnToolClick(e As ToolClickEventArgs)
            RaiseEvent ToolClick(Me, e)
        End Sub

        Protected Friend Sub OnGalleryToolItemClick(e As GalleryToolItemEventArgs)
            RaiseEvent GalleryToolItemClick(Me, e)
        End Sub

        Protected Friend Sub OnToolValueChanged(e As ToolEventArgs)
            RaiseEvent ToolValueChanged(Me, e)
        End Sub

        ''' <summary>Shows the ribbon tabs and toolbars as a menu strip at the top of DockWithinContainer.</summary>
        Public Sub BuildStrip()
            If m_DockWithinContainer Is Nothing Then Return
            If m_Strip Is Nothing Then
                m_Strip = New MenuStrip() With {.Dock = DockStyle.Top, .Visible = m_Visible}
                m_DockWithinContainer.Controls.Add(m_Strip)
            End If
            m_Strip.Items.Clear()
            If m_Ribbon.Visible Then
                For Each t In m_Ribbon.Tabs
                    If Not t.Visible Then Continue For
                    Dim tabItem As New ToolStripMenuItem(t.Caption)
                    For Each g In t.Groups
                        If Not g.Visible Then Continue For
                        For Each tool In g.Tools
                            tabItem.DropDownItems.Add(MenuItemFor(tool))
                        Next
                    Next
                    m_Strip.Items.Add(tabItem)
                Next
            End If
            For Each bar In m_Toolbars
                If Not bar.Visible Then Continue For
                For Each tool In bar.Tools
                    m_Strip.Items.Add(MenuItemFor(tool))
                Next
            Next
        End Sub

        Private Function MenuItemFor(tool As ToolBase) As ToolStripItem
            Dim props = tool.SharedProps
            Dim item As New ToolStripMenuItem(props.Caption) With {.Enabled = props.Enabled, .Visible = props.Visible, .ToolTipText = props.ToolTipText}
            Dim img = TryCast(props.AppearancesSmall.Appearance.Image, Image)
            If img IsNot Nothing Then item.Image = img
            Dim gallery = TryCast(tool.RootTool(), PopupGalleryTool)
            If gallery IsNot Nothing AndAlso gallery.Items.Count > 0 Then
                For Each galleryItem In gallery.Items
                    Dim entry As New ToolStripMenuItem(If(galleryItem.Title, galleryItem.Key)) With {.ToolTipText = galleryItem.ToolTipTextFormatted}
                    Dim galleryImage = TryCast(galleryItem.Settings.Appearance.Image, Image)
                    If galleryImage IsNot Nothing Then entry.Image = galleryImage
                    AddHandler entry.Click, Sub() OnGalleryToolItemClick(New GalleryToolItemEventArgs(gallery, galleryItem))
                    item.DropDownItems.Add(entry)
                Next
                Return item
            End If
            Dim menu = TryCast(tool, PopupMenuTool)
            If menu IsNot Nothing Then
                For Each child In menu.Tools
                    item.DropDownItems.Add(MenuItemFor(child))
                Next
            Else
                AddHandler item.Click, Sub() OnToolClick(New ToolClickEventArgs(tool, Nothing))
            End If
            Return item
        End Function
    End Class

    ''' <summary>The area of a form where the manager's toolbars dock.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Control
        ' The designers give the dock areas a transparent back colour, as the library's own allow.
        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        End Sub
        Public Property ToolbarsManager As UltraToolbarsManager
        Public Property DockedPosition As DockedPosition
        Public Property InitialResizeAreaExtent As Integer
        Public Property UseAppStyling As Boolean = True
    End Class

End Namespace
