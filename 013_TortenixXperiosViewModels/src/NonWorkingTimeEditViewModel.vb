' Edits or creates one non-working period, stored as a start date and an end date, each at
' half-day steps. The constructor chooses edit or add mode by whether an existing
' NonWorkingTimeViewModel is passed in. It fills the dates, half-day choices and description
' either from that item or from the clicked day. ProcessDataSaveAsync calls SaveDataAsync, which
' turns the half-day choices back into clock times on a new or existing item and registers it
' again in the collection's day view. The DeleteRecord toolbar command runs DeleteAsync, which
' removes the item or marks it deleted; both save and delete then flag the root as modified and
' close the dialog.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class NonWorkingTimeEditViewModel
    Inherits DialogViewModel
    ''' <summary>
    ''' The item being edited. Nothing means the dialog is adding a new period, and SaveDataAsync
    ''' later replaces it with the item it builds.
    ''' </summary>
    Private Property NonWorkingTimeViewModel As NonWorkingTimeViewModel
    ''' <summary>
    ''' The owning collection. It supplies the contact and service type for new items, the filtered
    ''' list used for overlap checks, and the day view that items are cleared from and defined into.
    ''' </summary>
    Private Property NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection
    Private m_FromDate As Date
    Private m_ToDate As Date
    Private m_StartTime As String
    Private m_EndTime As String
    Private m_Description As String
    Private m_AcademicYear As Guid

    Public Property FromDate As Date
        Get
            Return m_FromDate
        End Get
        Set(Value As Date)
            ' Only a reported change raises notifications and marks the dialog modified.
            If ChangePropertyValue(m_FromDate, Value) Then
                RaisePropertyChanged("FromDate")
                ' ToDate is pulled forward so the period never ends before it starts. An unset
                ' Date equals Nothing, and that is caught here too. For example, moving FromDate
                ' to 10 Mar while ToDate is 8 Mar sets ToDate to 10 Mar.
                If ToDate = Nothing OrElse ToDate < Value Then
                    ToDate = Value
                End If
                Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property FromDate_Label As String
        Get
            Return "Starting"
        End Get
    End Property
    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Return "Date and time the period ends"
        End Get
    End Property
    Public Property ToDate As Date
        Get
            Return m_ToDate
        End Get
        Set(Value As Date)
            If ChangePropertyValue(m_ToDate, Value) Then
                RaisePropertyChanged("ToDate")
                ' EndTimeList depends on whether ToDate falls on the same day as FromDate, so
                ' bound choices must refresh.
                RaisePropertyChanged("EndTimeList")
                Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property StartTimeList As List(Of String)
        Get
            ' A new list is built on every get; these strings are the exact values the save logic
            ' compares against.
            Return New List(Of String) From {"Morning", "Afternoon"}
        End Get
    End Property
    Public Property StartTime As String
        Get
            Return m_StartTime
        End Get
        Set(Value As String)
            If ChangePropertyValue(m_StartTime, Value) Then
                RaisePropertyChanged("StartTime")
                ' StartTime also decides the EndTimeList choices.
                RaisePropertyChanged("EndTimeList")
            End If
        End Set
    End Property

    Public ReadOnly Property EndTimeList As List(Of String)
        Get
            ' A single-day period that starts in the afternoon cannot end at Mid Day, so only End
            ' Of Day is offered. Only the date parts are compared.
            If FromDate.Date = ToDate.Date AndAlso StartTime = "Afternoon" Then
                Return New List(Of String) From {"End Of Day"}
            End If
            Return New List(Of String) From {"Mid Day", "End Of Day"}
        End Get
    End Property
    Public Property EndTime As String
        Get
            Return m_EndTime
        End Get
        Set(Value As String)
            If ChangePropertyValue(m_EndTime, Value) Then
                RaisePropertyChanged("EndTime")
            End If
        End Set
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Return "Ending"
        End Get
    End Property
    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Return "Date and time the period ends"
        End Get
    End Property


    Public ReadOnly Property Description_Label As String
        Get
            Return "Description"
        End Get
    End Property
    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(Value As String)
            If ChangePropertyValue(m_Description, Value) Then
                RaisePropertyChanged("Description")
            End If
        End Set
    End Property
    Public ReadOnly Property Description_ToolTip As String
        Get
            Return "Enter a description for the time period"
        End Get
    End Property
    Public Property AcademicYear As Guid
        Get
            Return m_AcademicYear
        End Get
        Set(ByVal value As Guid)
            If ChangePropertyValue(m_AcademicYear, value) Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DayViewModel and AfternoonSelected are read only in add mode, so DayViewModel must be set
    ''' when NonWorkingTimeViewModel is Nothing.
    ''' </summary>
    Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, ByVal NonWorkingTimeViewModelCollection As NonWorkingTimeViewModelCollection, ByVal NonWorkingTimeViewModel As NonWorkingTimeViewModel, DayViewModel As DayViewModel, AfternoonSelected As Boolean, AcademicYear As Guid)

        MyBase.New()
        DialogName = "Edit Non Working Time"
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.NonWorkingTimeViewModel = NonWorkingTimeViewModel
        Me.NonWorkingTimeViewModelCollection = NonWorkingTimeViewModelCollection
        Me.AcademicYear = AcademicYear
        InitialiseViewModel()

        If NonWorkingTimeViewModel IsNot Nothing Then
            'Editing existing non working period
            Me.FromDate = NonWorkingTimeViewModel.FromDate.Date
            ' Times are dropped from the dates; the half-day choices below are read from the hours
            ' of the stored values.
            Me.ToDate = NonWorkingTimeViewModel.ToDate.Date
            ' Any hour before 12 maps to Morning, otherwise Afternoon. A stored 12:00 start
            ' therefore reads back as Afternoon, matching the AddHours(12) used in SaveDataAsync.
            If NonWorkingTimeViewModel.FromDate.Hour < 12 Then
                Me.StartTime = "Morning"
            Else
                Me.StartTime = "Afternoon"
            End If
            ' A stored 11:59 end reads back as Mid Day and 23:59 as End Of Day, the same values
            ' SaveDataAsync writes.
            If NonWorkingTimeViewModel.ToDate.Hour < 12 Then
                Me.EndTime = "Mid Day"
            Else
                Me.EndTime = "End Of Day"
            End If

            Me.Description = NonWorkingTimeViewModel.Description
        Else
            'Adding new non working period
            Me.FromDate = DayViewModel.DayDate
            ' A new period defaults to the single clicked day, ending at End Of Day.
            Me.ToDate = DayViewModel.DayDate

            If AfternoonSelected Then
                Me.StartTime = "Afternoon"
            Else
                Me.StartTime = "Morning"
            End If
            Me.EndTime = "End Of Day"
            Me.Description = ""
        End If

        ' Set regardless of whether the setters above changed anything.
        Modified = True

        DefineMenuToolBar()

        ' The delete button is added after the standard toolbar. Its visibility comes from
        ' ShowToolBarTool, so it appears only in edit mode.
        ToolBarItems.Add(New ToolBarItem With {
        .ToolBarItemKey = "DeleteRecord",
        .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteRecord", "Delete Record"),
        .ButtonPath = "DeleteRecord",
        .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteRecord")
    })

        ToolbarCoordinator.RefreshToolbarOnce()
    End Sub
    ''' <summary>
    ''' Keys not handled here fall through to the base class.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ByVal ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "ExitWindow"
                Return True
            Case "DeleteRecord"
                Return Me.NonWorkingTimeViewModel IsNot Nothing
            Case "Popout"
                Return False
        End Select
        Return MyBase.ShowToolBarTool(ToolBarItemKey)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The edit path loads the item fully before changing it. If loading fails, the reply is
        ' returned and nothing is changed.
        If NonWorkingTimeViewModel IsNot Nothing Then
            Dim ServerReplyContext As ServerReplyContext = Await NonWorkingTimeViewModel.EnsureItemLoadedAsync()
            If Not ServerReplyContext.Success Then Return ServerReplyContext

            ' The item leaves the day view before its dates change and is defined again at the end
            ' with the new dates. Reordering these steps would leave it in the day view under its
            ' old dates.
            NonWorkingTimeViewModelCollection.ClearDayView(NonWorkingTimeViewModel)
            ' Any StartTime other than Morning is treated as an afternoon start at 12:00. For
            ' example, 5 Mar with Afternoon becomes 5 Mar 12:00.
            If StartTime = "Morning" Then
                NonWorkingTimeViewModel.FromDate = FromDate.Date
            ElseIf StartTime = "Afternoon" Then
                NonWorkingTimeViewModel.FromDate = FromDate.Date.AddHours(12)
            Else
                NonWorkingTimeViewModel.FromDate = FromDate.Date.AddHours(12)
            End If

            ' Mid Day ends at 11:59 and anything else at 23:59. A morning-only day therefore stops
            ' one minute before the 12:00 afternoon start.
            If EndTime = "Mid Day" Then
                NonWorkingTimeViewModel.ToDate = ToDate.Date.AddHours(11).AddMinutes(59)
            ElseIf EndTime = "End Of Day" Then
                NonWorkingTimeViewModel.ToDate = ToDate.Date.AddHours(23).AddMinutes(59)
            Else
                NonWorkingTimeViewModel.ToDate = ToDate.Date.AddHours(23).AddMinutes(59)
            End If
            NonWorkingTimeViewModel.Description = Description

            ' The state is changed only once all properties are loaded. An item whose previous
            ' state was new stays MarkedAsNew rather than becoming MarkedAsModified.
            If NonWorkingTimeViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.AllPropertiesLoaded Then
                If NonWorkingTimeViewModel.ItemModel.PreviousObjectState = DataEnums.ObjectStateEnum.MarkedAsNew Then
                    NonWorkingTimeViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.MarkedAsNew
                Else
                    NonWorkingTimeViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.MarkedAsModified
                End If
            End If
        Else

            ' The add path builds a new model with a fresh key, marked approved, with no leave
            ' type.
            Dim NonWorkingTimeModel As New NonWorkingTimeModel

            NonWorkingTimeModel.NonWorkingTime = Guid.NewGuid()
            NonWorkingTimeModel.ContactID = NonWorkingTimeViewModelCollection.ContactID
            NonWorkingTimeModel.LeaveType = Nothing
            NonWorkingTimeModel.ServiceType = Nothing
            NonWorkingTimeModel.Description = Description
            NonWorkingTimeModel.AcademicYear = AcademicYear
            NonWorkingTimeModel.Approved = True

            ' For a service-type collection the contact is cleared and the collection's service
            ' type is used. For an organisation collection a fixed all-F GUID is used as the
            ' contact. Otherwise the collection's contact is kept.
            If NonWorkingTimeViewModelCollection.NonWorkingTimeType = NonWorkingTimeViewModelCollection.NonWorkingTimeTypeEnum.ServiceType Then
                NonWorkingTimeModel.ContactID = Nothing
                NonWorkingTimeModel.ServiceType = NonWorkingTimeViewModelCollection.ServiceType
            ElseIf NonWorkingTimeViewModelCollection.NonWorkingTimeType = NonWorkingTimeViewModelCollection.NonWorkingTimeTypeEnum.Organisation Then
                NonWorkingTimeModel.ContactID = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")
            End If

            If StartTime = "Morning" Then
                NonWorkingTimeModel.FromDate = FromDate.Date
            ElseIf StartTime = "Afternoon" Then
                NonWorkingTimeModel.FromDate = FromDate.Date.AddHours(12)
            Else
                NonWorkingTimeModel.FromDate = FromDate.Date.AddHours(12)
            End If

            If EndTime = "Mid Day" Then
                NonWorkingTimeModel.ToDate = ToDate.Date.AddHours(11).AddMinutes(59)
            ElseIf EndTime = "End Of Day" Then
                NonWorkingTimeModel.ToDate = ToDate.Date.AddHours(23).AddMinutes(59)
            Else
                NonWorkingTimeModel.ToDate = ToDate.Date.AddHours(23).AddMinutes(59)
            End If

            ' The LK model mirrors the new model, and is filled after the dates are computed so it
            ' carries the same times.
            Dim NewLKNonWorkingTimeModel As New LKNonWorkingTimeModel

            NewLKNonWorkingTimeModel.NonWorkingTime = NonWorkingTimeModel.NonWorkingTime
            NewLKNonWorkingTimeModel.ContactID = NonWorkingTimeModel.ContactID
            NewLKNonWorkingTimeModel.FromDate = NonWorkingTimeModel.FromDate
            NewLKNonWorkingTimeModel.Description = NonWorkingTimeModel.Description
            NewLKNonWorkingTimeModel.LeaveType = NonWorkingTimeModel.LeaveType
            NewLKNonWorkingTimeModel.ServiceType = NonWorkingTimeModel.ServiceType
            NewLKNonWorkingTimeModel.ToDate = NonWorkingTimeModel.ToDate
            NewLKNonWorkingTimeModel.AcademicYear = NonWorkingTimeModel.AcademicYear
            NewLKNonWorkingTimeModel.Approved = NonWorkingTimeModel.Approved

            Dim NewLKNonWorkingTimeViewModel As New LKNonWorkingTimeViewModel()
            NewLKNonWorkingTimeViewModel.LKBaseModel = NewLKNonWorkingTimeModel
            ' Storing the new item in the field lets the DefineDayView call below treat both paths
            ' the same.
            NonWorkingTimeViewModel = New NonWorkingTimeViewModel(NonWorkingTimeViewModelCollection, True, NonWorkingTimeModel, NewLKNonWorkingTimeViewModel, False)
        End If

        ' Both paths end by placing the item in the collection's day view.
        NonWorkingTimeViewModelCollection.DefineDayView(NonWorkingTimeViewModel)
        Return New ServerReplyContext()
    End Function
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' The base class sees each command first; only commands it leaves unprocessed reach the
        ' switch below.
        Dim CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If CommandReplyContext.CommandProcessed Then Return CommandReplyContext

        Select Case CStr(Param)
            Case "DeleteRecord"
                ' DeleteRecord is visible only in edit mode, so DeleteAsync relies on
                ' NonWorkingTimeViewModel being set.
                Await DeleteAsync()
                Return New Core.CommandReplyContext(True)
        End Select

        Return New Core.CommandReplyContext(False)
    End Function

    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext

        ' A range that ends before it starts is rejected before any other check runs.
        If ToDate < FromDate Then
            Dim Message = New ServerReplyContext()
            Message.SetError("ValidateAsync Date and Time", "The End Date must be the same of later than the Start Date", "")
            Return Message
        End If

        ' The overlap check runs only when adding.
        If NonWorkingTimeViewModel Is Nothing Then
            'Create New Non Working Time
            'Checking that the date range does not overlapse an existing date range
            For Each validateRecord As NonWorkingTimeViewModel In NonWorkingTimeViewModelCollection.VmFilteredList

                ' An existing record is treated as an overlap when it starts after the new
                ' FromDate and on or before the new ToDate. For example, a new 3–6 Mar period
                ' against an existing one starting 5 Mar is rejected.
                If FromDate.Date < validateRecord.FromDate Then
                    If ToDate.Date >= validateRecord.FromDate Then
                        Dim Message = New ServerReplyContext()
                        Message.SetError("ValidateAsync Date and Time", "This Date Range overlapse an existing Date Range", "")
                        Return Message
                    End If
                End If
            Next
        End If

        ' Base validation runs only after the local checks pass.
        ServerReplyContext = Await MyBase.OKToSaveAsync()
        Return ServerReplyContext
    End Function

    Private Async Function DeleteAsync() As Task
        ' An item that was never saved is simply dropped from VmList. A stored item is loaded and
        ' marked deleted, so it stays in the list in that state.
        If NonWorkingTimeViewModel.ObjectState = DataEnums.ObjectStateEnum.MarkedAsNew Then
            NonWorkingTimeViewModelCollection.VmList.Remove(NonWorkingTimeViewModel)
        Else
            Await NonWorkingTimeViewModel.EnsureItemLoadedAsync()
            NonWorkingTimeViewModel.ItemModel.MarkAsDeleted()
        End If
        NonWorkingTimeViewModelCollection.ClearDayView(NonWorkingTimeViewModel)
        ' Flagging the root carries the change forward for the root to handle.
        NonWorkingTimeViewModelCollection.RootViewModel.Modified = True
        CloseAction.Invoke()
    End Function

    ''' <summary>
    ''' The dialog's SaveAction, run once OKToSaveAsync has passed: writes the edit into the list
    ''' item and closes, leaving the root to persist it, as DeleteAsync does.
    ''' </summary>
    Public Async Function ProcessDataSaveAsync() As Task
        Dim ServerReplyContext As ServerReplyContext = Await SaveDataAsync()
        ' On failure the error is shown and the dialog stays open with its edits.
        If Not ServerReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("Save", ServerReplyContext.ErrorContext, True, Nothing)
            Return
        End If
        NonWorkingTimeViewModelCollection.RootViewModel.Modified = True
        CloseAction.Invoke()
    End Function
End Class
