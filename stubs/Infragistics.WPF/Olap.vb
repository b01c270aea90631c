' Stands in for the pivot data sources of the commercial WPF control library (Infragistics.Olap,
' Infragistics.Olap.FlatData), which can't be had: a flat data source over a list of items, whose dimensions are the
' items' public properties.
Imports System.Reflection

Namespace Infragistics.Olap

    ''' <summary>Base of the pivot data sources.</summary>
    Public MustInherit Class DataSourceBase
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace

Namespace Infragistics.Olap.FlatData

    ''' <summary>A pivot data source over ItemsSource; its Dimensions are the public properties of the items' type.</summary>
    Public Class FlatDataSource
        Inherits DataSourceBase

        Private m_ItemsSource As IEnumerable

        Public Property ItemsSource As IEnumerable
            Get
                Return m_ItemsSource
            End Get
            Set(value As IEnumerable)
                m_ItemsSource = value
                OnPropertyChanged(NameOf(ItemsSource))
                OnPropertyChanged(NameOf(Dimensions))
            End Set
        End Property

        Public ReadOnly Property Dimensions As IList(Of String)
            Get
                If m_ItemsSource Is Nothing Then Return New List(Of String)()
                Dim first = m_ItemsSource.Cast(Of Object)().FirstOrDefault()
                If first Is Nothing Then Return New List(Of String)()
                Return first.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance).Select(Function(p) p.Name).ToList()
            End Get
        End Property
    End Class

End Namespace
