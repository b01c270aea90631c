' Stand-in for Infragistics.Win.UltraWinTree of the commercial WinForms control library, which can't
' be had: UltraTree on Windows Forms' TreeView and UltraTreeNode on TreeNode, with the library's
' keyed node collections, LeftImages and node events.

Imports System.Collections.ObjectModel

Namespace Infragistics.Win.UltraWinTree

    Public Enum UltraTreeDisplayStyle
        [Default] = 0
        Standard
        WindowsVista
    End Enum

    Public Enum NodeConnectorStyle
        [Default] = 0
        None
        Dotted
        Solid
        Dashed
        Inset
        Raised
    End Enum

    Public Enum ShowExpansionIndicator
        [Default] = 0
        Always
        Never
        CheckOnExpand
        CheckOnDisplay
    End Enum

    ''' <summary>Child nodes of a tree or node, by index or Key.</summary>
    Public Class TreeNodesCollection
        Implements IEnumerable(Of UltraTreeNode)
        Private ReadOnly m_Nodes As TreeNodeCollection
        Friend Sub New(nodes As TreeNodeCollection)
            m_Nodes = nodes
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As UltraTreeNode
            Get
                Return CType(m_Nodes(index), UltraTreeNode)
            End Get
        End Property
        Default Public ReadOnly Property Item(key As String) As UltraTreeNode
            Get
                Return CType(m_Nodes(key), UltraTreeNode)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Nodes.Count
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return m_Nodes.ContainsKey(key)
        End Function
        Public Function Add(key As String, text As String) As UltraTreeNode
            Dim n As New UltraTreeNode(key, text)
            m_Nodes.Add(n)
            Return n
        End Function
        Public Function Add(key As String) As UltraTreeNode
            Return Add(key, key)
        End Function
        Public Function Add() As UltraTreeNode
            Return Add(Guid.NewGuid().ToString(), "")
        End Function
        Public Sub Add(node As UltraTreeNode)
            m_Nodes.Add(node)
        End Sub
        Public Sub AddRange(nodes As UltraTreeNode())
            m_Nodes.AddRange(nodes)
        End Sub
        Public Sub Insert(index As Integer, node As UltraTreeNode)
            m_Nodes.Insert(index, node)
        End Sub
        Public Sub Remove(node As UltraTreeNode)
            m_Nodes.Remove(node)
        End Sub
        Public Sub RemoveAt(index As Integer)
            m_Nodes.RemoveAt(index)
        End Sub
        Public Sub Clear()
            m_Nodes.Clear()
        End Sub
        Public Function IndexOf(node As UltraTreeNode) As Integer
            Return m_Nodes.IndexOf(node)
        End Function
        ''' <summary>The place of the node of this key, -1 when there is none.</summary>
        Public Function IndexOf(key As String) As Integer
            Return m_Nodes.IndexOfKey(key)
        End Function
        Public Function GetEnumerator() As IEnumerator(Of UltraTreeNode) Implements IEnumerable(Of UltraTreeNode).GetEnumerator
            Return m_Nodes.Cast(Of UltraTreeNode)().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class NodeOverride
        Public Property NodeAppearance As New Appearance()
        Public Property SelectedNodeAppearance As New Appearance()
        Public Property ActiveNodeAppearance As New Appearance()
        Public Property HotTracking As DefaultableBoolean
        Public Property ShowExpansionIndicator As ShowExpansionIndicator
        Public Property SelectionType As Integer
        Public Property Sort As Integer
        Public Property NodeDoubleClickAction As Integer
    End Class

    ''' <summary>A node, by Key (the TreeNode's Name).</summary>
    Public Class UltraTreeNode
        Inherits TreeNode
        Private m_Nodes As TreeNodesCollection
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Sub New(key As String, text As String)
            MyBase.New(text)
            Me.Key = key
        End Sub
        Public Property Key As String
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property
        Public ReadOnly Property LeftImages As New List(Of Object)
        Public ReadOnly Property RightImages As New List(Of Object)
        Public ReadOnly Property Override As New NodeOverride()
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property CheckedState As CheckState
            Get
                Return If(Checked, CheckState.Checked, CheckState.Unchecked)
            End Get
            Set(value As CheckState)
                Checked = (value = CheckState.Checked)
            End Set
        End Property
        Public Shadows ReadOnly Property Nodes As TreeNodesCollection
            Get
                If m_Nodes Is Nothing Then m_Nodes = New TreeNodesCollection(MyBase.Nodes)
                Return m_Nodes
            End Get
        End Property
        Public Shadows ReadOnly Property Parent As UltraTreeNode
            Get
                Return TryCast(MyBase.Parent, UltraTreeNode)
            End Get
        End Property
        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property
        Public Property Selected As Boolean
            Get
                Return IsSelected
            End Get
            Set(value As Boolean)
                If value AndAlso TreeView IsNot Nothing Then TreeView.SelectedNode = Me
            End Set
        End Property
        Public ReadOnly Property Control As UltraTree
            Get
                Return TryCast(TreeView, UltraTree)
            End Get
        End Property
        Public ReadOnly Property HasNodes As Boolean
            Get
                Return MyBase.Nodes.Count > 0
            End Get
        End Property
        Public Sub BringIntoView()
            EnsureVisible()
        End Sub
    End Class

    Public Class SelectedNodesCollection
        Inherits ReadOnlyCollection(Of UltraTreeNode)
        Public Sub New(nodes As IList(Of UltraTreeNode))
            MyBase.New(nodes)
        End Sub
    End Class

#Region "Event arguments"
    Public Class SelectEventArgs
        Inherits EventArgs
        Public Sub New(newSelections As SelectedNodesCollection)
            Me.NewSelections = newSelections
        End Sub
        Public ReadOnly Property NewSelections As SelectedNodesCollection
    End Class

    Public Class NodeEventArgs
        Inherits EventArgs
        Public Sub New(node As UltraTreeNode)
            TreeNode = node
        End Sub
        Public ReadOnly Property TreeNode As UltraTreeNode
    End Class

    Public Class CancelableNodeEventArgs
        Inherits CancelEventArgs
        Public Sub New(node As UltraTreeNode)
            TreeNode = node
        End Sub
        Public ReadOnly Property TreeNode As UltraTreeNode
    End Class
#End Region

    ''' <summary>The tree.</summary>
    Public Class UltraTree
        Inherits TreeView
        Implements ISupportInitialize
        Private m_Nodes As TreeNodesCollection

        Public Shadows Event AfterSelect As EventHandler(Of SelectEventArgs)
        Public Shadows Event AfterExpand As EventHandler(Of NodeEventArgs)
        Public Shadows Event AfterCollapse As EventHandler(Of NodeEventArgs)
        Public Shadows Event BeforeExpand As EventHandler(Of CancelableNodeEventArgs)
        Public Shadows Event BeforeCollapse As EventHandler(Of CancelableNodeEventArgs)
        Public Event AfterActivate As EventHandler(Of NodeEventArgs)
        Public Event AfterCheck As EventHandler(Of NodeEventArgs)

        Public Shadows ReadOnly Property Nodes As TreeNodesCollection
            Get
                If m_Nodes Is Nothing Then m_Nodes = New TreeNodesCollection(MyBase.Nodes)
                Return m_Nodes
            End Get
        End Property
        Public Property ActiveNode As UltraTreeNode
            Get
                Return TryCast(SelectedNode, UltraTreeNode)
            End Get
            Set(value As UltraTreeNode)
                SelectedNode = value
            End Set
        End Property
        Public ReadOnly Property SelectedNodes As SelectedNodesCollection
            Get
                Dim list As New List(Of UltraTreeNode)
                If TypeOf SelectedNode Is UltraTreeNode Then list.Add(CType(SelectedNode, UltraTreeNode))
                Return New SelectedNodesCollection(list)
            End Get
        End Property
        Public Property Override As New NodeOverride()
        Public Property DisplayStyle As UltraTreeDisplayStyle
        Public Property NodeConnectorStyle As NodeConnectorStyle
        Public Property NodeConnectorColor As Color
        Public Property ImageTransparentColor As Color
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public Property ViewStyle As Integer
        Public Property HideSelection As Boolean
        Public Shadows Property BorderStyle As UIElementBorderStyle

        Public Function GetNodeFromPoint(x As Integer, y As Integer) As UltraTreeNode
            Return TryCast(GetNodeAt(x, y), UltraTreeNode)
        End Function
        Public Function GetNodeFromPoint(pt As Point) As UltraTreeNode
            Return GetNodeFromPoint(pt.X, pt.Y)
        End Function
        Public Function GetNodeByKey(key As String) As UltraTreeNode
            Dim found = MyBase.Nodes.Find(key, True)
            Return If(found.Length = 0, Nothing, TryCast(found(0), UltraTreeNode))
        End Function

        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            RaiseEvent AfterSelect(Me, New SelectEventArgs(SelectedNodes))
            If TypeOf e.Node Is UltraTreeNode Then RaiseEvent AfterActivate(Me, New NodeEventArgs(CType(e.Node, UltraTreeNode)))
        End Sub
        Protected Overrides Sub OnAfterExpand(e As TreeViewEventArgs)
            MyBase.OnAfterExpand(e)
            If TypeOf e.Node Is UltraTreeNode Then RaiseEvent AfterExpand(Me, New NodeEventArgs(CType(e.Node, UltraTreeNode)))
        End Sub
        Protected Overrides Sub OnAfterCollapse(e As TreeViewEventArgs)
            MyBase.OnAfterCollapse(e)
            If TypeOf e.Node Is UltraTreeNode Then RaiseEvent AfterCollapse(Me, New NodeEventArgs(CType(e.Node, UltraTreeNode)))
        End Sub
        Protected Overrides Sub OnBeforeExpand(e As TreeViewCancelEventArgs)
            MyBase.OnBeforeExpand(e)
            If TypeOf e.Node Is UltraTreeNode Then
                Dim args As New CancelableNodeEventArgs(CType(e.Node, UltraTreeNode))
                RaiseEvent BeforeExpand(Me, args)
                e.Cancel = args.Cancel
            End If
        End Sub
        Protected Overrides Sub OnBeforeCollapse(e As TreeViewCancelEventArgs)
            MyBase.OnBeforeCollapse(e)
            If TypeOf e.Node Is UltraTreeNode Then
                Dim args As New CancelableNodeEventArgs(CType(e.Node, UltraTreeNode))
                RaiseEvent BeforeCollapse(Me, args)
                e.Cancel = args.Cancel
            End If
        End Sub
        Protected Overrides Sub OnAfterCheck(e As TreeViewEventArgs)
            MyBase.OnAfterCheck(e)
            If TypeOf e.Node Is UltraTreeNode Then RaiseEvent AfterCheck(Me, New NodeEventArgs(CType(e.Node, UltraTreeNode)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
