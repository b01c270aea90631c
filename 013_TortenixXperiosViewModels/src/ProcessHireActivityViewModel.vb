' Drives the screen that processes a hire's pupil activities. A caller first runs one of the
' Define methods, which sets HireViewModel and fills the working PupilActivityViewModelCollection
' from the caller's data; the recalculation and offer paths also pick SelectedPupil. Each Define
' path that reaches its end finishes through DefineProcessHireAsync, which loads the calculation
' output. DefineForCreateInvoiceAsync can stop early and return False when no terms are found.
' Saving hands this view model's own collection to the base class, and LoadDebtorActivityAsync
' uses SelectedPupil to fill PotentialPayers and choose a default payer.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ProcessHireActivityViewModel
  Inherits ProcessPupilActivityViewModel


  Private m_Status As String

  ''' <summary>
  ''' Raises PropertyChanged only when the base ChangePropertyValue call returns True; every
  ''' notifying property below follows the same pattern.
  ''' </summary>
  Public Property Status As String
    Get
      Return m_Status
    End Get
    Set(ByVal value As String)
      If MyBase.ChangePropertyValue(Of String)(Me.m_Status, value, "") Then
        ' Raise the propertychanged event
        MyBase.RaisePropertyChanged("Status")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Constant caption strings for binding; nothing computes or changes them.
  ''' </summary>
  Public ReadOnly Property Pupil_Label As String
    Get
      Return "Pupil"
    End Get
  End Property

  Public ReadOnly Property Payer_Label As String
    Get
      Return "Payer"
    End Get
  End Property

  Private m_ShowStatusSelection As Boolean

  Public Property ShowStatusSelection As Boolean
    Get
      Return m_ShowStatusSelection
    End Get
    Set(ByVal value As Boolean)
      If MyBase.ChangePropertyValue(Of Boolean)(Me.m_ShowStatusSelection, value, "") Then
        ' Raise the propertychanged event
        MyBase.RaisePropertyChanged("ShowStatusSelection")
      End If
    End Set
  End Property
  Private m_ShowSelectPupil As Boolean

  Public Property ShowSelectPupil As Boolean
    Get
      Return m_ShowSelectPupil
    End Get
    Set(ByVal value As Boolean)
      If MyBase.ChangePropertyValue(Of Boolean)(Me.m_ShowSelectPupil, value, "") Then
        ' Raise the propertychanged event
        MyBase.RaisePropertyChanged("ShowSelectPupil")
      End If
    End Set
  End Property
  Private m_ShowSelectPayer As Boolean

  Public Property ShowSelectPayer As Boolean
    Get
      Return m_ShowSelectPayer
    End Get
    Set(ByVal value As Boolean)
      If MyBase.ChangePropertyValue(Of Boolean)(Me.m_ShowSelectPayer, value, "") Then
        ' Raise the propertychanged event
        MyBase.RaisePropertyChanged("ShowSelectPayer")
      End If
    End Set
  End Property

  Private m_HireViewModel As HireViewModel

  Public Property HireViewModel As HireViewModel
    Get
      Return m_HireViewModel
    End Get
    Set(ByVal value As HireViewModel)
      If MyBase.ChangePropertyValue(Of HireViewModel)(Me.m_HireViewModel, value, "") Then
        ' Raise the propertychanged event
        MyBase.RaisePropertyChanged("HireViewModel")
      End If
    End Set
  End Property
  Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

  Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Get
      Return m_PupilActivityViewModelCollection
    End Get
    Set(ByVal value As PupilActivityViewModelCollection)
      If MyBase.ChangePropertyValue(Of PupilActivityViewModelCollection)(Me.m_PupilActivityViewModelCollection, value, "") Then
        ' Raise the propertychanged event
        MyBase.RaisePropertyChanged("PupilActivityViewModelCollection")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Plain auto-properties that raise nothing when assigned, so the loaders raise PropertyChanged
  ''' for them by name once a list is filled.
  ''' </summary>
  Public Property PotentialPayers As List(Of ContactViewModel)
  Public Property PotentialPupils As List(Of ContactViewModel)

  Private m_SelectedPayer As ContactViewModel
  Private m_SelectedPupil As ContactViewModel

  ''' <summary>
  ''' The private setter raises no notification, so only code in this class changes the selection
  ''' and bound views are not told when it does.
  ''' </summary>
  Public Property SelectedPayer As ContactViewModel
    Get
      Return m_SelectedPayer
    End Get
    Private Set(ByVal value As ContactViewModel)
      m_SelectedPayer = value
    End Set
  End Property
  Public Property SelectedPupil As ContactViewModel
    Get
      Return m_SelectedPupil
    End Get
    Private Set(ByVal value As ContactViewModel)
      m_SelectedPupil = value
    End Set
  End Property

  ''' <summary>
  ''' Root and parent are both assigned before InitialiseViewModel is called, so the initialisation
  ''' runs with both in place.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

    ' call local routine to perform common tasks
    Me.SetRootViewModel(RootViewModel)

    ' define the the parent view model
    Me.ParentViewModel = ParentViewModel

    ' Initialise the portal and the view model
    Me.InitialiseViewModel()

  End Sub


  ''' <summary>
  ''' Rebuilds the working set around a single existing pupil activity, then loads the calculation
  ''' output; it always returns True once the load completes.
  ''' </summary>
  Public Async Function DefineForRecalculationAsync(ByVal PupilHireViewModel As PupilActivityViewModel, ByVal CalculationAcademicYearTerm As Guid?) As Task(Of Boolean)

    ' define the hire viewmodel
    Me.HireViewModel = PupilHireViewModel.HireViewModel

    ' First throws InvalidOperationException if none of the hire's contacts has IsChildContact
    ' set; with several, the earliest in the list wins.
    Me.SelectedPupil = Me.HireViewModel.ContactViewModels.Where(Function(x) x.ItemModel.IsChildContact).First

    ' Replaces any previous collection with a one-item copy; only the fields listed are carried
    ' over and the copy is parented to this view model.
    Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection From {
      New PupilActivityViewModel(Me.RootViewmodel, Me) With {
        .ItemModel = PupilHireViewModel.ItemModel,
        .PupilViewModel = PupilHireViewModel.PupilViewModel,
        .Grade = PupilHireViewModel.Grade,
        .EndDate = PupilHireViewModel.EndDate,
        .ActivityStartDate = PupilHireViewModel.ActivityStartDate,
        .ActivityEndDate = PupilHireViewModel.ActivityEndDate
      }
    }

    Await Me.DefineProcessHireAsync()

    Return True

  End Function

  ''' <summary>
  ''' Unlike the recalculation path, this appends to the existing collection instead of replacing
  ''' it, so calling it twice duplicates the entries.
  ''' </summary>
  Public Async Function DefineForOfferAsync(ByVal PupilHireViewModel As PupilActivityViewModel, ByVal PupilActivityViewModelCollection As PupilActivityViewModelCollection) As Task(Of Boolean)

    ' define the current hire
    Me.HireViewModel = PupilHireViewModel.HireViewModel

    Me.SelectedPupil = Me.HireViewModel.ContactViewModels.Where(Function(x) x.ItemModel.IsChildContact).First

    ' define the pupil activities
    With Me.PupilActivityViewModelCollection

      ' Inside the method the unqualified name refers to the parameter, which shadows the
      ' property; only ItemModel and PupilViewModel are copied from each source item.
      .AddRange(
          PupilActivityViewModelCollection.Select(Function(x) New PupilActivityViewModel(Me.RootViewmodel, Me) With {
                                                    .ItemModel = x.ItemModel,
                                                   .PupilViewModel = x.PupilViewModel
                                                }))

    End With

    Await Me.DefineProcessHireAsync()

    Return True

  End Function

  ''' <summary>
  ''' ContactCategory is compared for equality with the Pupil flag, not tested bitwise, so a value
  ''' combining Pupil with other flags takes the debtor branch.
  ''' </summary>
  Public Async Function DefineForAddHireAsync(ByVal HireViewModel As HireViewModel, ByVal PupilActivityViewModelCollection As PupilActivityViewModelCollection, ByVal ContactCategory As Integer) As Task(Of Boolean)

    ' define the current hire
    Me.HireViewModel = HireViewModel

    ' define the pupil activities
    With Me.PupilActivityViewModelCollection

      ' add the pupils if we are adding a pupil
      If ContactCategory = ContactCategoryFlags.Pupil Then
        ' Pupil path: every incoming item is copied with just its ItemModel and PupilViewModel,
        ' with no filtering by hire.
        .AddRange(
            PupilActivityViewModelCollection.Select(Function(x) New PupilActivityViewModel(Me.RootViewmodel, Me) With {
                                                      .ItemModel = x.ItemModel,
                                                     .PupilViewModel = x.PupilViewModel
                                                  }))
      Else

        ' get all of the terms for the (generally current) academic year      
        Dim AcademicYearTermViewModels As List(Of LKAcademicYearTermViewModel) = Await HelperFunctions.GetAcademicYearTermsAsync(Me.RootViewmodel, PupilActivityViewModelCollection(0).PupilViewModel.SchoolYearID, True)

        ' add the debtors if we are adding a debtor
        For Each pupilactivity As PupilActivityViewModel In PupilActivityViewModelCollection.Where(Function(x) x.HireViewModel.HireID = Me.HireViewModel.HireID).OrderByDescending(Function(x) x.Status.ItemModel.ReverseLKStatusOrdering)
          ' Debtor path: only activities whose hire matches the current HireID are copied, highest
          ' ReverseLKStatusOrdering first, carrying their contact, role, invoice status, pay
          ' method and dates. The term lookup just above reads element 0 of the argument, so this
          ' branch needs a non-empty collection.
          .Add(New PupilActivityViewModel(Me.RootViewmodel, Me) With {.ItemModel = pupilactivity.ItemModel,
                                                                      .PupilViewModel = pupilactivity.PupilViewModel,
                                                                       .HireViewModel = pupilactivity.HireViewModel,
                                                                     .ContactViewModel = pupilactivity.ContactViewModel,
                                                                     .HireRoleViewModel = pupilactivity.HireRoleViewModel,
                                                                     .InvoiceGroupStatusViewModel = pupilactivity.InvoiceGroupStatusViewModel,
                                                                      .LKPayMethodViewModel = pupilactivity.LKPayMethodViewModel,
                                                                      .StartDate = pupilactivity.StartDate,
                                                                       .EndDate = pupilactivity.EndDate,
                                                                      .ActivityStartDate = pupilactivity.ActivityStartDate,
                                                                      .ActivityEndDate = pupilactivity.ActivityEndDate})
        Next

      End If
    End With

    Await Me.DefineProcessHireAsync()

    Return True

  End Function

  ''' <summary>
  ''' Needs HireViewModel.StartDate, because the term lookup asks for non-archived terms including
  ''' the next academic year from that date.
  ''' </summary>
  Public Async Function DefineForCreateInvoiceAsync(ByVal HireViewModel As HireViewModel) As Task(Of Boolean)

    ' define the current hire
    Me.HireViewModel = HireViewModel

    ' get all of the terms for the (generally current) academic year
    Dim AcademicYearTermViewModels As List(Of LKAcademicYearTermViewModel) = Await HelperFunctions.GetAcademicYearTermsAsync(Me.RootViewmodel, Me.HireViewModel.StartDate, NextAcademicYear:=True, Archive:=False)

    ' With no terms the user is informed and False is returned without loading the calculation
    ' output.
    If AcademicYearTermViewModels Is Nothing OrElse AcademicYearTermViewModels.Count = 0 Then
      GlobalHelperFunctions.ApplicationContext.Inform($"No available academic years or terms", "Hire")
      Return False
    Else

      ' Splits the terms into a forward and a backward sequence. If the hire has an end date and
      ' any next-year term starts after it, Next holds the next-year terms in source order and
      ' Previous holds current-year terms latest first. Example: hire ends in July and next-year
      ' terms start in September, January and April, so Next yields those three and Previous
      ' yields the current year's April, January and September. Otherwise Next holds current-year
      ' terms plus next-year terms starting on or before the end date, ascending, and Previous
      ' holds next-year terms after the end date, latest first.
      Dim AcademicYearTermViewModels_Next As IEnumerator(Of LKAcademicYearTermViewModel) = Nothing
      Dim AcademicYearTermViewModels_Previous As IEnumerator(Of LKAcademicYearTermViewModel) = Nothing

      ' do we have any term of the next academic year that started after the end of the current hire - if so default to that year
      If AcademicYearTermViewModels IsNot Nothing AndAlso Me.HireViewModel.EndDate IsNot Nothing AndAlso
         AcademicYearTermViewModels.Where(Function(x) x.IsNextAcademicYear AndAlso x.FromDate > Me.HireViewModel.EndDate).Any Then

        ' get the terms or the next academic year
        AcademicYearTermViewModels_Next = AcademicYearTermViewModels.Where(Function(x) x.IsNextAcademicYear)?.GetEnumerator

        ' then order properly
        AcademicYearTermViewModels_Previous = AcademicYearTermViewModels.Where(Function(x) Not x.IsNextAcademicYear)?.OrderByDescending(Function(x) x.FromDate).GetEnumerator

      Else

        ' get the terms or the next academic year
        AcademicYearTermViewModels_Next = AcademicYearTermViewModels.Where(Function(x) Not x.IsNextAcademicYear OrElse (Me.HireViewModel.EndDate Is Nothing OrElse x.FromDate <= Me.HireViewModel.EndDate))?.OrderBy(Function(x) x.FromDate)?.GetEnumerator

        ' then order properly
        AcademicYearTermViewModels_Previous = AcademicYearTermViewModels.Where(Function(x) x.IsNextAcademicYear AndAlso x.FromDate > Me.HireViewModel.EndDate)?.OrderByDescending(Function(x) x.FromDate)?.GetEnumerator

      End If

      ' Reached only when at least one term was found.
      Await Me.DefineProcessHireAsync()

      Return True

    End If

  End Function

  ''' <summary>
  ''' Awaits the inherited calculation load and returns True whatever the reply reports, so callers
  ''' cannot learn from this result whether the load succeeded.
  ''' </summary>
  Private Async Function DefineProcessHireAsync() As Task(Of Boolean)

    Dim ServerObjectReplyContext As ServerObjectReplyContext(Of CalculationOutput) = Await LoadCalculationOutputAsync()


    Return True

  End Function


  ''' <summary>
  ''' The base save is given Me.PupilActivityViewModelCollection, the list built by the Define
  ''' methods, not the collection passed in by the caller.
  ''' </summary>
  Public Overrides Async Function SaveAssignAsync(ByVal PupilActivityViewModelCollection As IPupilActivityViewModelCollection) As Task(Of ServerReplyContext)

    Dim Result As ServerReplyContext = Await MyBase.SaveAssignAsync(Me.PupilActivityViewModelCollection)

    If Result.Success Then

    End If

    Return Result

  End Function

  ''' <summary>
  ''' Needs SelectedPupil to be set, which in this class only DefineForRecalculationAsync,
  ''' DefineForOfferAsync or LoadPotentialPupilsAsync do; otherwise the property access throws
  ''' NullReferenceException.
  ''' </summary>
  Public Async Function LoadDebtorActivityAsync() As Task(Of ServerReplyContext)

    ' Debtor and Self are combined bitwise; the Archive flag is False here, and the loader copies
    ' it onto the synthetic entry it may create.
    Dim Result As ServerReplyContext = Await Me.LoadPotentialPayersAsync(Me.SelectedPupil.ItemModel.ContactID, ContactCategoryFlags.Debtor Or ContactCategoryFlags.Self, False)

    If Result.Success Then
    End If

    Return Result

  End Function

  ''' <summary>
  ''' SelectedPayer is cleared before the call, so after a failed load the payer stays empty while
  ''' PotentialPayers keeps its previous list.
  ''' </summary>
  Private Async Function LoadPotentialPayersAsync(ByVal PupilID As Guid, ByVal ContactCategory As Integer, ByVal Archive As Boolean) As Task(Of ServerReplyContext)

    ' reset the selected payer
    Me.SelectedPayer = Nothing

    ' The proxy is disposed when the Using block exits, which also happens after the Return inside
    ' it.
    Using PupilProxy As New PupilProxy

      Dim Result As ServerModelListReplyContext(Of ContactModel) = Await PupilProxy.LoadPotentialPayersLocalAsync(PupilID)

      ' On failure nothing below runs and no change notification is raised.
      If Result.Success Then

        ' define a new list of potentialpayers
        Me.PotentialPayers = New List(Of ContactViewModel)

        ' if we dont already have the hire contact assigned (ie to the school) then add the selected pupil as a payer
        If (ContactCategory And 2) <> 0 Then Me.PotentialPayers.Add(New ContactViewModel() With {.ItemModel = New ContactModel With {
                                                                                                            .ContactID = PupilID,
                                                                                                             .Individual = False,
                                                                                                             .ContactName = "Self",
                                                                                                             .ContactCategory = ContactCategory,
                                                                                                             .Archive = Archive}})

        ' define the list of potentialpayers          
        For Each ContactModel As ContactModel In Result.ModelList.Where(Function(x) x.ContactID <> PupilID)
          ' Contacts with the pupil's own ID are skipped above, so a synthetic Self entry is never
          ' duplicated by a loaded one.
          Me.PotentialPayers.Add(New ContactViewModel With {.ItemModel = ContactModel})
        Next

        ' Picks the second entry when there are two or more. Example: with the Self entry added
        ' and contacts X and Y loaded the list is Self, X, Y and X is selected; without the flag
        ' the list is X, Y and Y is selected.
        If Me.PotentialPayers.Count > 1 Then
          Me.SelectedPayer = Me.PotentialPayers(1)
        ElseIf Me.PotentialPayers.Count > 0 Then
          Me.SelectedPayer = Me.PotentialPayers(0)
        Else
          Me.SelectedPayer = Nothing
        End If

        ' Raised by name because assigning the auto-property notifies nothing; SelectedPayer
        ' changes without any notification.
        MyBase.RaisePropertyChanged("PotentialPayers")

      End If

      Return Result
    End Using

  End Function

  ''' <summary>
  ''' Mirrors LoadPotentialPayersAsync with the roles reversed: it starts by clearing SelectedPayer,
  ''' not SelectedPupil, and SelectedPupil is only reassigned when the load succeeds.
  ''' </summary>
  Private Async Function LoadPotentialPupilsAsync(ByVal Debtor As Guid, ByVal ContactCategory As Integer, ByVal Archive As Boolean) As Task(Of ServerReplyContext)

    ' reset the selected payer
    Me.SelectedPayer = Nothing

    Using PupilProxy As New PupilProxy

      ' Loads the contacts linked to the given debtor; on failure PotentialPupils keeps its
      ' previous list.
      Dim Result As ServerModelListReplyContext(Of ContactModel) = Await PupilProxy.LoadPotentialPupilsLocalAsync(Debtor)

      If Result.Success Then

        ' define a new list of potentialpupils
        Me.PotentialPupils = New List(Of ContactViewModel)

        ' if we dont already have the hire contact assigned (ie to the school) then add the selected contact as a pupil
        If (ContactCategory And 512) <> 0 Then Me.PotentialPupils.Add(New ContactViewModel() With {.ItemModel = New ContactModel With {
                                                                                                            .ContactID = Debtor,
                                                                                                             .Individual = False,
                                                                                                             .ContactName = "Self",
                                                                                                             .ContactCategory = ContactCategory,
                                                                                                             .Archive = Archive}})

        ' define the list of potentialpupils
        For Each ContactModel As ContactModel In Result.ModelList.Where(Function(x) x.ContactID <> Debtor)
          ' The debtor's own ID is filtered out so a synthetic Self entry, added when bit value
          ' 512 is set, is not repeated.
          Me.PotentialPupils.Add(New ContactViewModel With {.ItemModel = ContactModel})
        Next

        ' Same rule as for payers: the second entry is chosen when at least two exist, else the
        ' only one, else Nothing.
        If Me.PotentialPupils.Count > 1 Then
          Me.SelectedPupil = Me.PotentialPupils(1)
        ElseIf Me.PotentialPupils.Count > 0 Then
          Me.SelectedPupil = Me.PotentialPupils(0)
        Else
          Me.SelectedPupil = Nothing
        End If

        ' SelectedPupil changes without notification; only the list change is announced.
        MyBase.RaisePropertyChanged("PotentialPupils")

      End If

      ' The reply is returned whether or not it succeeded, after the proxy is disposed on leaving
      ' the Using block.
      Return Result
    End Using

  End Function

End Class
