' Holds a list of ApplicationLineViewModel items and fills it from the server, either by contact
' or by invoice line transaction, through ApplicationLineProxy. Each load awaits the proxy reply,
' hands it to LoadListAsync, and then loads lookups only when the collection is not a dependency.
' Every lookup exists as a pair: a full list and an "Available" list. A dependency collection
' reads both from ParentViewModel by property-name string. A standalone one uses its own backing
' field and FilterLookup. The parent references must be set, through the second constructor,
' before any lookup getter runs in dependency mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ApplicationLineViewModelCollection
  Inherits ListBaseViewModelCollection(Of ApplicationLineViewModel)


#Region "Initialisation"


  ''' <summary>
  ''' Runs only the base constructor; no parent references are assigned and InitialiseViewModel is
  ''' not called here.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub


  ''' <summary>
  ''' IsDependancyViewModel defaults to True, so unless the caller passes False every lookup getter
  ''' reads from ParentViewModel rather than from this collection's own fields.
  ''' </summary>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel,
                Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing, _
                Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate ParentViewModel is given, the updateable parent serves both roles, so
    ' lookups are read from the same object whose UpdateStages is incremented.
    If (ParentViewModel Is Nothing) Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    ' All parent and mode fields are assigned before InitialiseViewModel is called.
    MyBase.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()

  End Sub


  ''' <summary>
  ''' Adds exactly one stage to the parent when at least one item is added, modified or deleted,
  ''' however many such items there are. For example, three changed lines still give +1 and zero
  ''' changed lines give +0. Items whose ItemModelBase is Nothing are skipped, and nothing happens
  ''' without an updateable parent.
  ''' </summary>
  Public Sub IncrementUpdateStages()

    If (ParentUpdateableViewModel IsNot Nothing) Then

      If (Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0) Then
        ParentUpdateableViewModel.UpdateStages += 1
      End If

    End If

  End Sub

#End Region

#Region "Lookup Cache"

  ''' <summary>
  ''' Used only in standalone mode; in dependency mode the setter still stores here, but the getter
  ''' ignores the field and asks the parent instead.
  ''' </summary>
  Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
  Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        ' The string must match the parent's property name exactly, since the value is fetched by
        ' name through GetValue.
        Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
      Else
        Return m_ActivityRateLK
      End If
    End Get
    Set(value As List(Of LKActivityRateViewModel))
      m_ActivityRateLK = value
    End Set
  End Property

  ''' <summary>
  ''' The standalone branch passes the full list and the key "ActivityRate" to FilterLookup. Every
  ''' Available property below follows the same pattern with its own key and full-list property.
  ''' </summary>
  Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
      Else
        Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same dependency/standalone split as ActivityRateLK, fetched from the parent under "BursaryLK".
  ''' </summary>
  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Public Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
      Else
        Return m_BursaryLK
      End If
    End Get
    Set(value As List(Of LKBursaryViewModel))
      m_BursaryLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone result comes from FilterLookup with key "Bursary" over BursaryLK.
  ''' </summary>
  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
      Else
        Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Parent key "ExamBoardCentreLK"; the backing field is read only in standalone mode.
  ''' </summary>
  Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
  Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("ExamBoardCentreLK")
      Else
        Return m_ExamBoardCentreLK
      End If
    End Get
    Set(value As List(Of LKExamBoardCentreViewModel))
      m_ExamBoardCentreLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "ExamBoardCentre".
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("AvailableExamBoardCentreLK")
      Else
        Return FilterLookup(Of LKExamBoardCentreViewModel)("ExamBoardCentre", ExamBoardCentreLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Fully qualified, but the same List type as the other backing fields.
  ''' </summary>
  Private m_ExamBoardGradeLK As System.Collections.Generic.List(Of LKExamBoardGradeViewModel)
  Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
      Else
        Return m_ExamBoardGradeLK
      End If
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      m_ExamBoardGradeLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "ExamBoardGrade".
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
      Else
        Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Parent key "GenderLK"; the backing field is read only in standalone mode.
  ''' </summary>
  Private m_GenderLK As List(Of LKGenderViewModel)
  Public Property GenderLK As List(Of LKGenderViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("GenderLK")
      Else
        Return m_GenderLK
      End If
    End Get
    Set(value As List(Of LKGenderViewModel))
      m_GenderLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "Gender".
  ''' </summary>
  Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKGenderViewModel))("AvailableGenderLK")
      Else
        Return FilterLookup(Of LKGenderViewModel)("Gender", GenderLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Parent key "TortenixFormLK"; the backing field is read only in standalone mode.
  ''' </summary>
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
      Else
        Return m_TortenixFormLK
      End If
    End Get
    Set(value As List(Of LKTortenixFormViewModel))
      m_TortenixFormLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "TortenixForm".
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
      Else
        Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Parent key "ResourceGroupLK"; the backing field is read only in standalone mode.
  ''' </summary>
  Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
  Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK")
      Else
        Return m_ResourceGroupLK
      End If
    End Get
    Set(value As List(Of LKResourceGroupViewModel))
      m_ResourceGroupLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "ResourceGroup".
  ''' </summary>
  Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")
      Else
        Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Parent key "ServiceTypeLK"; the backing field is read only in standalone mode.
  ''' </summary>
  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
      Else
        Return m_ServiceTypeLK
      End If
    End Get
    Set(value As List(Of LKServiceTypeViewModel))
      m_ServiceTypeLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "ServiceType".
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
      Else
        Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Parent key "SubjectLK"; the backing field is read only in standalone mode.
  ''' </summary>
  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "Subject".
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Parent key "VATCodeLK"; the backing field is read only in standalone mode.
  ''' </summary>
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
      Else
        Return m_VATCodeLK
      End If
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      m_VATCodeLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone filtering uses key "VATCode".
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If (IsDependancyViewModel = True) Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
      Else
        Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
      End If
    End Get
  End Property

#End Region

#Region "Functions - Sync"


#End Region

#Region "Functions - Async"

  ''' <summary>
  ''' The steps run in a fixed order: proxy request with UseMaster, then LoadListAsync with True,
  ''' then lookups. As a result, lookups are fetched only after the reply has been loaded into the
  ''' list. The dependants mask defaults to 0 and is passed to the proxy unchanged.
  ''' </summary>
  Public Async Function GetItemsByContact2IDAsync(ByVal Contact2ID As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

    'Create a data proxy to make the request
    Dim Proxy As New ApplicationLineProxy(UseMaster)

    'Create async task to the function
    Dim ReplyContext = Await Proxy.GetApplicationLineModelListByContact2IDAsync(Contact2ID, IncludeApplicationLineDependantsMask)

    'Load Reply
    Await LoadListAsync(ReplyContext, True)

    'Check if Lookups are loaded
    If (IsDependancyViewModel = False AndAlso ReplyContext.ModelList IsNot Nothing) Then
      ' Skipped for dependency collections, which read lookups from their parent. It is also
      ' skipped when the reply has no ModelList, in which case LookupsLoaded keeps its previous
      ' value.
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    ' The reply is returned so the caller can inspect it after the list and lookups are loaded.
    Return ReplyContext

  End Function


  ''' <summary>
  ''' Same sequence as GetItemsByContact2IDAsync, but the server query is keyed on the invoice line
  ''' transaction ID.
  ''' </summary>
  Public Async Function GetItemsByInvoiceLineTransIDAsync(ByVal InvoiceLineTransID As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

    'Create a data proxy to make the request
    Dim Proxy As New ApplicationLineProxy(UseMaster)

    'Create async task to the function
    Dim ReplyContext = Await Proxy.GetApplicationLineModelListByInvoiceLineTransIDAsync(InvoiceLineTransID, IncludeApplicationLineDependantsMask)

    'Load Reply
    Await LoadListAsync(ReplyContext, True)

    'Check if Lookups are loaded
    If (IsDependancyViewModel = False AndAlso ReplyContext.ModelList IsNot Nothing) Then
      ' Same condition as in the contact load: only a standalone collection with a non-Nothing
      ' ModelList loads and records its lookups.
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    ' Returned after loading, matching the contact variant.
    Return ReplyContext

  End Function


#End Region

End Class
