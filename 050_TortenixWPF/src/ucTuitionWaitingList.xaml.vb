' Supplies two fixed chart series, each built once on first access: three session counts and three
' minute totals relabelled in hours. Two chart options, legend visibility (shown by default) and a
' threshold starting at 0, raise PropertyChanged on every set so bound views pick up the new
' value. The series raise nothing, so views read them as first built.
Imports System.ComponentModel
Imports Tortenix.ViewModels

Public Class ucTuitionWaitingList
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Both stay Nothing until their property is first read, then hold the built list for all later
    ''' reads.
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

                ' This runs once, at creation; running it on each read would stack prefixes, as in
                ' "1 - 1 - Non Delivered". Here 9 becomes "9 - Confirmed".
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
                    ' Each minute total is divided by 60 and shown with at least one integer digit
                    ' and two decimals, so 1380 gives "23.00 - Not Confirmed".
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
