' Supplies fixed sample figures for two charts and two settings that bindings can watch.
' DeliverySessions and DeliveryHours each build their three-item list on first read and keep it,
' so later reads return the same instances. LegendVisible and OthersCategoryThreshold store a
' value and raise PropertyChanged with their own name, so bound controls refresh.
Imports Infragistics.Windows.Documents
Imports Tortenix.Xperios.ViewModels
Imports System.ComponentModel
Imports System.Printing

Partial Public Class ucDiaryItem
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged

    Private m_DeliverySessions As List(Of ChartStringValuePair)
    Private m_DeliveryHours As List(Of ChartStringValuePair)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property DeliverySessions As List(Of ChartStringValuePair)
        Get
            ' The list is built only while the field is Nothing, so the label prefixing below runs
            ' once. Running it again would prefix the value twice.
            If m_DeliverySessions Is Nothing Then
                m_DeliverySessions = New List(Of ChartStringValuePair)

                m_DeliverySessions.Add(New ChartStringValuePair() With {.Label = "Non Delivered", .Value = 1})
                m_DeliverySessions.Add(New ChartStringValuePair() With {.Label = "Confirmed", .Value = 9})
                m_DeliverySessions.Add(New ChartStringValuePair() With {.Label = "Not Confirmed", .Value = 23})

                For Each Item In m_DeliverySessions
                    Item.Label = $"{Item.Value} - {Item.Label}"
                Next
            End If

            Return m_DeliverySessions
        End Get
    End Property

    Public ReadOnly Property DeliveryHours As List(Of ChartStringValuePair)
        Get
            If m_DeliveryHours Is Nothing Then
                m_DeliveryHours = New List(Of ChartStringValuePair)

                m_DeliveryHours.Add(New ChartStringValuePair() With {.Label = "Non Delivered", .Value = 45})
                m_DeliveryHours.Add(New ChartStringValuePair() With {.Label = "Confirmed", .Value = 480})
                m_DeliveryHours.Add(New ChartStringValuePair() With {.Label = "Not Confirmed", .Value = 1380})

                For Each Item In m_DeliveryHours
                    ' Value is taken as minutes and shown as hours. For example, 45 / 60 gives
                    ' 0.75, so the first label becomes "0.75 - Non Delivered".
                    Item.Label = $"{(Item.Value / 60):#0.#0} - {Item.Label}"
                Next
            End If

            Return m_DeliveryHours
        End Get
    End Property

    Private m_LegendVisible As Boolean = True
    Public Property LegendVisible As Boolean
        Get
            Return m_LegendVisible
        End Get
        Set(value As Boolean)
            m_LegendVisible = value
            ' The event fires on every set, even when the value is unchanged. The name string must
            ' match the property name for bindings to refresh.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LegendVisible"))
        End Set
    End Property

    Private m_OthersCategoryThreshold As Integer = 0
    Public Property OthersCategoryThreshold As Integer
        Get
            Return m_OthersCategoryThreshold
        End Get
        Set(value As Integer)
            m_OthersCategoryThreshold = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("OthersCategoryThreshold"))
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
