' Backs a statistics dialog that charts the pupils on an event: applications by date, income,
' attendees by discount, care information and a chosen data type. CalculateStatisticsAsync first
' loads any pupil view model that has no item model yet, then rebuilds each chart's
' ChartDataViewModel in a fixed order. The application chart gets cumulative counts per calendar
' day, along with the event's capacity and threshold. ProcessCommandAsync switches which chart is
' visible, so each known command leaves exactly one Show flag True. ChartDataViewModel is the
' bindable container a chart reads, and ChartStringValuePair holds one labelled point.
Imports Tortenix.Xperios.Core

''' <summary>
''' Holds one ChartDataViewModel per chart plus a visibility flag per chart view. Every bindable
''' setter here raises PropertyChanged only when ChangePropertyValue returns True, so assigning the
''' value already held raises nothing.
''' </summary>
Public Class AttendeesStatisticsViewModel
    Inherits DialogViewModel

    Public StatsCalculated As Boolean = False
    ''' <summary>
    ''' Source for every calculation below; it must be assigned before CalculateStatisticsAsync
    ''' runs, because the loops read its VmList directly.
    ''' </summary>
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

#Region "Chart Properties"
    ''' <summary>
    ''' Income analysis data available for binding to a chart viewmodel
    ''' </summary>
    Private m_IncomeAnalysisData As ChartDataViewModel
    ''' <summary>
    ''' attendee analysis data available for binding to a chart viewmodel
    ''' </summary>
    Private m_AttendeeAnalysisData As ChartDataViewModel
    ''' <summary>
    ''' Application analysis data available for binding to a chart viewmodel
    ''' </summary>
    Private m_ApplicationAnalysisData As ChartDataViewModel
    ''' <summary>
    ''' Analysis data available for binding to a chart viewmodel
    ''' </summary>
    Private m_AnalysisData As ChartDataViewModel
    ''' <summary>
    ''' Category analysis data available for binding to a chart viewmodel
    ''' </summary>
    Private m_CategoryAnalysisData As ChartDataViewModel
    ''' <summary>
    ''' Pupil analysis data available for binding to a chart viewmodel
    ''' </summary>
    Private m_PupilAnalysisData As ChartDataViewModel

#End Region

    ''' <summary>
    ''' Backing values for EventThreshold and EventCapacity; they reach the application chart only
    ''' when CalculateApplicationAnalysis copies them across.
    ''' </summary>
    Private m_Threshold As Integer
    Private m_Capacity As Integer

#Region "Chart Visibility Properties"
    ''' <summary>
    ''' Visibility of the income chart
    ''' </summary>
    Private m_ShowIncomeAnalysisChart As Boolean
    ''' <summary>
    ''' Visibility of the delegate chart
    ''' </summary>
    Private m_ShowAttendeeAnalysisChart As Boolean
    ''' <summary>
    ''' Visibility of the delegate chart
    ''' </summary>
    Private m_ShowAttendeeAnalysisBarChart As Boolean
    ''' <summary>
    ''' Visibility of the application chart
    ''' </summary>
    Private m_ShowApplicationAnalysisChart As Boolean
    ''' <summary>
    ''' Visibility of the pupil chart
    ''' </summary>
    Private m_ShowPupilAnalysisChart As Boolean
#End Region

#Region "Chart Data Access Properties"
    ''' <summary>
    ''' Assigning a new collection only raises notification; the charts keep their old data until
    ''' CalculateStatisticsAsync is called again.
    ''' </summary>
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Income analysis Data available for binding to a chart viewmodel
    ''' </summary>
    Public Property IncomeAnalysisData As ChartDataViewModel
        Get
            Return m_IncomeAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(m_IncomeAnalysisData, value) Then
                RaisePropertyChanged("IncomeAnalysisData")
            End If
        End Set
    End Property
    ''' <summary>
    ''' attendee analysis Data available for binding to a chart viewmodel
    ''' </summary>
    Public Property AttendeeAnalysisData As ChartDataViewModel
        Get
            Return m_AttendeeAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(m_AttendeeAnalysisData, value) Then
                RaisePropertyChanged("AttendeeAnalysisData")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Application analysis Data available for binding to a chart viewmodel
    ''' </summary>
    Public Property ApplicationAnalysisData As ChartDataViewModel
        Get
            Return m_ApplicationAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(m_ApplicationAnalysisData, value) Then
                RaisePropertyChanged("ApplicationAnalysisData")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Analysis Data available for binding to a chart viewmodel
    ''' </summary>
    Public Property AnalysisData As ChartDataViewModel
        Get
            Return m_AnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(m_AnalysisData, value) Then
                RaisePropertyChanged("AnalysisData")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Category analysis Data available for binding to a chart viewmodel
    ''' </summary>
    Public Property CategoryAnalysisData As ChartDataViewModel
        Get
            Return m_CategoryAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(m_CategoryAnalysisData, value) Then
                RaisePropertyChanged("CategoryAnalysisData")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Pupil analysis Data available for binding to a chart viewmodel
    ''' </summary>
    Public Property PupilAnalysisData As ChartDataViewModel
        Get
            Return m_PupilAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(m_PupilAnalysisData, value) Then
                RaisePropertyChanged("PupilAnalysisData")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer here but widened to Decimal when copied into ApplicationAnalysisData.Threshold, so
    ''' editing it later changes nothing on the chart until a recalculation.
    ''' </summary>
    Public Property EventThreshold As Integer
        Get
            Return m_Threshold
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(m_Threshold, value) Then
                RaisePropertyChanged("EventThreshold")
            End If
        End Set
    End Property
    Public Property EventCapacity As Integer
        Get
            Return m_Capacity
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(m_Capacity, value) Then
                RaisePropertyChanged("EventCapacity")
            End If
        End Set
    End Property
#End Region

#Region "Visibility Access Properties"
    ''' <summary>
    ''' Visibility of the Income analysis chart
    ''' </summary>
    Public Property ShowIncomeAnalysisChart As Boolean
        Get
            Return m_ShowIncomeAnalysisChart
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowIncomeAnalysisChart, value) Then
                RaisePropertyChanged("ShowIncomeAnalysisChart")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Visibility of the Attendee analysis chart
    ''' </summary>
    Public Property ShowAttendeeAnalysisChart As Boolean
        Get
            Return m_ShowAttendeeAnalysisChart
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowAttendeeAnalysisChart, value) Then
                RaisePropertyChanged("ShowAttendeeAnalysisChart")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Visibility of the Attendee Analysis Bar chart
    ''' </summary>
    Public Property ShowAttendeeAnalysisBarChart As Boolean
        Get
            Return m_ShowAttendeeAnalysisBarChart
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowAttendeeAnalysisBarChart, value) Then
                RaisePropertyChanged("ShowAttendeeAnalysisBarChart")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Visibility of the Application chart
    ''' </summary>
    Public Property ShowApplicationAnalysisChart As Boolean
        Get
            Return m_ShowApplicationAnalysisChart
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowApplicationAnalysisChart, value) Then
                RaisePropertyChanged("ShowApplicationAnalysisChart")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Visibility of the Pupil chart
    ''' </summary>
    Public Property ShowPupilAnalysisChart As Boolean
        Get
            Return m_ShowPupilAnalysisChart
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ShowPupilAnalysisChart, value) Then
                RaisePropertyChanged("ShowPupilAnalysisChart")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Each label passes a resource key plus English default text to
    ''' XperiosLanguage.GetLanguageString; keys do not always match the property name, e.g.
    ''' IncomeBreakdown_Label uses "Breakdown_Label" and ApplicationDate_Label uses
    ''' "ApplicationDate".
    ''' </summary>
    Public ReadOnly Property IncomeDiscount_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("IncomeDiscount_Label", "Income and Discount")
        End Get
    End Property
    Public ReadOnly Property IncomeBreakdown_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Breakdown_Label", "View breakdown of actual income and discounts given")
        End Get
    End Property
    Public ReadOnly Property AttendeeDiscount_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AttendeeDiscount_Label", "Attendees by Discount")
        End Get
    End Property
    Public ReadOnly Property AttendeeBreakdownView_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("AttendeeBreakdownView_Label", "View breakdown of attendees grouped by discount")
        End Get
    End Property
    Public ReadOnly Property ApplicationDate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ApplicationDate", "Applications by Date")
        End Get
    End Property
    Public ReadOnly Property ApplicationDateBreakdown_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ApplicationDateBreakdown_Label", "Breakdown of cumulative applications by date")
        End Get
    End Property
    Public ReadOnly Property PupilAnalysis_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilAnalysis_Label", "Attendees by Care Information")
        End Get
    End Property
    Public ReadOnly Property PupilAnalysisBreakdown_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilAnalysisBreakdown_Label", "Breakdown of attendees with care information (FSM, LAC, SEN, BIC)")
        End Get
    End Property

#Region "Data calculation functions"
    ''' <summary>
    ''' Creates the chart view model on first use, then replaces its ChartCollection with a new
    ''' empty list on every call; no notification is raised here.
    ''' </summary>
    Private Sub CalculateAttendeeAnalysisAsync()
        If Me.AttendeeAnalysisData Is Nothing Then Me.AttendeeAnalysisData = New ChartDataViewModel
        Me.AttendeeAnalysisData.ChartCollection = New List(Of ChartStringValuePair)
    End Sub
    ''' <summary>
    ''' Same pattern as the attendee chart: lazily create the view model, then swap in an empty
    ''' ChartCollection without raising PropertyChanged.
    ''' </summary>
    Private Sub CalculateIncomeAnalysis()
        If Me.IncomeAnalysisData Is Nothing Then Me.IncomeAnalysisData = New ChartDataViewModel
        Me.IncomeAnalysisData.ChartCollection = New List(Of ChartStringValuePair)
    End Sub
    ''' <summary>
    ''' Builds cumulative applications per calendar day, one point per distinct date label, and
    ''' stamps the event capacity and threshold onto the chart so it can draw limits.
    ''' </summary>
    Private Sub CalculateApplicationAnalysis()
        If Me.ApplicationAnalysisData Is Nothing Then Me.ApplicationAnalysisData = New ChartDataViewModel
        Me.ApplicationAnalysisData.ChartCollection = New List(Of ChartStringValuePair)

        ' Running total of pupils processed so far; each point's Value ends up equal to this total
        ' after that day's last pupil.
        Dim countTimeMonth As Integer = 0
        Me.ApplicationAnalysisData.Capacity = EventCapacity
        Me.ApplicationAnalysisData.Threshold = EventThreshold

        Try
            ' Ordering by ApplicationDateTime keeps pupils from the same day next to each other,
            ' which is what makes the per-day values cumulative rather than per-day counts.
            For Each ActivePupil As PupilActivityViewModel In PupilActivityViewModelCollection.VmList.OrderBy(Function(x) x.ApplicationDateTime)
                ' ToShortDateString drops the time and follows the current culture, so pupils
                ' group by calendar day and labels read in the user's date format.
                Dim ListLabel As String = ActivePupil.ApplicationDateTime.ToShortDateString

                Dim ValueToIncrement = Me.ApplicationAnalysisData.ChartCollection.Where(
                    Function(x) x.Label = ListLabel).FirstOrDefault

                ' Worked example: pupils on day A, day A, day B. First A adds a point with Value
                ' 0+1=1 (total 1). Second A finds it and bumps it to 2 (total 2). B adds a point
                ' with Value 2+1=3.
                If ValueToIncrement Is Nothing Then
                    Me.ApplicationAnalysisData.ChartCollection.Add(New ChartStringValuePair With {
                        .Label = ListLabel,
                        .Value = countTimeMonth + 1
                    })
                    countTimeMonth += 1
                Else
                    ' Because of the ordering, the match is the most recently added point, so
                    ' adding one keeps its Value equal to the running total.
                    ValueToIncrement.Value += 1
                    countTimeMonth += 1
                End If
            Next
        Catch ex As Exception

        End Try


        For Each ActiveChartString As ChartStringValuePair In Me.ApplicationAnalysisData.ChartCollection
            ActiveChartString.Label = $"{ActiveChartString.Label}"
        Next

        ' ChartDataViewModel's ChartCollection, Capacity and Threshold setters raise no
        ' notification themselves, so bound charts learn of the new values only through these
        ' explicit calls.
        Me.ApplicationAnalysisData.RaisePropertyChanged("ChartCollection")
        Me.ApplicationAnalysisData.RaisePropertyChanged("Capacity")
        Me.ApplicationAnalysisData.RaisePropertyChanged("Threshold")
    End Sub
    ''' <summary>
    ''' Called on every change of SelectedData or SelectedCompareData as well as from
    ''' CalculateStatisticsAsync; it replaces the collection with an empty list and notifies the
    ''' chart.
    ''' </summary>
    Private Sub CalculateAnalysis()
        If Me.AnalysisData Is Nothing Then Me.AnalysisData = New ChartDataViewModel
        Me.AnalysisData.ChartCollection = New List(Of ChartStringValuePair)
        Me.AnalysisData.RaisePropertyChanged("ChartCollection")
    End Sub
    ''' <summary>
    ''' Fills the care-information chart with an empty collection and sets a legend built from the
    ''' four tooltip texts.
    ''' </summary>
    Private Sub CalculatePupilAnalysis()
        If Me.PupilAnalysisData Is Nothing Then Me.PupilAnalysisData = New ChartDataViewModel
        Me.PupilAnalysisData.ChartCollection = New List(Of ChartStringValuePair)

        ' The tooltips must be set before the legend is composed on the next lines, since the
        ' legend reads them.
        Me.FSMToolTip = "No Pupils"
        Me.LACToolTip = "No Pupils"
        Me.SENToolTip = "No Pupils"
        Me.BICToolTip = "No Pupils"

        ' With the values set above this yields "No Pupils. No Pupils. No Pupils. No Pupils", in
        ' FSM, LAC, SEN, BIC order.
        Me.PupilAnalysisData.LegendLabel = FSMToolTip & ". " & LACToolTip & ". " & SENToolTip & ". " & BICToolTip
        Me.PupilAnalysisData.RaisePropertyChanged("LegendLabel")
        Me.PupilAnalysisData.RaisePropertyChanged("ChartCollection")
    End Sub
#End Region

#Region "Statistics Context Menu"
    ''' <summary>
    ''' Built lazily on first read and kept in a Shared field, so every instance of this class gets
    ''' the same list object.
    ''' </summary>
    Public ReadOnly Property DataTypes As List(Of String)
        Get
            If Me.m_DataTypes Is Nothing Then
                Me.m_DataTypes = New List(Of String)
                ' Index 0 is the prompt entry; the real data types follow in the order added.
                m_DataTypes.Add("Select Data")
                m_DataTypes.Add("Discounts Given")
                m_DataTypes.Add("Attendee Age")
                m_DataTypes.Add("Attendee Nationality")
                m_DataTypes.Add("Attendee Gender")
                m_DataTypes.Add("Attendee Ethnicity")
                m_DataTypes.Add("Attendee Interest Source")
            End If
            Return Me.m_DataTypes
        End Get
    End Property
    ''' <summary>
    ''' Shared storage, so the list is filled once per application domain, not once per dialog.
    ''' </summary>
    Private Shared Property m_DataTypes As List(Of String)
    ''' <summary>
    ''' Returns the very same list instance as DataTypes, so both selectors offer identical choices.
    ''' </summary>
    Public ReadOnly Property DataTypesComp As List(Of String)
        Get
            Return DataTypes
        End Get
    End Property
    Private m_SelectedData As String
    Public Property SelectedData As String
        Get
            Return m_SelectedData
        End Get
        Set(value As String)
            ' A changed selection immediately rebuilds AnalysisData; setting the same text again
            ' does nothing.
            If Me.ChangePropertyValue(m_SelectedData, value) Then
                RaisePropertyChanged("SelectedData")
                Me.CalculateAnalysis()
            End If
        End Set
    End Property
    Private m_SelectedCompareData As String
    Public Property SelectedCompareData As String
        Get
            Return Me.m_SelectedCompareData
        End Get
        Set(value As String)
            ' Besides its own name, this also notifies ShowCategoryChart, ShowBarChart and
            ' DataChoice so bindings on those names re-read, then rebuilds AnalysisData.
            If Me.ChangePropertyValue(m_SelectedCompareData, value) Then
                Me.RaisePropertyChanged("SelectedCompareData")
                Me.RaisePropertyChanged("ShowCategoryChart")
                Me.RaisePropertyChanged("ShowBarChart")
                Me.RaisePropertyChanged("DataChoice")
                Me.CalculateAnalysis()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Tooltip text for the FSM segment; CalculatePupilAnalysis overwrites it and folds it into the
    ''' legend.
    ''' </summary>
    Private m_FSMToolTip As String
    Public Property FSMToolTip As String
        Get
            Return Me.m_FSMToolTip
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_FSMToolTip, value) Then
                RaisePropertyChanged("FSMToolTip")
            End If
        End Set
    End Property
    Private m_LACToolTip As String
    Public Property LACToolTip As String
        Get
            Return Me.m_LACToolTip
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_LACToolTip, value) Then
                RaisePropertyChanged("LACToolTip")
            End If
        End Set
    End Property
    Private m_SENToolTip As String
    Public Property SENToolTip As String
        Get
            Return Me.m_SENToolTip
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_SENToolTip, value) Then
                RaisePropertyChanged("SENToolTip")
            End If
        End Set
    End Property
    Private m_BICToolTip As String
    Public Property BICToolTip As String
        Get
            Return Me.m_BICToolTip
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_BICToolTip, value) Then
                RaisePropertyChanged("BICToolTip")
            End If
        End Set
    End Property
#End Region

#Region "Command Handling"
    ''' <summary>
    ''' Handles chart switching: each known command sets one Show flag True and the other four
    ''' False, then replies with a CommandReplyContext built with True.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim commandReply As CommandReplyContext
        ' Param is converted with CStr, so matching is an exact, case-sensitive comparison against
        ' the command names below.
        Select Case CStr(Param)
            ' "DelegateChart" and "DelegateBarChart" select the two attendee chart views, not a
            ' separate delegate dataset.
            Case "DelegateChart"
                Me.ShowIncomeAnalysisChart = False
                Me.ShowAttendeeAnalysisChart = True
                Me.ShowAttendeeAnalysisBarChart = False
                Me.ShowApplicationAnalysisChart = False
                Me.ShowPupilAnalysisChart = False
                commandReply = New CommandReplyContext(True)
            Case "IncomeChart"
                Me.ShowIncomeAnalysisChart = True
                Me.ShowAttendeeAnalysisChart = False
                Me.ShowAttendeeAnalysisBarChart = False
                Me.ShowApplicationAnalysisChart = False
                Me.ShowPupilAnalysisChart = False
                commandReply = New CommandReplyContext(True)
            Case "DelegateBarChart"
                Me.ShowIncomeAnalysisChart = False
                Me.ShowAttendeeAnalysisChart = False
                Me.ShowAttendeeAnalysisBarChart = True
                Me.ShowApplicationAnalysisChart = False
                Me.ShowPupilAnalysisChart = False
                commandReply = New CommandReplyContext(True)
            Case "ApplicationChart"
                Me.ShowIncomeAnalysisChart = False
                Me.ShowAttendeeAnalysisChart = False
                Me.ShowAttendeeAnalysisBarChart = False
                Me.ShowApplicationAnalysisChart = True
                Me.ShowPupilAnalysisChart = False
                commandReply = New CommandReplyContext(True)
            Case "PupilAnalysisChart"
                Me.ShowIncomeAnalysisChart = False
                Me.ShowAttendeeAnalysisChart = False
                Me.ShowAttendeeAnalysisBarChart = False
                Me.ShowApplicationAnalysisChart = False
                Me.ShowPupilAnalysisChart = True
                commandReply = New CommandReplyContext(True)
            ' Any other command falls through to DialogViewModel, whose reply is returned
            ' unchanged.
            Case Else
                commandReply = Await MyBase.ProcessCommandAsync(Param)
        End Select
        Return commandReply
    End Function
#End Region


    ''' <summary>
    ''' Entry point for filling all charts; call it after PupilActivityViewModelCollection is set,
    ''' and again whenever the pupils change.
    ''' </summary>
    Public Async Function CalculateStatisticsAsync() As Task
        Try
            ' Pupils are loaded one at a time, each awaited before the next starts.
            For Each ActivePupil As PupilActivityViewModel In PupilActivityViewModelCollection.VmList
                ' Only pupils without an ItemModelBase are fetched, so a second run does not
                ' reload ones already loaded.
                If ActivePupil.ItemModelBase Is Nothing Then
                    Await ActivePupil.GetItemAsync(0)
                End If
            Next
            ' Calculations run only after the loading loop finishes, so they see the loaded
            ' pupils; each one replaces its chart's collection.
            Me.CalculateAttendeeAnalysisAsync()
            Me.CalculateIncomeAnalysis()
            Me.CalculateApplicationAnalysis()
            Me.CalculateAnalysis()
            Me.CalculatePupilAnalysis()
        Catch ex As Exception

        End Try
    End Function
End Class

''' <summary>
''' Bindable data for one chart: the points, optional comparison points, capacity and threshold
''' limits, legend text and a message for when there are no points. Only LegendVisible,
''' OthersCategoryThreshold and NoDataMessage raise change notification from their setters; for the
''' rest the owner must call RaisePropertyChanged itself.
''' </summary>
Public Class ChartDataViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' Replaced wholesale rather than edited in place by the calculation methods, followed by an
    ''' explicit ChartCollection notification where the chart must refresh.
    ''' </summary>
    Private _ChartCollection As List(Of ChartStringValuePair)
    ''' <summary>
    ''' Data collation for chart values- label and value for each
    ''' </summary>
    Public Property ChartCollection As List(Of ChartStringValuePair)
        Get
            Return _ChartCollection
        End Get
        Set(value As List(Of ChartStringValuePair))
            _ChartCollection = value
        End Set
    End Property
    ''' <summary>
    ''' Compare chart data for similar details
    ''' </summary>
    Public Property CompareChartCollection As List(Of CompareChartStringValuePair)
        Get
            Return _CompareChartCollection
        End Get
        Set(value As List(Of CompareChartStringValuePair))
            _CompareChartCollection = value
        End Set
    End Property
    Private _CompareChartCollection As List(Of CompareChartStringValuePair)
    ''' <summary>
    ''' Maximum value for chart area
    ''' </summary>
    Public Property Capacity As Decimal
        Get
            Return _Capacity
        End Get
        Set(value As Decimal)
            _Capacity = value
        End Set
    End Property
    ''' <summary>
    ''' Decimal, so the Integer EventCapacity copied in keeps its exact value.
    ''' </summary>
    Private _Capacity As Decimal
    ''' <summary>
    ''' Threshold percentage for warnings
    ''' </summary>
    Public Property Threshold As Decimal
        Get
            Return _Threshold
        End Get
        Set(value As Decimal)
            _Threshold = value
        End Set
    End Property
    Private _Threshold As Decimal
    ''' <summary>
    ''' Optional txt for the chart legend (eg for attendee numbers)
    ''' </summary>
    Public Property LegendLabel As String
        Get
            Return _LegendLabel
        End Get
        Set(value As String)
            _LegendLabel = value
        End Set
    End Property
    Private _LegendLabel As String
    ''' <summary>
    ''' Visibility of the chart legend
    ''' </summary>
    Public Property LegendVisible As Boolean
        Get
            Return m_LegendVisible
        End Get
        Set(value As Boolean)
            ' Raises LegendVisible only on an actual change, unlike the plain setters above.
            If Me.ChangePropertyValue(m_LegendVisible, value) Then
                RaisePropertyChanged("LegendVisible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts True, so a legend shows unless a caller turns it off.
    ''' </summary>
    Private m_LegendVisible As Boolean = True

    ''' <summary>
    ''' Starts at 0 and raises notification on change.
    ''' </summary>
    Public Property OthersCategoryThreshold As Integer
        Get
            Return m_OthersCategoryThreshold
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(m_OthersCategoryThreshold, value) Then
                RaisePropertyChanged("OthersCategoryThreshold")
            End If
        End Set
    End Property
    Private m_OthersCategoryThreshold As Integer = 0

    ''' <summary>
    ''' Custom message to display when no data is available to populate the chart
    ''' </summary>
    Public Property NoDataMessage As String
        Get
            Return m_NoDataMessage
        End Get
        Set(value As String)
            If ChangePropertyValue(m_NoDataMessage, value) Then
                RaisePropertyChanged("NoDataMessage")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Default text shown while ChartCollection is empty; a caller can replace it through
    ''' NoDataMessage.
    ''' </summary>
    Private m_NoDataMessage As String = "No data available"
    ''' <summary>
    ''' Returns True or False as to whether there is data in the collection
    ''' </summary>
    Public ReadOnly Property DataAvailable As Boolean
        Get
            ' True only when the collection holds at least one point; an empty list, such as the
            ' one CalculateAnalysis leaves, gives False.
            If Me.ChartCollection.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Refresh the chart data BindingList
    ''' </summary>
    Public Sub Refresh()
    End Sub
    ''' <summary>
    ''' Returns a new instance on each read, holding three sample points valued 10, 20 and 30 for
    ''' designer previews.
    ''' </summary>
    Public Shared ReadOnly Property ChartDataViewModel_DesignMode() As ChartDataViewModel
        Get
            Dim designVM = New ChartDataViewModel
            designVM.ChartCollection = New List(Of ChartStringValuePair)
            designVM.ChartCollection.Add(New ChartStringValuePair With {.Label = "Value 1", .Value = 10})
            designVM.ChartCollection.Add(New ChartStringValuePair With {.Label = "Value 2", .Value = 20})
            designVM.ChartCollection.Add(New ChartStringValuePair With {.Label = "Value 3", .Value = 30})
            Return designVM
        End Get
    End Property
End Class

''' <summary>
''' One chart point: a text label and a Decimal value. No change notification, so edits to Value
''' after binding show only once the owner raises ChartCollection.
''' </summary>
Public Class ChartStringValuePair
    Public Property Label As String
        Get
            Return _Label
        End Get
        Set(value As String)
            _Label = value
        End Set
    End Property
    Private _Label As String
    ''' <summary>
    ''' Decimal lets one point type carry whole counts, like the cumulative application totals, as
    ''' well as other amounts.
    ''' </summary>
    Public Property Value As Decimal
        Get
            Return _Value
        End Get
        Set(value As Decimal)
            _Value = value
        End Set
    End Property
    Private _Value As Decimal
    Public Property DateTime As Date
        Get
            Return _DateTime
        End Get
        Set(value As Date)
            _DateTime = value
        End Set
    End Property
    Private _DateTime As Date
End Class
