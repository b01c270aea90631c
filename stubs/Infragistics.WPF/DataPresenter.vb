' Stands in for the data presenter of the commercial WPF control library (Infragistics.Windows.DataPresenter:
' XamDataGrid and its records, presenters and field layouts), which can't be had. The grid keeps one DataRecord per
' item of its DataSource and tracks the active record and the selected data item; it draws no cells.
Imports System.Collections.Specialized

Namespace Infragistics.Windows.DataPresenter

    ''' <summary>A row of a data presenter.</summary>
    Public MustInherit Class Record
        Inherits DependencyObject

        Private m_Presenter As WeakReference

        Friend Sub New(owner As DataPresenterBase, index As Integer)
            DataPresenter = owner
            Me.Index = index
        End Sub

        Public ReadOnly Property DataPresenter As DataPresenterBase
        Public ReadOnly Property Index As Integer

        Public Property IsActive As Boolean
            Get
                Return DataPresenter IsNot Nothing AndAlso DataPresenter.ActiveRecord Is Me
            End Get
            Set(value As Boolean)
                If DataPresenter Is Nothing Then Return
                If value Then
                    DataPresenter.ActiveRecord = Me
                ElseIf DataPresenter.ActiveRecord Is Me Then
                    DataPresenter.ActiveRecord = Nothing
                End If
            End Set
        End Property

        Friend Property Presenter As RecordPresenter
            Get
                Return If(m_Presenter Is Nothing, Nothing, TryCast(m_Presenter.Target, RecordPresenter))
            End Get
            Set(value As RecordPresenter)
                m_Presenter = If(value Is Nothing, Nothing, New WeakReference(value))
            End Set
        End Property
    End Class

    ''' <summary>A record that stands for one item of the data source.</summary>
    Public Class DataRecord
        Inherits Record

        Friend Sub New(owner As DataPresenterBase, index As Integer, dataItem As Object)
            MyBase.New(owner, index)
            Me.DataItem = dataItem
        End Sub

        Public ReadOnly Property DataItem As Object
    End Class

    Public Class RecordCollection
        Inherits ReadOnlyCollection(Of Record)

        Friend Sub New(records As IList(Of Record))
            MyBase.New(records)
        End Sub
    End Class

    ''' <summary>The element that shows a record.</summary>
    Public Class RecordPresenter
        Inherits ContentControl

        Public Shared ReadOnly RecordProperty As DependencyProperty = DependencyProperty.Register(
            "Record", GetType(Record), GetType(RecordPresenter), New FrameworkPropertyMetadata(Nothing, AddressOf OnRecordChanged))

        Public Property Record As Record
            Get
                Return DirectCast(GetValue(RecordProperty), Record)
            End Get
            Set(value As Record)
                SetValue(RecordProperty, value)
            End Set
        End Property

        Public ReadOnly Property DataPresenter As DataPresenterBase
            Get
                Return Record?.DataPresenter
            End Get
        End Property

        Private Shared Sub OnRecordChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim presenter = DirectCast(d, RecordPresenter)
            Dim oldRecord = TryCast(e.OldValue, Record)
            If oldRecord IsNot Nothing AndAlso oldRecord.Presenter Is presenter Then oldRecord.Presenter = Nothing
            Dim newRecord = TryCast(e.NewValue, Record)
            If newRecord IsNot Nothing Then newRecord.Presenter = presenter
            presenter.DataContext = newRecord
        End Sub

        ''' <summary>The presenter that shows the record, or Nothing where none is shown.</summary>
        Public Shared Function FromRecord(record As Record) As RecordPresenter
            Return record?.Presenter
        End Function
    End Class

    Public Class DataRecordPresenter
        Inherits RecordPresenter

        ''' <summary>The data record this presenter shows.</summary>
        Public Shadows Property Record As DataRecord
            Get
                Return TryCast(MyBase.Record, DataRecord)
            End Get
            Set(value As DataRecord)
                MyBase.Record = value
            End Set
        End Property
    End Class

    ''' <summary>The set of fields a data presenter shows for one kind of item.</summary>
    Public Class FieldLayout
        Inherits DependencyObject

        Public Property Key As Object
        Public Property IsDefault As Boolean
        Public ReadOnly Property Fields As New FieldCollection()
    End Class

    Public Class FieldLayoutCollection
        Inherits ObservableCollection(Of FieldLayout)
    End Class

    ''' <summary>A column of a field layout, bound to the item property Name.</summary>
    Public Class Field
        Inherits DependencyObject

        Public Property Name As String
        Public Property Label As Object
        Public Property Visibility As Visibility = Visibility.Visible
    End Class

    Public Class FieldCollection
        Inherits ObservableCollection(Of Field)
    End Class

    ''' <summary>Base of data presenters: records made from DataSource, the active record and the selected data item.</summary>
    Public Class DataPresenterBase
        Inherits Control

        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register(
            "DataSource", GetType(IEnumerable), GetType(DataPresenterBase), New FrameworkPropertyMetadata(Nothing, AddressOf OnDataSourceChanged))

        Public Shared ReadOnly ActiveRecordProperty As DependencyProperty = DependencyProperty.Register(
            "ActiveRecord", GetType(Record), GetType(DataPresenterBase), New FrameworkPropertyMetadata(Nothing, AddressOf OnActiveRecordChanged))

        Public Shared ReadOnly ActiveDataItemProperty As DependencyProperty = DependencyProperty.Register(
            "ActiveDataItem", GetType(Object), GetType(DataPresenterBase),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnActiveDataItemChanged))

        Public Shared ReadOnly SelectedDataItemProperty As DependencyProperty = DependencyProperty.Register(
            "SelectedDataItem", GetType(Object), GetType(DataPresenterBase),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

        Private m_Records As New RecordCollection(New List(Of Record)())

        Public Property DataSource As IEnumerable
            Get
                Return DirectCast(GetValue(DataSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(DataSourceProperty, value)
            End Set
        End Property

        Public Property ActiveRecord As Record
            Get
                Return DirectCast(GetValue(ActiveRecordProperty), Record)
            End Get
            Set(value As Record)
                SetValue(ActiveRecordProperty, value)
            End Set
        End Property

        Public Property ActiveDataItem As Object
            Get
                Return GetValue(ActiveDataItemProperty)
            End Get
            Set(value As Object)
                SetValue(ActiveDataItemProperty, value)
            End Set
        End Property

        Public Property SelectedDataItem As Object
            Get
                Return GetValue(SelectedDataItemProperty)
            End Get
            Set(value As Object)
                SetValue(SelectedDataItemProperty, value)
            End Set
        End Property

        Public ReadOnly Property Records As RecordCollection
            Get
                Return m_Records
            End Get
        End Property

        Public ReadOnly Property FieldLayouts As New FieldLayoutCollection()

        ''' <summary>The record of dataItem, or Nothing where the data source doesn't hold it.</summary>
        Public Function GetRecordFromDataItem(dataItem As Object, recursive As Boolean) As DataRecord
            Return m_Records.OfType(Of DataRecord)().FirstOrDefault(Function(r) Equals(r.DataItem, dataItem))
        End Function

        ''' <summary>Brings the record of dataItem into view; False where the data source doesn't hold it.</summary>
        Public Function BringDataItemIntoView(dataItem As Object, selectRecord As Boolean) As Boolean
            Dim record = GetRecordFromDataItem(dataItem, True)
            If record Is Nothing Then Return False
            If selectRecord Then SelectedDataItem = dataItem
            Return True
        End Function

        Private Shared Sub OnDataSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim grid = DirectCast(d, DataPresenterBase)
            Dim oldNotify = TryCast(e.OldValue, INotifyCollectionChanged)
            If oldNotify IsNot Nothing Then RemoveHandler oldNotify.CollectionChanged, AddressOf grid.OnDataSourceCollectionChanged
            Dim newNotify = TryCast(e.NewValue, INotifyCollectionChanged)
            If newNotify IsNot Nothing Then AddHandler newNotify.CollectionChanged, AddressOf grid.OnDataSourceCollectionChanged
            grid.RebuildRecords()
        End Sub

        Private Sub OnDataSourceCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            RebuildRecords()
        End Sub

        Private Sub RebuildRecords()
            Dim activeItem = TryCast(ActiveRecord, DataRecord)?.DataItem
            Dim list As New List(Of Record)()
            If DataSource IsNot Nothing Then
                For Each item In DataSource
                    list.Add(New DataRecord(Me, list.Count, item))
                Next
            End If
            m_Records = New RecordCollection(list)
            ActiveRecord = If(activeItem Is Nothing, Nothing, GetRecordFromDataItem(activeItem, True))
        End Sub

        Private Shared Sub OnActiveRecordChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim grid = DirectCast(d, DataPresenterBase)
            grid.ActiveDataItem = TryCast(e.NewValue, DataRecord)?.DataItem
        End Sub

        Private Shared Sub OnActiveDataItemChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim grid = DirectCast(d, DataPresenterBase)
            Dim current = TryCast(grid.ActiveRecord, DataRecord)
            If current IsNot Nothing AndAlso Equals(current.DataItem, e.NewValue) Then Return
            grid.ActiveRecord = If(e.NewValue Is Nothing, Nothing, grid.GetRecordFromDataItem(e.NewValue, True))
        End Sub
    End Class

    ''' <summary>The grid view of the data presenter.</summary>
    Public Class XamDataGrid
        Inherits DataPresenterBase

        Public Shared ReadOnly FixedFieldBorderStyleProperty As DependencyProperty = DependencyProperty.Register(
            "FixedFieldBorderStyle", GetType(Style), GetType(XamDataGrid), New FrameworkPropertyMetadata(Nothing))

        Public Property FixedFieldBorderStyle As Style
            Get
                Return DirectCast(GetValue(FixedFieldBorderStyleProperty), Style)
            End Get
            Set(value As Style)
                SetValue(FixedFieldBorderStyleProperty, value)
            End Set
        End Property
    End Class

End Namespace

Namespace Infragistics.Windows.DataPresenter.Events

    ''' <summary>Arguments of the data presenter's record events.</summary>
    Public Class RecordActivatedEventArgs
        Inherits RoutedEventArgs

        Public Sub New(record As Record)
            Me.Record = record
        End Sub

        Public ReadOnly Property Record As Record
    End Class

End Namespace
