' Keeps the list of tuition appraisee view models for one report period, with one item for each
' model row the server returns for a teacher and period. GetItemsAsync fetches the rows through
' the report period proxy and passes the reply to LoadListAsync. LoadListAsync wraps each row in
' an item view model, awaits its data load, raises a VmList change and refreshes the current
' record. The column label properties give header text, using a user-defined label when one exists
' and otherwise a language string. Both constructors set their flags and links before calling
' InitialiseViewModel.
#Region "Imports"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
#End Region

Public Class ReportPeriod_SelectTuitionAppraiseesViewModelCollection
  Inherits ListBaseViewModelCollection(Of ReportPeriod_SelectTuitionAppraiseesViewModel)

  ''' <summary>
  ''' Standalone form: it links no root or parent and marks the collection as not a dependency view
  ''' model.
  ''' </summary>
  Public Sub New()
    IsDependancyViewModel = False
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Nested form: it links the root and parent and clears ComplexViewModel before initialisation.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    ComplexViewModel = False
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Wraps one model in a new item owned by this collection; this method neither touches VmList nor
  ''' awaits a data load, unlike LoadListAsync.
  ''' </summary>
  Public Overloads Function Add(ByVal ReportPeriod_SelectTuitionAppraiseesModel As ReportPeriod_SelectTuitionAppraiseesModel) As ReportPeriod_SelectTuitionAppraiseesViewModel
    Return New ReportPeriod_SelectTuitionAppraiseesViewModel(Me, True) With {.ItemModel = ReportPeriod_SelectTuitionAppraiseesModel}
  End Function

  Public ReadOnly Property ActivityPlan_ColLabel As String
    Get
      Dim sCol As String = ""
      ' UserGetLabelDsc writes the user's label into sCol and returns True when one exists;
      ' otherwise the language lookup supplies the text, with its second argument as the default.
      ' Every label property below follows this pattern.
      If Not UserGetLabelDsc("ActivityPlan", sCol) Then
        Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property ActivityPlanDsc_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("ActivityPlanDsc", sCol) Then
        ' Uses the same fallback text as ActivityPlan_ColLabel, so both headers read "Activity
        ' Plan" unless they are overridden.
        Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property ContactName_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("ContactName", sCol) Then
        Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property FirstName_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("FirstName", sCol) Then
        Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property LastName_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("LastName", sCol) Then
        Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property ReportStatus_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("ReportStatus", sCol) Then
        Return XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property SubjectDsc_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("SubjectDsc", sCol) Then
        Return XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("TuitionApplicant", sCol) Then
        Return XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      Else
        Return sCol
      End If
    End Get
  End Property

  Public ReadOnly Property VenueID_ColLabel As String
    Get
      Dim sCol As String = ""
      If Not UserGetLabelDsc("VenueID", sCol) Then
        Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
      Else
        Return sCol
      End If
    End Get
  End Property


  ''' <summary>
  ''' Returns the raw reply so the caller can check Success; with ClearList left False, existing
  ''' items are kept.
  ''' </summary>
  Public Async Function [GetItemsAsync](ByVal TeacherID As Guid, ByVal ReportPeriod As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportPeriod_SelectTuitionAppraiseesModel))
    Dim Reply As ServerModelListReplyContext(Of ReportPeriod_SelectTuitionAppraiseesModel) = Await New ReportPeriodProxy(UseMaster, False).SelectTuitionAppraiseesAsync(TeacherID, ReportPeriod)
    Await LoadListAsync(Reply, ClearList)
    Return Reply
  End Function

  Private Async Function [LoadListAsync](ByVal ServerReply As ServerModelListReplyContext(Of ReportPeriod_SelectTuitionAppraiseesModel), ByVal ClearList As Boolean) As Task
    If ServerReply.Success Then
      ' The list is cleared only on success, so a failed call leaves the current items in place.
      If ClearList Then Me.VmList.Clear()
      For Each m As ReportPeriod_SelectTuitionAppraiseesModel In ServerReply.ModelList
        ' Rows load one at a time, and each InitialiseDataloadAsync finishes before the next row
        ' is wrapped.
        Await (New ReportPeriod_SelectTuitionAppraiseesViewModel(Me, True) With {.ItemModel = m}).InitialiseDataloadAsync()
      Next
      ' Raised once after the whole loop, not once per item.
      RaisePropertyChanged("VmList")
    End If
    ' Runs even when the server call failed, making the first item of whatever list remains the
    ' current record.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
  End Function

End Class
