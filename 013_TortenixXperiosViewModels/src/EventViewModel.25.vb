' Part of EventViewModel that holds the tab and lookup enumerations, an activity tab index whose
' changes start background work, and on-demand loading of six lookup lists. LoadListLookupsAsync
' takes one enum member and calls the matching proxy. It wraps each returned model in its lookup
' view model and raises a change notification for the filled list. Loaded lists stay in the LK
' properties, so repeat calls for that lookup skip the server. Failures go to DisplayErrorMessage
' and leave the list Nothing.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
  Implements IPupilActivityParentViewModel
  Implements IActivityServiceViewModel

#Region " Other Property "

  ''' <summary>
  ''' Each member has an explicit integer value, so reordering the declarations does not change the
  ''' numbers that stored or bound indexes refer to.
  ''' </summary>
  Public Enum TabIndexEnum
    tabDetail = 0

    tabDelegates = 1
    tabActivity = 2

    tabInstructions = 3
    tabEventExtra = 4
    tabEvidenceRequirement = 5

    tabCatalogue = 6
    tabStatistics = 7
  End Enum

  ''' <summary>
  ''' Chooses which list LoadListLookupsAsync fills; every member has its own Case there.
  ''' </summary>
  Public Enum VMEventListLookupEnum
    VenueRoom = 0
    DiscountCode = 1
    LeaveReason = 2
    EthnicGroup = 3
    Subject = 4
    Bursary = 5
  End Enum

  ''' <summary>
  ''' Backed by m_ActivitySelectedTabIndex; a change also starts ActivityTabIndexChangedAsync.
  ''' </summary>
  Public Property ActivitySelectedTabIndex As Integer
    Get
      Return m_ActivitySelectedTabIndex
    End Get
    Set(value As Integer)
      ' The notification and the follow-up work happen only when ChangePropertyValue returns True.
      If Me.ChangePropertyValue(Of Integer)(m_ActivitySelectedTabIndex, value, "") Then
        RaisePropertyChanged("ActivitySelectedTabIndex")
        ' The handler runs on the thread pool and is not awaited. The setter returns at once, and
        ' the handler may still be running, or may have failed, after the new index is visible to
        ' bindings.
        Task.Run(Async Function()
                   Await ActivityTabIndexChangedAsync()
                 End Function)
      End If
    End Set
  End Property

#End Region

#Region " List Lookup "

  ''' <summary>
  ''' Each case first checks its list for Nothing. After a successful load, later calls for that
  ''' lookup return without a server call. A failed reply leaves the list Nothing, so a later call
  ''' fetches again. For example, two calls with Subject make one SubjectLookupAsync call when the
  ''' first reply succeeds, but two when it had Success = False.
  ''' </summary>
  Public Async Function LoadListLookupsAsync(ListLookup As VMEventListLookupEnum) As Task

    Select Case ListLookup
      Case VMEventListLookupEnum.DiscountCode
        If Me.DiscountCodeLK Is Nothing Then

          ' An empty string is passed as the lookup argument, and a new proxy is built from
          ' UseMaster on each fetch.
          Dim LKServerReply As ServerLKModelListReplyContext(Of Models.LKDiscountCodeModel) = Await New DiscountCodeProxy(UseMaster, False).DiscountCodeLookupAsync("")
          ' On failure the error context is shown and DiscountCodeLK stays Nothing.
          If LKServerReply.Success = False Then
            DisplayErrorMessage("Error Loading DiscountCode Lookup", LKServerReply.ErrorContext.ToString, True)
          Else
            Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
            For Each CodeModel In LKServerReply.ModelList
              Me.DiscountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = CodeModel})
            Next
            ' Raised after every item is added, so a listener reading the list on this
            ' notification sees the full set.
            RaisePropertyChanged("DiscountCodeLK")
          End If
        End If

      ' The remaining cases follow the same pattern. They differ only in proxy, model type,
      ' wrapper view model and target list.
      Case VMEventListLookupEnum.LeaveReason
        If Me.LeaveReasonLK Is Nothing Then

          Dim LKServerReply As ServerLKModelListReplyContext(Of Models.LKLeaveReasonModel) = Await New LeaveReasonProxy(UseMaster, False).LeaveReasonLookupAsync("")
          If LKServerReply.Success = False Then
            DisplayErrorMessage("Error Loading LeaveReason Lookup", LKServerReply.ErrorContext.ToString, True)
          Else
            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            For Each CodeModel In LKServerReply.ModelList
              Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = CodeModel})
            Next
            RaisePropertyChanged("LeaveReasonLK")
          End If
        End If

      Case VMEventListLookupEnum.EthnicGroup
        If Me.EthnicGroupLK Is Nothing Then

          Dim LKServerReply As ServerLKModelListReplyContext(Of Models.LKEthnicGroupModel) = Await New EthnicGroupProxy(UseMaster, False).EthnicGroupLookupAsync("")
          If LKServerReply.Success = False Then
            DisplayErrorMessage("Error Loading EthnicGroup Lookup", LKServerReply.ErrorContext.ToString, True)
          Else
            Me.EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
            For Each CodeModel In LKServerReply.ModelList
              Me.EthnicGroupLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = CodeModel})
            Next
            RaisePropertyChanged("EthnicGroupLK")
          End If
        End If

      Case VMEventListLookupEnum.Subject
        If Me.SubjectLK Is Nothing Then

          Dim LKServerReply As ServerLKModelListReplyContext(Of Models.LKSubjectModel) = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("")
          If LKServerReply.Success = False Then
            DisplayErrorMessage("Error Loading Subject Lookup", LKServerReply.ErrorContext.ToString, True)
          Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)
            For Each CodeModel In LKServerReply.ModelList
              Me.SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = CodeModel})
            Next
            RaisePropertyChanged("SubjectLK")
          End If
        End If

      Case VMEventListLookupEnum.VenueRoom
        If Me.VenueRoomLK Is Nothing Then

          Dim LKServerReply As ServerLKModelListReplyContext(Of Models.LKVenueRoomModel) = Await New VenueRoomProxy(UseMaster, False).VenueRoomLookupAsync("")
          If LKServerReply.Success = False Then
            DisplayErrorMessage("Error Loading VenueRoom Lookup", LKServerReply.ErrorContext.ToString, True)
          Else
            Me.VenueRoomLK = New List(Of LKVenueRoomViewModel)
            For Each CodeModel In LKServerReply.ModelList
              Me.VenueRoomLK.Add(New LKVenueRoomViewModel With {.LKVenueRoomModel = CodeModel})
            Next
            RaisePropertyChanged("VenueRoomLK")
          End If
        End If

      ' As with the other cases, an empty ModelList still gives a non-Nothing empty BursaryLK, so
      ' it is not fetched again.
      Case VMEventListLookupEnum.Bursary
        If Me.BursaryLK Is Nothing Then

          Dim LKServerReply As ServerLKModelListReplyContext(Of Models.LKBursaryModel) = Await New BursaryProxy(UseMaster, False).BursaryLookupAsync("")
          If LKServerReply.Success = False Then
            DisplayErrorMessage("Error Loading Bursary Lookup", LKServerReply.ErrorContext.ToString, True)
          Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
            For Each CodeModel In LKServerReply.ModelList
              Me.BursaryLK.Add(New LKBursaryViewModel With {.LKBursaryModel = CodeModel})
            Next
            RaisePropertyChanged("BursaryLK")
          End If
        End If

    End Select

  End Function

#End Region

End Class
