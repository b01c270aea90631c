' Stand-in for Infragistics.Win.UltraWinExplorerBar of the commercial WinForms control library (the
' explorer bar the report designer uses as its toolbox), which can't be had. A plain Control that
' draws its groups as header rows with their items below while expanded; a click on a header
' toggles the group, a drag from an item raises ItemDragging, Rename edits an item's text in place.

Namespace Infragistics.Win.UltraWinExplorerBar

    Public Enum UltraExplorerBarStyle
        [Default] = 0
        ExplorerBar
        Listbar
        OutlookNavigationPane
        Toolbox
        VisualStudio2005Toolbox
    End Enum

    Public Class ItemAppearances
        Public Property Appearance As New Appearance()
    End Class

    Public Class ItemSettings
        Public Property AppearancesSmall As New ItemAppearances()
    End Class

    Public Class UltraExplorerBarItem
        Public Sub New()
        End Sub
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public Property Key As String
        Public Property Text As String
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property Checked As Boolean
        Public Property Settings As New ItemSettings()
        Public Property Group As UltraExplorerBarGroup

        ''' <summary>Opens the item's text for editing in its explorer bar.</summary>
        Public Sub Rename()
            If Group IsNot Nothing AndAlso Group.ExplorerBar IsNot Nothing Then Group.ExplorerBar.BeginRename(Me)
        End Sub
    End Class

    Public Class UltraExplorerBarItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraExplorerBarItem)
        Private ReadOnly m_Group As UltraExplorerBarGroup

        Public Sub New(group As UltraExplorerBarGroup)
            m_Group = group
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UltraExplorerBarItem
            Get
                For Each i In Me
                    If String.Equals(i.Key, key, StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Return Nothing
            End Get
        End Property

        Public Overloads Function Add(key As String, text As String) As UltraExplorerBarItem
            Dim i As New UltraExplorerBarItem(key) With {.Text = text}
            Add(i)
            Return i
        End Function

        Public Sub AddRange(items As UltraExplorerBarItem())
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UltraExplorerBarItem)
            item.Group = m_Group
            MyBase.InsertItem(index, item)
            m_Group.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            m_Group.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            m_Group.Changed()
        End Sub
    End Class

    Public Class UltraExplorerBarGroup
        Private m_Expanded As Boolean = True

        Public Sub New()
            Items = New UltraExplorerBarItemsCollection(Me)
        End Sub
        Public Property Key As String
        Public Property Text As String
        Public ReadOnly Property Items As UltraExplorerBarItemsCollection
        Public Property ExplorerBar As UltraExplorerBar
        Public Property Expanded As Boolean
            Get
                Return m_Expanded
            End Get
            Set(value As Boolean)
                m_Expanded = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If ExplorerBar IsNot Nothing Then ExplorerBar.Invalidate()
        End Sub
    End Class

    Public Class UltraExplorerBarGroupsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraExplorerBarGroup)
        Private ReadOnly m_Bar As UltraExplorerBar

        Public Sub New(bar As UltraExplorerBar)
            m_Bar = bar
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UltraExplorerBarGroup
            Get
                For Each g In Me
                    If String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase) Then Return g
                Next
                Return Nothing
            End Get
        End Property

        Public Sub AddRange(groups As UltraExplorerBarGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UltraExplorerBarGroup)
            item.ExplorerBar = m_Bar
            MyBase.InsertItem(index, item)
            m_Bar.Invalidate()
        End Sub
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs
        Public Sub New(item As UltraExplorerBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

    Public Class CancelableItemEventArgs
        Inherits CancelEventArgs
        Public Sub New(item As UltraExplorerBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

    Public Class UltraExplorerBar
        Inherits Control
        Implements ISupportInitialize

        Private Const RowHeight As Integer = 20
        Private m_DragStart As Point?
        Private m_EditBox As TextBox
        Private m_EditItem As UltraExplorerBarItem

        Public Event ItemDragging As EventHandler(Of CancelableItemEventArgs)
        Public Event ItemExitedEditMode As EventHandler(Of ItemEventArgs)

        Public Sub New()
            Groups = New UltraExplorerBarGroupsCollection(Me)
            DoubleBuffered = True
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property Groups As UltraExplorerBarGroupsCollection
        Public Property Style As UltraExplorerBarStyle
        Public Property ShowDefaultContextMenu As Boolean = True

        ''' <summary>Each visible row top to bottom: a group header (item Nothing) or one of an expanded group's items.</summary>
        Private Iterator Function Rows() As IEnumerable(Of Tuple(Of UltraExplorerBarGroup, UltraExplorerBarItem, Rectangle))
            Dim y = 0
            For Each g In Groups
                Yield Tuple.Create(g, CType(Nothing, UltraExplorerBarItem), New Rectangle(0, y, Width, RowHeight))
                y += RowHeight
                If g.Expanded Then
                    For Each i In g.Items
                        Yield Tuple.Create(g, i, New Rectangle(0, y, Width, RowHeight))
                        y += RowHeight
                    Next
                End If
            Next
        End Function

        Public Function GroupFromPoint(pt As Point) As UltraExplorerBarGroup
            For Each r In Rows()
                If r.Item3.Contains(pt) Then Return r.Item1
            Next
            Return Nothing
        End Function

        Public Function ItemFromPoint(pt As Point) As UltraExplorerBarItem
            For Each r In Rows()
                If r.Item3.Contains(pt) Then Return r.Item2
            Next
            Return Nothing
        End Function

        Friend Sub BeginRename(item As UltraExplorerBarItem)
            For Each r In Rows()
                If r.Item2 Is item Then
                    EndRename()
                    m_EditItem = item
                    m_EditBox = New TextBox With {.Bounds = r.Item3, .Text = item.Text}
                    AddHandler m_EditBox.Leave, Sub() EndRename()
                    AddHandler m_EditBox.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then EndRename()
                    Controls.Add(m_EditBox)
                    m_EditBox.Focus()
                    Return
                End If
            Next
        End Sub

        Private Sub EndRename()
            If m_EditBox Is Nothing Then Return
            Dim box = m_EditBox, item = m_EditItem
            m_EditBox = Nothing
            m_EditItem = Nothing
            item.Text = box.Text
            Controls.Remove(box)
            box.Dispose()
            Invalidate()
            RaiseEvent ItemExitedEditMode(Me, New ItemEventArgs(item))
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            m_DragStart = If(ItemFromPoint(e.Location) IsNot Nothing, e.Location, CType(Nothing, Point?))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_DragStart.HasValue AndAlso e.Button = MouseButtons.Left Then
                Dim drag = SystemInformation.DragSize
                If Math.Abs(e.X - m_DragStart.Value.X) > drag.Width OrElse Math.Abs(e.Y - m_DragStart.Value.Y) > drag.Height Then
                    Dim item = ItemFromPoint(m_DragStart.Value)
                    m_DragStart = Nothing
                    If item IsNot Nothing Then RaiseEvent ItemDragging(Me, New CancelableItemEventArgs(item))
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_DragStart = Nothing
            Dim g = GroupFromPoint(e.Location)
            Dim item = ItemFromPoint(e.Location)
            If g IsNot Nothing AndAlso item Is Nothing Then
                g.Expanded = Not g.Expanded
                OnGroupClick(g)
            ElseIf item IsNot Nothing Then
                OnItemClick(item)
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each r In Rows()
                If r.Item2 Is Nothing Then
                    e.Graphics.FillRectangle(SystemBrushes.Control, r.Item3)
                    TextRenderer.DrawText(e.Graphics, r.Item1.Text, Font, r.Item3, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
                Else
                    Dim textBounds = r.Item3
                    Dim img = r.Item2.Settings.AppearancesSmall.Appearance.Image
                    If TypeOf img Is Image Then
                        e.Graphics.DrawImage(CType(img, Image), New Rectangle(r.Item3.X + 4, r.Item3.Y + 2, 16, 16))
                    End If
                    textBounds.X += 24
                    textBounds.Width -= 24
                    TextRenderer.DrawText(e.Graphics, r.Item2.Text, Font, textBounds, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
                End If
            Next
        End Sub
    End Class

End Namespace
