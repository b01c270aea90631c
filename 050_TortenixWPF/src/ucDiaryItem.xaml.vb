' Holds fixed chart data and two chart display options for a diary item view. Each list property
' builds its three entries on first read, rewrites their labels once to put the number in front,
' and returns the same cached list on every later read, so labels are never prefixed twice. The
' two settable options raise PropertyChanged on every assignment, so bound controls refresh even
' when the value is unchanged.
Imports Tortenix.ViewModels
Imports Infragistics.Controls.Charts
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows

Public Class ucDiaryItem

    Implements INotifyPropertyChanged

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#Region "Properties"

    Private m_DeliverySessions As List(Of ChartStringValuePair)
    Public ReadOnly Property DeliverySessions As List(Of ChartStringValuePair)
        Get
            ' Nothing only before the first read; the list is never rebuilt or cleared afterwards.
            If m_DeliverySessions Is Nothing Then
                m_DeliverySessions = New List(Of ChartStringValuePair)
                m_DeliverySessions.Add(New ChartStringValuePair() With {.Label = "Non Delivered", .Value = 1})
                m_DeliverySessions.Add(New ChartStringValuePair() With {.Label = "Confirmed", .Value = 9})
                m_DeliverySessions.Add(New ChartStringValuePair() With {.Label = "Not Confirmed", .Value = 23})

                For Each item In m_DeliverySessions
                    ' The label gets the raw value, so the first entry reads "1 - Non Delivered".
                    Dim itemValue As Decimal = item.Value
                    item.Label = String.Format("{0} - {1}", itemValue, item.Label)
                Next
            End If
            Return m_DeliverySessions
        End Get
    End Property

    Private m_DeliveryHours As List(Of ChartStringValuePair)
    Public ReadOnly Property DeliveryHours As List(Of ChartStringValuePair)
        Get
            If m_DeliveryHours Is Nothing Then
                m_DeliveryHours = New List(Of ChartStringValuePair)
                m_DeliveryHours.Add(New ChartStringValuePair() With {.Label = "Non Delivered", .Value = 45})
                m_DeliveryHours.Add(New ChartStringValuePair() With {.Label = "Confirmed", .Value = 480})
                m_DeliveryHours.Add(New ChartStringValuePair() With {.Label = "Not Confirmed", .Value = 1380})

                For Each item In m_DeliveryHours
                    ' Values are minutes, and dividing by 60 gives hours, so 45 becomes 0.75 and
                    ' the label becomes "0.75 - Non Delivered".
                    Dim itemValue As Decimal = item.Value / 60
                    item.Label = String.Format("{0:#0.#0} - {1}", itemValue, item.Label)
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
        Set(ByVal value As Boolean)
            m_LegendVisible = value
            ' The name string must match the property name exactly, or bound targets will not pick
            ' up the change.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LegendVisible"))
        End Set
    End Property

    Private m_OthersCategoryThreshold As Integer = 0
    Public Property OthersCategoryThreshold As Integer
        Get
            Return m_OthersCategoryThreshold
        End Get
        Set(ByVal value As Integer)
            m_OthersCategoryThreshold = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("OthersCategoryThreshold"))
        End Set
    End Property

#End Region 'Properties

    ''' <summary>
    ''' Raised by both option setters; if no handler is attached, RaiseEvent does nothing.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
