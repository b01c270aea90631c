' Stand-in for the sub-item columns and sub-items of Infragistics.Win.UltraWinListView of the commercial
' WinForms control library, which can't be had: each sub-item column is a column header of the list
' view's details view, and an item's sub-item shows its value in that column; members the formula
' editor of 046 calls.

Namespace Infragistics.Win.UltraWinListView

    Public Enum SelectionType
        [Default] = 0
        None
        [Single]
        Extended
    End Enum

    Public Class UltraListViewSubItemColumn
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Property Key As String
        Public Property Text As String
        Public Property Width As Integer = 100
    End Class

    ''' <summary>The sub-item columns of a list view: the details view's column headers after the main column.</summary>
    Public Class UltraListViewSubItemColumnsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraListViewSubItemColumn)
        Private ReadOnly m_Owner As UltraListView
        Friend Sub New(owner As UltraListView)
            m_Owner = owner
        End Sub
        Public Sub AddRange(columns As UltraListViewSubItemColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As UltraListViewSubItemColumn)
            MyBase.InsertItem(index, item)
            If m_Owner.Columns.Count = 0 Then m_Owner.Columns.Add("", 150)
            m_Owner.Columns.Add(item.Key, If(item.Text, item.Key), item.Width)
        End Sub
    End Class

    Partial Public Class UltraListView
        Private m_SubItemColumns As UltraListViewSubItemColumnsCollection
        Public ReadOnly Property SubItemColumns As UltraListViewSubItemColumnsCollection
            Get
                If m_SubItemColumns Is Nothing Then m_SubItemColumns = New UltraListViewSubItemColumnsCollection(Me)
                Return m_SubItemColumns
            End Get
        End Property
    End Class

    ''' <summary>The value of an item in one sub-item column.</summary>
    Public Class UltraListViewSubItem
        Private ReadOnly m_Item As UltraListViewItem
        Private ReadOnly m_Index As Integer
        Private m_Value As Object
        Friend Sub New(item As UltraListViewItem, index As Integer)
            m_Item = item
            m_Index = index
        End Sub
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                m_Value = value
                m_Item.SetSubItemText(m_Index, Convert.ToString(value))
            End Set
        End Property
        Public ReadOnly Property Text As String
            Get
                Return Convert.ToString(m_Value)
            End Get
        End Property
    End Class

    Public Class UltraListViewSubItemsCollection
        Private ReadOnly m_Item As UltraListViewItem
        Private ReadOnly m_SubItems As New Dictionary(Of Integer, UltraListViewSubItem)
        Friend Sub New(item As UltraListViewItem)
            m_Item = item
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As UltraListViewSubItem
            Get
                Dim s As UltraListViewSubItem = Nothing
                If Not m_SubItems.TryGetValue(index, s) Then
                    s = New UltraListViewSubItem(m_Item, index)
                    m_SubItems.Add(index, s)
                End If
                Return s
            End Get
        End Property
    End Class

    Partial Public Class UltraListViewItem
        Private m_SubItems As UltraListViewSubItemsCollection
        ''' <summary>The item's values in the sub-item columns (0 is the first column after the main one).</summary>
        Public Shadows ReadOnly Property SubItems As UltraListViewSubItemsCollection
            Get
                If m_SubItems Is Nothing Then m_SubItems = New UltraListViewSubItemsCollection(Me)
                Return m_SubItems
            End Get
        End Property
        Friend Sub SetSubItemText(index As Integer, text As String)
            While MyBase.SubItems.Count <= index + 1
                MyBase.SubItems.Add("")
            End While
            MyBase.SubItems(index + 1).Text = text
        End Sub
    End Class

End Namespace
