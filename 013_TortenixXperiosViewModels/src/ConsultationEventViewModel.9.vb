Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Constants
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Documents
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventViewModel


#Region " Overrides "

  Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
    ' Both collections are recreated on every initialise, replacing any earlier lists.
    Me.ConsultationEventServiceTypeViewModelCollection = New ConsultationEventServiceTypeViewModelCollection(Me, Me, True)
    Me.ConsultationEvent_SelectSummaryViewModelCollection = New ConsultationEvent_SelectSummaryViewModelCollection(Me, Me)

    ' --------------------------------------------------------
    '  Load list data
    ' --------------------------------------------------------
    ' Need to always load the child lists to find Service types added to consultations
    '   when new.  Otherwise a duplicate Service Type collection control
    '   can be added, because new record pulled down in standard list data load 
    '   allowing those child controls that requires a parent ID to be rendered
    '   before the parent has saved, and so causing the duplicate.
    ' --------------------------------------------------------

    Dim rc As ServerReplyContext = Await Me.ConsultationEventServiceTypeViewModelCollection.GetLookupByConsultationEventAsync(Me.ConsultationEvent, True)
    ' A failed list load returns before the record data is loaded, so the record is not loaded on
    ' this path.
    If Not rc.Success Then
      Return rc
    Else
      ' Notify that collection reference was filled
      Me.RaisePropertyChanged(NameOf(Me.ConsultationEventServiceTypeViewModelCollection))
      ' Set the first record to current and notify that current has changed
      Me.ConsultationEventServiceTypeViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SelectFirstRecord)
    End If

    ' --------------------------------------------------------
    '  Load record data
    ' --------------------------------------------------------

    ' We successfully got the list data even if we got no list data if this call returns true
    Return Await MyBase.InitialiseDataloadAsync()

  End Function

#End Region

#Region " Execute Delete "

  Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task

    Await Me.EnsureItemLoadedAsync()

    Select Case DropDetail.SourceName

      ' Every drop source falls through to this branch, so no drop is ever accepted.
      Case Else
        BaseViewModel.DisplayErrorMessage("Not supported", "Nested Consultation cannot be moved or copied to another Consultation")

    End Select

  End Function

#End Region

#Region " OKToSave "

  Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)


    ' -----------------------------------------------------
    ' Test the data validity to ensure the rules are met
    ' -----------------------------------------------------
    If Me.ConsultationEventDsc = "" Then
      ' In VB a Nothing string compares equal to "", so a missing description is also caught here.
      Dim rc As New ServerReplyContext
      rc.SetError("Consultation Event", "Please provide a Description for this consultation")
      Return rc
    End If

    ' Zero and negative slot lengths are both rejected.
    If Me.TimeSlotDuration <= 0 Then
      Dim rc As New ServerReplyContext
      rc.SetError("Consultation Event", "Please provide a value for the duration of each time slot")
      Return rc
    End If

    ' Date rules apply only while the consultation is open. The past-date test applies only to new
    ' records, so an existing event can still be saved after its start date. AddMonths clamps to
    ' the month's end, so a FromDate of 31 Jan allows a ToDate up to 30 Apr.
    If Me.ConsultationOpen Then
      ' Check the Date range

      If (Me.ItemModel.IsAdded AndAlso
        Me.FromDate < Date.Now.Date) OrElse
         Me.ToDate < Me.FromDate OrElse
         Me.ToDate > Me.FromDate.AddMonths(3) Then

        Dim rc As New ServerReplyContext
        rc.SetError("Consultation Event", "The date range must be in the future, the To Date must be after the from Date and the date range cannot span more than 3 months")
        Return rc

      End If

    End If

    ' -----------------------------------------------------
    ' Now call the ViewModels base version
    ' -----------------------------------------------------

    Return Await MyBase.OKToSaveAsync

  End Function

#End Region

#Region " TabIndexChanged "

  Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

    If NewTabIndex = 1 Then
      ' The summary tab

      If Not Me.SummaryLoaded Then

        ' The summary is fetched only on the first visit to tab 1; later visits reuse it until the
        ' view model is initialised again.
        Await Me.ConsultationEvent_SelectSummaryViewModelCollection.GetItemsAsync(Me.ID, Guid.Empty)
        Me.SummaryLoaded = True


      End If

    End If

  End Function

#End Region

#Region " ProcessCommand "

  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

    Dim CommandReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

    ' The base class gets the first chance at every command, and any command it handles ends here.
    If CommandReply.CommandProcessed Then
      Return CommandReply
    End If

    Select Case CStr(Param)

      Case "AddItem"
        ' We have a service type for service type collection
        ' In future other controls could be added which would need
        ' some different Invoke and data assignment at the above line which may
        ' mean a restructure of the AddItem command may be more useful ?

        Me.AddServiceType(Me.ConsultationEventServiceTypeViewModelCollection.CurrentListViewModel.ServiceType.Value,
                          Me.ConsultationEventServiceTypeViewModelCollection.CurrentListViewModel.ServiceTypeCategory.Value)
        Return New CommandReplyContext(True)

      Case "RemoveItem"

        ' Do not need to remove the consultant from the collection
        ' merely from the database, when this is done the collection
        ' observation loop will remove it from its collection and
        ' dispatch a notification event automatically
        Dim rc As ServerReplyContext = Await Me.EnsureItemLoadedAsync
        If Not rc.Success Then
          Return rc.ToCommandReplyContext(True)
        End If

        Me.ConsultationEventServiceTypeViewModelCollection.DeleteCurrent()
        ' The record is marked as changed so the removal counts as an unsaved edit.
        Me.Modified = True

        Return New CommandReplyContext(True)

      Case Else

        Return Await MyBase.ProcessCommandAsync(Param)

    End Select

  End Function

#End Region


End Class
