' Holds the data behind a chart: a list of label/value pairs, plus a legend-visibility flag and an
' integer threshold. Both settings raise change notifications only when ChangePropertyValue
' reports that the stored value really changed. A shared design-time instance supplies three
' sample pairs so the view can show data without a live source.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class ChartDataViewModel
    Inherits BaseViewModel
    ''' <summary>
    ''' Plain auto-property with no change notification, so replacing the list does not update
    ''' bindings, and it stays Nothing until a caller assigns it.
    ''' </summary>
    Public Property ChartCollection As List(Of ChartStringValuePair)

    Private m_LegendVisible As Boolean = True
    Public Property LegendVisible As Boolean
        Get
            Return m_LegendVisible
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_LegendVisible, value) Then RaisePropertyChanged("LegendVisible")
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0; setting it to 0 again raises no notification.
    ''' </summary>
    Private m_OthersCategoryThreshold As Integer = 0
    Public Property OthersCategoryThreshold As Integer
        Get
            Return m_OthersCategoryThreshold
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_OthersCategoryThreshold, value) Then RaisePropertyChanged("OthersCategoryThreshold")
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new instance, so two reads return separate objects with their own lists
    ''' (values 10, 20 and 30).
    ''' </summary>
    Public Shared ReadOnly Property ChartDataViewModel_DesignMode As ChartDataViewModel
        Get
            Dim ReturnVal As New ChartDataViewModel
            ReturnVal.ChartCollection = New List(Of ChartStringValuePair)
            ReturnVal.ChartCollection.Add(New ChartStringValuePair With {.Label = "Value 1", .Value = 10})
            ReturnVal.ChartCollection.Add(New ChartStringValuePair With {.Label = "Value 2", .Value = 20})
            ReturnVal.ChartCollection.Add(New ChartStringValuePair With {.Label = "Value 3", .Value = 30})
            Return ReturnVal
        End Get
    End Property

End Class

Public Class ChartStringValuePair
    Public Property Label As String
    Public Property Value As Decimal
End Class
