' Builds two fixed three-item chart series the first time each is read: one of session counts and
' one of minute totals shown as hours. It also exposes two chart options whose setters announce
' the change through PropertyChanged so bound views refresh. The series are read-only and never
' announce changes, so a binding sees them exactly as first built.
Imports System.ComponentModel
Imports Tortenix.ViewModels

Public Class ucSchedulePupil
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Caches for the series; each stays Nothing until the matching property is first read.
    ''' </summary>
    Private m_DeliverySessions As List(Of ChartStringValuePair)
    Private m_DeliveryHours As List(Of ChartStringValuePair)

    Public ReadOnly Property DeliverySessions As List(Of ChartStringValuePair)
        Get
            If m_DeliverySessions Is Nothing Then
                m_DeliverySessions = New List(Of ChartStringValuePair)
                m_DeliverySessions.Add(New ChartStringValuePair With {.Label = "Non Delivered", .Value = 1})
                m_DeliverySessions.Add(New ChartStringValuePair With {.Label = "Confirmed", .Value = 9})
                m_DeliverySessions.Add(New ChartStringValuePair With {.Label = "Not Confirmed", .Value = 23})

                ' Labels are prefixed only here, inside the Nothing check, so later reads return
                ' the already formatted items instead of prefixing them again; for example, 1
                ' becomes "1 - Non Delivered".
                For Each item In m_DeliverySessions
                    item.Label = $"{item.Value} - {item.Label}"
                Next
            End If

            Return m_DeliverySessions
        End Get
    End Property

    Public ReadOnly Property DeliveryHours As List(Of ChartStringValuePair)
        Get
            If m_DeliveryHours Is Nothing Then
                m_DeliveryHours = New List(Of ChartStringValuePair)
                m_DeliveryHours.Add(New ChartStringValuePair With {.Label = "Non Delivered", .Value = 45})
                m_DeliveryHours.Add(New ChartStringValuePair With {.Label = "Confirmed", .Value = 480})
                m_DeliveryHours.Add(New ChartStringValuePair With {.Label = "Not Confirmed", .Value = 1380})

                For Each item In m_DeliveryHours
                    ' Minutes become hours with two decimals: 45 gives "0.75 - Non Delivered" and
                    ' 480 gives "8.00 - Confirmed".
                    item.Label = $"{item.Value / 60:#0.#0} - {item.Label}"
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
        Set
            m_LegendVisible = Value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(LegendVisible)))
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0; this class only stores the value and announces it to listeners.
    ''' </summary>
    Private m_OthersCategoryThreshold As Integer = 0
    Public Property OthersCategoryThreshold As Integer
        Get
            Return m_OthersCategoryThreshold
        End Get
        Set
            m_OthersCategoryThreshold = Value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(OthersCategoryThreshold)))
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
