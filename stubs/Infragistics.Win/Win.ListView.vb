' Stand-in for Infragistics.Win.UltraWinListView of the commercial WinForms control library, which
' can't be had: UltraListView on Windows Forms' ListView and UltraListViewItem on ListViewItem, with
' the library's keyed items, Value, CheckState and ItemActivated event.

Namespace Infragistics.Win.UltraWinListView

    Public Enum UltraListViewStyle
        Details = 0
        List
        Icons
        LargeIcons
        Thumbnails
        Tiles
    End Enum

    Public Enum CheckBoxStyle
        None = 0
        CheckBox
        RadioButton
    End Enum

    Public Class ViewSettingsList
        Public Property CheckBoxStyle As CheckBoxStyle
        Public Property MultiColumn As Boolean = True
        Public Property ImageSize As Size
        Public Property ColumnWidth As Integer
    End Class

    Public Class ViewSettingsDetails
        Public Property CheckBoxStyle As CheckBoxStyle
        Public Property FullRowSelect As Boolean
        Public Property ImageSize As Size
    End Class

    Public Class ItemSettings
        Public Property AllowEdit As DefaultableBoolean
        Public Property HideSelection As Boolean
        Public Property SelectionType As Integer
        Public Property Appearance As New Appearance()
    End Class

    ''' <summary>An item, by Key; Value is its text.</summary>
    Partial Public Class UltraListViewItem
        Inherits ListViewItem
        Public Sub New()
        End Sub
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Sub New(key As String, value As Object)
            Me.Key = key
            Me.Value = value
        End Sub
        Public Property Key As String
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property
        Private m_Value As Object
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                m_Value = value
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Public Property CheckState As CheckState
            Get
                Return If(Checked, CheckState.Checked, CheckState.Unchecked)
            End Get
            Set(value As CheckState)
                Checked = (value = CheckState.Checked)
            End Set
        End Property
        Public ReadOnly Property Appearance As New Appearance()
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Sub Activate()
            If ListView IsNot Nothing Then
                Selected = True
                Focused = True
            End If
        End Sub
    End Class

    ''' <summary>The items of a list view, by index or Key.</summary>
    Public Class UltraListViewItemsCollection
        Implements IEnumerable(Of UltraListViewItem)
        Private ReadOnly m_Owner As UltraListView
        Friend Sub New(owner As UltraListView)
            m_Owner = owner
        End Sub
        Private ReadOnly Property Inner As ListView.ListViewItemCollection
            Get
                Return m_Owner.BaseItems
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As UltraListViewItem
            Get
                Return CType(Inner(index), UltraListViewItem)
            End Get
        End Property
        Default Public ReadOnly Property Item(key As String) As UltraListViewItem
            Get
                Return CType(Inner(key), UltraListViewItem)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Inner.Count
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return Inner.ContainsKey(key)
        End Function
        Public Function Add(item As UltraListViewItem) As UltraListViewItem
            m_Owner.PrepareItem(item)
            Inner.Add(item)
            Return item
        End Function
        Public Function Add(key As String, value As Object) As UltraListViewItem
            Return Add(New UltraListViewItem(key, value))
        End Function
        Public Sub AddRange(items As UltraListViewItem())
            For Each it In items
                Add(it)
            Next
        End Sub
        Public Sub Remove(item As UltraListViewItem)
            Inner.Remove(item)
        End Sub
        Public Sub RemoveAt(index As Integer)
            Inner.RemoveAt(index)
        End Sub
        Public Sub Clear()
            Inner.Clear()
        End Sub
        Public Function IndexOf(item As UltraListViewItem) As Integer
            Return Inner.IndexOf(item)
        End Function
        Public Function GetEnumerator() As IEnumerator(Of UltraListViewItem) Implements IEnumerable(Of UltraListViewItem).GetEnumerator
            Return Inner.Cast(Of UltraListViewItem)().ToList().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ItemActivatedEventArgs
        Inherits EventArgs
        Public Sub New(item As UltraListViewItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraListViewItem
    End Class

    Public Class ItemCheckStateChangedEventArgs
        Inherits EventArgs
        Public Sub New(item As UltraListViewItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraListViewItem
    End Class

    ''' <summary>The list view.</summary>
    Public Class UltraListViewMainColumn
        Private ReadOnly m_Owner As ListView
        Friend Sub New(owner As ListView)
            m_Owner = owner
        End Sub
        Public Property Text As String
            Get
                Return If(m_Owner.Columns.Count = 0, "", m_Owner.Columns(0).Text)
            End Get
            Set(value As String)
                If m_Owner.Columns.Count = 0 Then m_Owner.Columns.Add(value, 150) Else m_Owner.Columns(0).Text = value
            End Set
        End Property
    End Class

    Partial Public Class UltraListView
        Inherits ListView
        Implements ISupportInitialize
        Private ReadOnly m_Items As UltraListViewItemsCollection
        Private m_View As UltraListViewStyle
        Private ReadOnly m_SmallImages As New ImageList() With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
        Public Event ItemActivated As EventHandler(Of ItemActivatedEventArgs)
        Public Event ItemCheckStateChanged As EventHandler(Of ItemCheckStateChangedEventArgs)

        Public Sub New()
            m_Items = New UltraListViewItemsCollection(Me)
            MyBase.View = System.Windows.Forms.View.List
            SmallImageList = m_SmallImages
        End Sub

        Friend ReadOnly Property BaseItems As ListViewItemCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Public Shadows ReadOnly Property Items As UltraListViewItemsCollection
            Get
                Return m_Items
            End Get
        End Property
        Public Shadows Property View As UltraListViewStyle
            Get
                Return m_View
            End Get
            Set(value As UltraListViewStyle)
                m_View = value
                Select Case value
                    Case UltraListViewStyle.Details : MyBase.View = System.Windows.Forms.View.Details
                    Case UltraListViewStyle.Icons, UltraListViewStyle.LargeIcons, UltraListViewStyle.Thumbnails : MyBase.View = System.Windows.Forms.View.LargeIcon
                    Case UltraListViewStyle.Tiles : MyBase.View = System.Windows.Forms.View.Tile
                    Case Else : MyBase.View = System.Windows.Forms.View.List
                End Select
            End Set
        End Property
        Public ReadOnly Property ViewSettingsList As New ViewSettingsList()
        Public ReadOnly Property ViewSettingsDetails As New ViewSettingsDetails()
        Public ReadOnly Property ItemSettings As New ItemSettings()
        Private m_MainColumn As UltraListViewMainColumn
        ''' <summary>The column of the items' own text: the list view's first column header.</summary>
        Public ReadOnly Property MainColumn As UltraListViewMainColumn
            Get
                If m_MainColumn Is Nothing Then m_MainColumn = New UltraListViewMainColumn(Me)
                Return m_MainColumn
            End Get
        End Property
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean = True
        Public ReadOnly Property ActiveItem As UltraListViewItem
            Get
                Return TryCast(FocusedItem, UltraListViewItem)
            End Get
        End Property

        ''' <summary>Shows the item's appearance image and, with a check box style, its check box.</summary>
        Friend Sub PrepareItem(item As UltraListViewItem)
            CheckBoxes = (ViewSettingsList.CheckBoxStyle = CheckBoxStyle.CheckBox OrElse ViewSettingsDetails.CheckBoxStyle = CheckBoxStyle.CheckBox)
            Dim img = TryCast(item.Appearance.Image, Image)
            If img IsNot Nothing Then
                m_SmallImages.Images.Add(img)
                item.ImageIndex = m_SmallImages.Images.Count - 1
            End If
        End Sub

        Protected Overrides Sub OnItemActivate(e As EventArgs)
            MyBase.OnItemActivate(e)
            If ActiveItem IsNot Nothing Then RaiseEvent ItemActivated(Me, New ItemActivatedEventArgs(ActiveItem))
        End Sub

        Protected Overrides Sub OnItemChecked(e As ItemCheckedEventArgs)
            MyBase.OnItemChecked(e)
            If TypeOf e.Item Is UltraListViewItem Then RaiseEvent ItemCheckStateChanged(Me, New ItemCheckStateChangedEventArgs(CType(e.Item, UltraListViewItem)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
