' Provides the view model for an application line: it sets up the line's child collection of
' contact consents, exposes lookup lists for VAT code, form, service type, bursary, exam board
' centre, exam board grade and subject, and surfaces the fields of the venue contact. Lookup lists
' come from ParentCollection when the item has one, so attached rows share one list; otherwise the
' item's own field is used. Each Available variant prefers a GetAvailableLK result and falls back
' to the lookup list without archived entries. Every venue contact field reads through
' VenueContactID_ContactLK, a cached contact that is refetched in the background when
' VenueContactID changes. Each contact field has a Label resolved by user override and then by
' text resource, and most have a Visible flag driven by UserCodeCheckVisibility and ViewMode.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel


  'Properties Linked to other VMs

  Private Sub ViewModelInitialisation()
    ' Resets the view to its first tab and sets the item type description for this kind of item.
    SelectedTabIndex = 0
    ItemTypeDsc = "ApplicationLines"

    ' The menu and toolbar are built only at run time; design mode skips this step.
    If Bootstrapper.isDesignMode = False Then
      DefineMenuToolBar()
    End If

    ' Creates the consent child collection and passes this line's parent record card, its
    ' container and the line itself as owner. It must exist before LoadLinkedTables runs, because
    ' that method skips loading when the collection is Nothing.
    Me.ApplicationLineContactConsentViewModelCollection = New ApplicationLineContactConsentViewModelCollection(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me, True)
    ' Listening on the inner vmList means every add or remove of a consent row reaches
    ' LinkedTable_CollectionChanged on this line.
    AddHandler ApplicationLineContactConsentViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

    ' $$CustomConstructorCode$$ //Do not remove this comment

  End Sub

  ''' <summary>
  ''' Fills the consent collection from the consent models held by ItemModel, so the child rows wrap
  ''' the same model objects the line owns.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
    If Me.ApplicationLineContactConsentViewModelCollection IsNot Nothing Then
      ' When the collection was never created, nothing is loaded and the consents stay empty in
      ' the view.
      Me.ApplicationLineContactConsentViewModelCollection.LoadDependantList(Me.ItemModel.ApplicationLineContactConsentModels)
    End If
    ' $$CustomLoadLinkedTables$$ //Do not remove this comment
  End Sub

  ' $$CustomCode$$ //Do not remove this comment

  Public Function AddApplicationLineContactConsent() As ApplicationLineContactConsentViewModel
    ' The model is created through ItemModel first so it belongs to the line's data; only then is
    ' it wrapped in a view model.
    Dim m As ApplicationLineContactConsentModel = Me.ItemModel.AddApplicationLineContactConsent

    ' Add wraps m in a view model and returns it, and that view model goes back to the caller for
    ' binding or editing.
    Dim VM As ApplicationLineContactConsentViewModel = Me.ApplicationLineContactConsentViewModelCollection.Add(m)
    ' Marks the line as changed because a child was added.
    Modified = True
    Return VM
  End Function


  ''' <summary>
  ''' VAT code lookup list. While ParentCollection is set, the getter returns the collection's
  ''' shared list and ignores m_VATCodeLK. So a list assigned to an attached row is stored but not
  ''' read back: reading gives ParentCollection.VATCodeLK until the row has no parent collection.
  ''' </summary>
  Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      'FieldType: DecodeHeading
      If ParentCollection IsNot Nothing
        Return ParentCollection.VATCodeLK
      Else
        Return m_VATCodeLK
      End If
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      ' The notification is named "VATCode", not "VATCodeLK", and is raised only when
      ' ChangePropertyValue reports that the field changed.
      If ChangePropertyValue(Of List(Of LKVATCodeViewModel))(m_VATCodeLK, value) Then
        RaisePropertyChanged("VATCode")
      End If
    End Set
  End Property
  ''' <summary>
  ''' A non-Nothing result from GetAvailableLK is used as is, even when empty, and the
  ''' archive filter is then skipped. The filter applies only to the fallback list.
  ''' Without either list the result is Nothing. Each read builds a new List, so callers should
  ''' not rely on getting the same instance back.
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      ' GetAvailableLK lets the base class supply a restricted list for this lookup type; Nothing
      ' there means no restriction applies.
      Dim AvailableList As IEnumerable(Of LKVATCodeViewModel) = Me.GetAvailableLK(Of LKVATCodeViewModel)()
      If AvailableList IsNot Nothing
        Return AvailableList.ToList
      Else
        If VATCodeLK IsNot Nothing
          ' Example: GetAvailableLK returns Nothing and VATCodeLK holds three codes, one with
          ' Archive True; the result is a new list with the other two.
          Return VATCodeLK.Where(Function(v) v.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same sharing rule as VATCodeLK: the parent collection's list wins over m_TortenixFormLK while
  ''' ParentCollection is set.
  ''' </summary>
  Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      'FieldType: DecodeHeading
      If ParentCollection IsNot Nothing
        Return ParentCollection.TortenixFormLK
      Else
        Return m_TortenixFormLK
      End If
    End Get
    Set(value As List(Of LKTortenixFormViewModel))
      ' The notification is named "TortenixForm", without the LK suffix.
      If ChangePropertyValue(Of List(Of LKTortenixFormViewModel))(m_TortenixFormLK, value) Then
        RaisePropertyChanged("TortenixForm")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Same rules as AvailableVATCodeLK: a GetAvailableLK result, even an empty one, takes priority
  ''' over the list without archived entries.
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      Dim AvailableList As IEnumerable(Of LKTortenixFormViewModel) = Me.GetAvailableLK(Of LKTortenixFormViewModel)()
      If AvailableList IsNot Nothing
        Return AvailableList.ToList
      Else
        If TortenixFormLK IsNot Nothing
          ' Archived forms are dropped only on this fallback path; a list from GetAvailableLK is
          ' returned unfiltered.
          Return TortenixFormLK.Where(Function(v) v.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Service type lookup list, shared through ParentCollection when there is one, otherwise held in
  ''' m_ServiceTypeLK.
  ''' </summary>
  Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      'FieldType: DecodeHeading
      If ParentCollection IsNot Nothing
        Return ParentCollection.ServiceTypeLK
      Else
        Return m_ServiceTypeLK
      End If
    End Get
    Set(value As List(Of LKServiceTypeViewModel))
      ' Raises "ServiceType" only when the stored list actually changed.
      If ChangePropertyValue(Of List(Of LKServiceTypeViewModel))(m_ServiceTypeLK, value) Then
        RaisePropertyChanged("ServiceType")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Example: with no GetAvailableLK result and a ServiceTypeLK of five entries, two archived,
  ''' callers get a new list of three. With ServiceTypeLK also Nothing they get Nothing, not an
  ''' empty list.
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      Dim AvailableList As IEnumerable(Of LKServiceTypeViewModel) = Me.GetAvailableLK(Of LKServiceTypeViewModel)()
      If AvailableList IsNot Nothing
        Return AvailableList.ToList
      Else
        If ServiceTypeLK IsNot Nothing
          Return ServiceTypeLK.Where(Function(v) v.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Bursary lookup list; an attached row reads the parent collection's list, a detached row reads
  ''' m_BursaryLK.
  ''' </summary>
  Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      'FieldType: DecodeHeading
      If ParentCollection IsNot Nothing
        Return ParentCollection.BursaryLK
      Else
        Return m_BursaryLK
      End If
    End Get
    Set(value As List(Of LKBursaryViewModel))
      ' Raises "Bursary" only when ChangePropertyValue reports a change.
      If ChangePropertyValue(Of List(Of LKBursaryViewModel))(m_BursaryLK, value) Then
        RaisePropertyChanged("Bursary")
      End If
    End Set
  End Property
  ''' <summary>
  ''' An empty GetAvailableLK result is still returned as an empty list, so no bursary is offered
  ''' even if BursaryLK has active entries.
  ''' </summary>
  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      Dim AvailableList As IEnumerable(Of LKBursaryViewModel) = Me.GetAvailableLK(Of LKBursaryViewModel)()
      If AvailableList IsNot Nothing
        Return AvailableList.ToList
      Else
        If BursaryLK IsNot Nothing
          Return BursaryLK.Where(Function(v) v.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Exam board centre lookup list, with the same parent-first rule as the other lookups.
  ''' </summary>
  Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      'FieldType: DecodeHeading
      If ParentCollection IsNot Nothing
        Return ParentCollection.ExamBoardCentreLK
      Else
        Return m_ExamBoardCentreLK
      End If
    End Get
    Set(value As List(Of LKExamBoardCentreViewModel))
      ' Raises "ExamBoardCentre" when the stored list changes.
      If ChangePropertyValue(Of List(Of LKExamBoardCentreViewModel))(m_ExamBoardCentreLK, value) Then
        RaisePropertyChanged("ExamBoardCentre")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Returns a GetAvailableLK result when there is one, otherwise the centres that are not
  ''' archived, otherwise Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      Dim AvailableList As IEnumerable(Of LKExamBoardCentreViewModel) = Me.GetAvailableLK(Of LKExamBoardCentreViewModel)()
      If AvailableList IsNot Nothing
        Return AvailableList.ToList
      Else
        If ExamBoardCentreLK IsNot Nothing
          Return ExamBoardCentreLK.Where(Function(v) v.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Exam board grade lookup list, read from ParentCollection while attached.
  ''' </summary>
  Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      'FieldType: DecodeHeading
      If ParentCollection IsNot Nothing
        Return ParentCollection.ExamBoardGradeLK
      Else
        Return m_ExamBoardGradeLK
      End If
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      ' Raises "ExamBoardGrade" when the stored list changes.
      If ChangePropertyValue(Of List(Of LKExamBoardGradeViewModel))(m_ExamBoardGradeLK, value) Then
        RaisePropertyChanged("ExamBoardGrade")
      End If
    End Set
  End Property
  ''' <summary>
  ''' The filtered fallback is rebuilt on every read, so an entry archived after the last read drops
  ''' out on the next one.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      Dim AvailableList As IEnumerable(Of LKExamBoardGradeViewModel) = Me.GetAvailableLK(Of LKExamBoardGradeViewModel)()
      If AvailableList IsNot Nothing
        Return AvailableList.ToList
      Else
        If ExamBoardGradeLK IsNot Nothing
          Return ExamBoardGradeLK.Where(Function(v) v.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Subject lookup list, read from ParentCollection while attached, otherwise from m_SubjectLK.
  ''' </summary>
  Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      'FieldType: DecodeHeading
      If ParentCollection IsNot Nothing
        Return ParentCollection.SubjectLK
      Else
        Return m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      ' Raises "Subject" when the stored list changes.
      If ChangePropertyValue(Of List(Of LKSubjectViewModel))(m_SubjectLK, value) Then
        RaisePropertyChanged("Subject")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Same order as the other Available lookups: a GetAvailableLK result first, then SubjectLK
  ''' without archived entries, then Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      Dim AvailableList As IEnumerable(Of LKSubjectViewModel) = Me.GetAvailableLK(Of LKSubjectViewModel)()
      If AvailableList IsNot Nothing
        Return AvailableList.ToList
      Else
        If SubjectLK IsNot Nothing
          Return SubjectLK.Where(Function(v) v.Archive = False).ToList
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property


  ''' <summary>
  ''' Cached contact for VenueContactID. Until a background fetch succeeds, the getter returns the
  ''' previous cache, which may be Nothing or an older contact. Every read made while the cache is
  ''' empty or mismatched starts another fetch, and a failed reply leaves the cache as it was.
  ''' </summary>
  Public Property VenueContactID_ContactLK As LKContactViewModel
    Get
      ' With VenueContactID Nothing, no fetch starts and the current cache is returned as it is,
      ' even if it still holds an earlier contact.
      If VenueContactID.HasValue = True AndAlso (m_VenueContactID_ContactLK Is Nothing OrElse m_VenueContactID_ContactLK.ID <> VenueContactID) Then
        Task.Run(Async Function()
                   ' The fetched contact fills the cache; the return below does not wait for it.
                   Dim reply = Await New Tortenix.DataProxy.ContactProxy().ContactLookupItemAsync(VenueContactID.Value, False)
                   ' A successful reply replaces the cache with a new LKContactViewModel around
                   ' reply.Model. No change notification is raised here, so bound fields show the
                   ' contact only when they are read again.
                   If reply.Success Then m_VenueContactID_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
                 End Function)
      End If

      Return m_VenueContactID_ContactLK
    End Get
    Set(value As LKContactViewModel)
      ' The cache is replaced first, even with Nothing; assigning Nothing leaves VenueContactID
      ' unchanged.
      m_VenueContactID_ContactLK = value
      ' The HasValue test is needed because comparing with a Nothing VenueContactID yields
      ' Nothing, which If treats as False. Example: VenueContactID is Nothing and a contact with
      ' ID 7 is assigned; the inequality yields Nothing, Not HasValue yields True, so the ID
      ' becomes 7 and a change is recorded.
      If Me.m_VenueContactID_ContactLK IsNot Nothing AndAlso (VenueContactID <> m_VenueContactID_ContactLK.ID OrElse Not VenueContactID.HasValue) Then
        VenueContactID = m_VenueContactID_ContactLK.ID
        ' An attached item records the change on ParentCollection; a detached item sets its own
        ' Modified.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Design mode returns a fixed placeholder so no contact lookup runs. At run time the value is
  ''' Nothing until the cached contact is filled.
  ''' </summary>
  Public ReadOnly Property VenueContactID_DisplayName As String
    Get
      'Select ContactName from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(DisplayName)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.DisplayName
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The VSEditor attribute ties this property to the ContactName column of tblContact with a
  ''' MaxLength of 100.
  ''' </summary>
  <VSEditor("tblContact","ContactName", MaxLength := 100)>
  Public ReadOnly Property VenueContactID_ContactName As String
    Get
      'Select ContactName from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(ContactName Value)"
      Else
        ' Reading VenueContactID_ContactLK here can itself start the background fetch, so the
        ' first read after an ID change usually returns Nothing.
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.ContactName
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' A user label for the context "VenueContactID_ContactName" wins. When UserGetLabelDsc returns
  ''' False, the text resource "ContactName" is used, with "Contact Name" as its default.
  ''' </summary>
  Public ReadOnly Property VenueContactID_ContactName_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_ContactName", txt) = False Then
        txt = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      End If
      Return txt
    End Get
  End Property
  ''' <summary>
  ''' DoNotShow hides the field and Show shows it. ShowIfChanged hides it only in view-only mode
  ''' when the value is empty, and any other result hides it.
  ''' </summary>
  Public ReadOnly Property VenueContactID_ContactName_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_ContactName"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' In VB a Nothing string equals "", so a contact that is not yet loaded also hides the
          ' field in view-only mode. Example: ViewOnly with an empty cache makes
          ' VenueContactID_ContactName Nothing, the test is True, and False is returned.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_ContactName = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The attribute links this flag to the Individual column of tblContact; design mode shows False.
  ''' </summary>
  <VSEditor("tblContact","Individual")>
  Public ReadOnly Property VenueContactID_Individual As Boolean
    Get
      'Select Individual from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: Bit
      If Bootstrapper.isDesignMode = True Then
        Return False
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          ' Nothing returned from a Boolean property becomes False, so a contact that is not
          ' loaded reads as not an individual.
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.Individual
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Resolved like the other labels, with "Individual" as both resource key and default text.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Individual_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_Individual", txt) = False Then
        txt = EnsembleViewModel.GetTextString("Individual", "Individual")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Individual_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_Individual"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Under ShowIfChanged this flag is shown in every view mode, because both paths return
        ' True; unlike the string fields it has no empty-value test.
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the Title column of tblContact, MaxLength 10.
  ''' </summary>
  <VSEditor("tblContact","Title", MaxLength := 10)>
  Public ReadOnly Property VenueContactID_Title As String
    Get
      'Select Title from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(Title Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.Title
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label for "VenueContactID_Title" comes first, then the "Title" resource.
  ''' </summary>
  Public ReadOnly Property VenueContactID_Title_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_Title", txt) = False Then
        txt = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Title_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_Title"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' A missing or empty title hides the field only when ViewMode is ViewOnly; editing modes
          ' still show it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_Title = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the FirstName column of tblContact, MaxLength 30; Nothing until the contact cache is
  ''' filled.
  ''' </summary>
  <VSEditor("tblContact","FirstName", MaxLength := 30)>
  Public ReadOnly Property VenueContactID_FirstName As String
    Get
      'Select FirstName from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(FirstName Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.FirstName
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label for "VenueContactID_FirstName" comes first, then resource "FirstName" with
  ''' default "First Name".
  ''' </summary>
  Public ReadOnly Property VenueContactID_FirstName_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_FirstName", txt) = False Then
        txt = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_FirstName_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_FirstName"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' An empty or unloaded first name is hidden only in view-only mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_FirstName = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the MiddleName column of tblContact, MaxLength 30.
  ''' </summary>
  <VSEditor("tblContact","MiddleName", MaxLength := 30)>
  Public ReadOnly Property VenueContactID_MiddleName As String
    Get
      'Select MiddleName from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(MiddleName Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.MiddleName
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label comes first, then resource "MiddleName" with default "Middle Name".
  ''' </summary>
  Public ReadOnly Property VenueContactID_MiddleName_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_MiddleName", txt) = False Then
        txt = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_MiddleName_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_MiddleName"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' A blank middle name is hidden in view-only mode, so contacts without one show no empty
          ' row.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_MiddleName = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the LastName column of tblContact, MaxLength 30.
  ''' </summary>
  <VSEditor("tblContact","LastName", MaxLength := 30)>
  Public ReadOnly Property VenueContactID_LastName As String
    Get
      'Select LastName from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(LastName Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.LastName
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label comes first, then resource "LastName" with default "Last Name".
  ''' </summary>
  Public ReadOnly Property VenueContactID_LastName_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_LastName", txt) = False Then
        txt = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_LastName_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_LastName"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' Same ShowIfChanged rule: hidden only when view-only and the last name is Nothing or
          ' "".
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_LastName = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the KnownAs column of tblContact, MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact","KnownAs", MaxLength := 100)>
  Public ReadOnly Property VenueContactID_KnownAs As String
    Get
      'Select KnownAs from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(KnownAs Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.KnownAs
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label comes first, then resource "KnownAs" with default "Known As".
  ''' </summary>
  Public ReadOnly Property VenueContactID_KnownAs_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_KnownAs", txt) = False Then
        txt = EnsembleViewModel.GetTextString("KnownAs", "Known As")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_KnownAs_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_KnownAs"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' Hidden in view-only mode when no known-as name is present.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_KnownAs = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the Email column of tblContact, MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact","Email", MaxLength := 100)>
  Public ReadOnly Property VenueContactID_Email As String
    Get
      'Select Email from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(Email Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.Email
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label comes first, then resource "Email" with default "Email".
  ''' </summary>
  Public ReadOnly Property VenueContactID_Email_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_Email", txt) = False Then
        txt = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_Email_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_Email"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' Hidden in view-only mode when the email is empty or the contact is not loaded yet.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_Email = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the WorkEmail column of tblContact, MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact","WorkEmail", MaxLength := 100)>
  Public ReadOnly Property VenueContactID_WorkEmail As String
    Get
      'Select WorkEmail from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(WorkEmail Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.WorkEmail
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label comes first, then resource "WorkEmail" with default "Work Email".
  ''' </summary>
  Public ReadOnly Property VenueContactID_WorkEmail_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_WorkEmail", txt) = False Then
        txt = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_WorkEmail_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_WorkEmail"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' Hidden in view-only mode when the work email is empty.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_WorkEmail = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the WebSiteURL column of tblContact, MaxLength 256, the longest of the contact fields
  ''' here.
  ''' </summary>
  <VSEditor("tblContact","WebSiteURL", MaxLength := 256)>
  Public ReadOnly Property VenueContactID_WebSiteURL As String
    Get
      'Select WebSiteURL from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(WebSiteURL Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.WebSiteURL
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' The user label comes first, then resource "WebSiteURL" with default "Web Site URL".
  ''' </summary>
  Public ReadOnly Property VenueContactID_WebSiteURL_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_WebSiteURL", txt) = False Then
        txt = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
      End If
      Return txt
    End Get
  End Property
  Public ReadOnly Property VenueContactID_WebSiteURL_Visible As Boolean
    Get
      Const VisibilityContext As String = "VenueContactID_WebSiteURL"
      Select Case UserCodeCheckVisibility(VisibilityContext)
        Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfChanged
          ' Hidden in view-only mode when no website is recorded.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly AndAlso VenueContactID_WebSiteURL = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Tied to the LandLine1 column of tblContact, MaxLength 20; design mode shows a placeholder.
  ''' </summary>
  <VSEditor("tblContact","LandLine1", MaxLength := 20)>
  Public ReadOnly Property VenueContactID_LandLine1 As String
    Get
      'Select LandLine1 from tblContact	Where tblContact.ID = 	[VenueContactID]	 Display: True  Label: Venue   Type: NVarChar
      If Bootstrapper.isDesignMode = True Then
        Return "(LandLine1 Value)"
      Else
        If Me.VenueContactID_ContactLK Is Nothing Then
          Return Nothing
        Else
          Return Me.VenueContactID_ContactLK.LandLine1
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property VenueContactID_LandLine1_Label As String
    Get
      Dim txt As String = ""
      If UserGetLabelDsc("VenueContactID_LandLine1", txt) = False Then
        txt = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      End If
      Return txt
    End Get
  End Property
End Class
