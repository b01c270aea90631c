' Stand-in for more of Infragistics.Win.UltraWinToolbars of the commercial WinForms control library,
' which can't be had: the font list, colour picker, masked edit and control container tools, option
' sets (state buttons of which one at a time is checked), context menus of the manager's popup menus
' and the owner of a tool's collection, and the sub-object tag (Infragistics.Shared.SubObjectBase); members
' the analysis designer of 046 calls.

Imports System.Drawing.Text

Namespace Infragistics.Win.UltraWinToolbars

    ''' <summary>A combo of the installed font names.</summary>
    Public Class FontListTool
        Inherits ComboBoxTool
        Public Sub New(key As String)
            MyBase.New(key)
            Using fonts As New InstalledFontCollection()
                For Each f In fonts.Families
                    ValueList.ValueListItems.Add(f.Name, f.Name)
                Next
            End Using
        End Sub
    End Class

    ''' <summary>A drop-down that picks a colour.</summary>
    Public Class PopupColorPickerTool
        Inherits ToolBase
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Private m_SelectedColor As Color = Color.Black
        Public Property SelectedColor As Color
            Get
                Dim root = TryCast(RootTool(), PopupColorPickerTool)
                If root IsNot Nothing AndAlso root IsNot Me Then Return root.SelectedColor
                Return m_SelectedColor
            End Get
            Set(value As Color)
                Dim root = TryCast(RootTool(), PopupColorPickerTool)
                If root IsNot Nothing AndAlso root IsNot Me Then
                    root.SelectedColor = value
                    Return
                End If
                m_SelectedColor = value
                If ToolbarsManager IsNot Nothing Then ToolbarsManager.OnToolValueChanged(New ToolEventArgs(Me))
            End Set
        End Property
    End Class

    ''' <summary>A text box tool whose input follows a mask; its value is DBNull while empty.</summary>
    Public Class MaskedEditTool
        Inherits ToolBase
        Private m_Value As Object = DBNull.Value
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public Property InputMask As String
        Public Property Value As Object
            Get
                Dim root = TryCast(RootTool(), MaskedEditTool)
                If root IsNot Nothing AndAlso root IsNot Me Then Return root.Value
                Return m_Value
            End Get
            Set(value As Object)
                Dim root = TryCast(RootTool(), MaskedEditTool)
                If root IsNot Nothing AndAlso root IsNot Me Then
                    root.Value = value
                    Return
                End If
                m_Value = If(value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = ""), DBNull.Value, value)
                If ToolbarsManager IsNot Nothing Then ToolbarsManager.OnToolValueChanged(New ToolEventArgs(Me))
            End Set
        End Property
        Public ReadOnly Property Text As String
            Get
                Return If(TypeOf Value Is DBNull, "", CStr(Value))
            End Get
        End Property
    End Class

    ''' <summary>A drop-down that shows a control.</summary>
    Public Class PopupControlContainerTool
        Inherits ToolBase
        Private m_Popup As ToolStripDropDown
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
        Public Sub DropDown()
            If Control Is Nothing Then Return
            m_Popup = New ToolStripDropDown()
            m_Popup.Items.Add(New ToolStripControlHost(Control))
            m_Popup.Show(Cursor.Position)
        End Sub
        Public Sub ClosePopup()
            If m_Popup IsNot Nothing Then m_Popup.Close()
            m_Popup = Nothing
        End Sub
    End Class

    Partial Public Class PopupMenuTool
        ''' <summary>Shows this menu as a context menu at the mouse position.</summary>
        Public Sub ShowPopup()
            Dim manager = If(ToolbarsManager, RootTool().ToolbarsManager)
            If manager IsNot Nothing Then manager.ShowPopup(Key)
        End Sub
    End Class

    Partial Public Class ToolsCollection
        ''' <summary>The tool that holds this collection (a popup menu), or Nothing for the manager's own.</summary>
        Public Property Owner As Object

        ''' <summary>Takes out the tool of this tool's key (a group holds instances of the manager's tools).</summary>
        Public Sub Remove(tool As ToolBase)
            Remove(tool.Key)
        End Sub
    End Class

    Partial Public Class ToolBase
        Public ReadOnly Property ParentCollection As ToolsCollection
            Get
                Return Owner
            End Get
        End Property
    End Class

    ''' <summary>State buttons of which one at a time is checked (unless all may be up).</summary>
    Public Class OptionSet
        Private m_Manager As UltraToolbarsManager
        Friend Sub New(manager As UltraToolbarsManager, allowAllUp As Boolean, key As String)
            Me.AllowAllUp = allowAllUp
            Me.Key = key
            Tools = New OptionSetToolsCollection(Me)
            Attach(manager)
        End Sub
        ''' <summary>A set the designer builds alone; it joins its manager when added to OptionSets.</summary>
        Public Sub New(key As String)
            Me.Key = key
            Tools = New OptionSetToolsCollection(Me)
        End Sub
        Friend Sub Attach(manager As UltraToolbarsManager)
            If m_Manager IsNot Nothing OrElse manager Is Nothing Then Return
            m_Manager = manager
            AddHandler manager.ToolValueChanged, AddressOf ManagerToolValueChanged
        End Sub
        Public ReadOnly Property Key As String
        Public Property AllowAllUp As Boolean
        Public ReadOnly Property Tools As OptionSetToolsCollection
        Friend ReadOnly Property Manager As UltraToolbarsManager
            Get
                Return m_Manager
            End Get
        End Property

        Private Sub ManagerToolValueChanged(sender As Object, e As ToolEventArgs)
            Dim checkedTool = TryCast(e.Tool, StateButtonTool)
            If checkedTool Is Nothing OrElse Not checkedTool.Checked OrElse checkedTool.OptionSetKey <> Key Then Return
            For Each t In Tools
                If t IsNot checkedTool AndAlso t.Key <> checkedTool.Key Then t.Checked = False
            Next
        End Sub
    End Class

    Public Class OptionSetToolsCollection
        Inherits System.Collections.ObjectModel.Collection(Of StateButtonTool)
        Private ReadOnly m_Set As OptionSet
        Friend Sub New(optionSet As OptionSet)
            m_Set = optionSet
        End Sub
        ''' <summary>Puts the manager's state button tools of these keys into the set.</summary>
        Public Sub AddToolRange(keys As String())
            For Each k In keys
                Dim t = TryCast(m_Set.Manager.Tools(k), StateButtonTool)
                If t Is Nothing Then Continue For
                t.OptionSetKey = m_Set.Key
                If Not Contains(t) Then Add(t)
            Next
        End Sub
    End Class

    Public Class OptionSetCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, OptionSet)
        Private ReadOnly m_Manager As UltraToolbarsManager
        Friend Sub New(manager As UltraToolbarsManager)
            MyBase.New(StringComparer.OrdinalIgnoreCase)
            m_Manager = manager
        End Sub
        Protected Overrides Function GetKeyForItem(item As OptionSet) As String
            Return item.Key
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As OptionSet)
            item.Attach(m_Manager)
            MyBase.InsertItem(index, item)
        End Sub
        ''' <summary>Adds a set and gives its index.</summary>
        Public Overloads Function Add(allowAllUp As Boolean, key As String) As Integer
            Add(New OptionSet(m_Manager, allowAllUp, key))
            Return Count - 1
        End Function
        Public Function Exists(key As String) As Boolean
            Return Contains(key)
        End Function
    End Class

    Partial Public Class UltraToolbarsManager
        Private m_OptionSets As OptionSetCollection
        Public ReadOnly Property OptionSets As OptionSetCollection
            Get
                If m_OptionSets Is Nothing Then m_OptionSets = New OptionSetCollection(Me)
                Return m_OptionSets
            End Get
        End Property

        ''' <summary>Shows the popup menu tool of this key when the control is right-clicked.</summary>
        Public Sub SetContextMenuUltra(control As Control, popupMenuKey As String)
            AddHandler control.MouseUp, Sub(sender As Object, e As MouseEventArgs)
                                            If e.Button = MouseButtons.Right AndAlso Tools.Exists(popupMenuKey) Then ShowPopup(popupMenuKey, control)
                                        End Sub
        End Sub
    End Class

End Namespace

Namespace Infragistics.Shared

    ''' <summary>What the library's sub-objects (a tool's shared properties among them) have in common: a tag of the caller's own.</summary>
    Public Interface SubObjectBase
        Property Tag As Object
    End Interface

End Namespace

Namespace Infragistics.Win.UltraWinToolbars

    Partial Public Class ToolPropsBase
        Implements Infragistics.Shared.SubObjectBase

        Private Property SubObjectTag As Object Implements Infragistics.Shared.SubObjectBase.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property
    End Class

End Namespace
