' Backs a list of prospectus items with everything a grid or detail page needs besides the rows.
' Column captions use a user override from UserGetLabelDsc when one exists, else a language string
' keyed by the column name with an English fallback. Each lookup list either comes by name from
' the parent view model (the root, for academic years and terms) or, when IsDependancyViewModel is
' False, from a local field, and its Available variant is narrowed through FilterLookup. The
' visibility flags and empty-state text come from the filtered list, the current item and
' ViewMode. The filtered list is sorted by Title and drops archived items unless the shared
' IncludeArchive switch is on.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums

Partial Public Class ProspectusItemViewModelCollection
  Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

  ''' <summary>
  ''' Starts as Nothing and is set by nothing in this part of the class, so any reader must allow
  ''' for a missing list.
  ''' </summary>
  Protected Friend SupportedLanguages As List(Of LanguageModel) = Nothing

  ''' <summary>
  ''' With the default IsDependancyViewModel of True, every lookup getter reads from ParentViewModel
  ''' or RootViewModel, so a caller building a standalone collection must pass False and fill the
  ''' lookup properties itself.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    ' Root, parent and the dependency flag are all set before InitialiseViewModel runs, because
    ' the lookup getters branch on IsDependancyViewModel and read ParentViewModel or
    ' RootViewModel; moving initialisation earlier would let it see unset references.
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    ' Marks this collection as a plain list view model in the base class before initialisation.
    MyBase.ComplexViewModel = False
    InitialiseViewModel()
  End Sub

#Region "Column Labels"

  ''' <summary>
  ''' Each caption getter follows the same two-step rule: a True from UserGetLabelDsc keeps the
  ''' label it produced, otherwise the language string for the same key is used; for example, with
  ''' no override and no translation for "Activity" the caption is "Activity".
  ''' </summary>
  Public ReadOnly Property Activity_ColLabel As String
    Get
      ' This empty start value is what the getter returns if UserGetLabelDsc reports True without
      ' supplying text.
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Activity", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Activity", "Activity")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ActivityPlan", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
      End If

      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' The four activity rate captions are separate keys, so each can be overridden or translated on
  ''' its own.
  ''' </summary>
  Public ReadOnly Property ActivityRate1_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ActivityRate1", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityRate2_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ActivityRate2", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityRate3_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ActivityRate3", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ActivityRate4_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ActivityRate4", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("AdditionalInformationForm", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      End If

      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' The age range uses two captions, one for each end of the range.
  ''' </summary>
  Public ReadOnly Property AgeFrom_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("AgeFrom", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property AgeTo_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("AgeTo", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Archive_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Archive", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Frequency_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Frequency", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
      End If

      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' The school year range uses one caption for each end, "FromSchoolYear" and "ToSchoolYear".
  ''' </summary>
  Public ReadOnly Property FromSchoolYear_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("FromSchoolYear", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property HireAvailable_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("HireAvailable", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("HireInformationForm", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property LinkedToTerms_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("LinkedToTerms", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
      End If

      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' The minimum and maximum frequency unit captions are looked up independently of the plain
  ''' Frequency caption.
  ''' </summary>
  Public ReadOnly Property MaximumFrequencyUnit_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("MaximumFrequencyUnit", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property MinimumFrequencyUnit_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("MinimumFrequencyUnit", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property MoreInfoURL_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("MoreInfoURL", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("MoreInfoURL", "More Info URL")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Prospectus_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Prospectus", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ProspectusItem_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ProspectusItem", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property PurchaseNotes_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("PurchaseNotes", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("PurchaseNotes", "Purchase Notes")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property RequestCurrentLevel_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("RequestCurrentLevel", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("RequestCurrentLevel", "Request Current Level")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property RequiresQuantity_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("RequiresQuantity", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("RequiresQuantity", "Requires Quantity")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ResourceGroup", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ServiceType", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TeacherApprovalRequired_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("TeacherApprovalRequired", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("TeacherApprovalRequired", "Teacher Approval Required")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property TeacherID_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("TeacherID", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      End If

      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Six per-term session captions exist (Term1 to Term6), each under its own key, so a grid
  ''' showing fewer terms simply does not bind the rest.
  ''' </summary>
  Public ReadOnly Property Term1Sessions_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Term1Sessions", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Term2Sessions_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Term2Sessions", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Term3Sessions_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Term3Sessions", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Term4Sessions_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Term4Sessions", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Term5Sessions_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Term5Sessions", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Term6Sessions_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Term6Sessions", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property ToSchoolYear_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ToSchoolYear", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property VATCode_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("VATCode", LabelDsc) Then
        ' The fallback text here is the key itself, "VATCode", with no space inserted as the other
        ' fallbacks do.
        LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
      End If

      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property VenueID_ColLabel As String
    Get
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("VenueID", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
      End If

      Return LabelDsc
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Adds exactly one to the root's UpdateStages when at least one item has pending changes. With
  ''' three items of which two are modified the count rises by 1, not 2. Without a root view model
  ''' nothing happens.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Me.RootViewModel IsNot Nothing Then
      ' Items whose ItemModelBase is Nothing are skipped instead of being treated as changed; a
      ' collection where every item is unchanged leaves UpdateStages untouched.
      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#Region "LK - Lookups"

  ''' <summary>
  ''' Local store for the activity lookup, read by the getter only when this collection is not a
  ''' dependency.
  ''' </summary>
  Private m_ActivityLK As List(Of LKActivityViewModel)
  ''' <summary>
  ''' In dependency mode the getter fetches the parent's value by the property name "ActivityLK", so
  ''' that name must stay in step with the parent's property.
  ''' </summary>
  Public Property ActivityLK As List(Of LKActivityViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
      Else
        Return Me.m_ActivityLK
      End If
    End Get
    Set(ByVal value As List(Of LKActivityViewModel))
      ' The setter always writes the local field, even in dependency mode; the getter then keeps
      ' returning the parent's list, so a value assigned here is not seen until
      ' IsDependancyViewModel is False.
      Me.m_ActivityLK = value
    End Set
  End Property

  ''' <summary>
  ''' A dependency collection reuses the parent's already filtered list; otherwise the full
  ''' ActivityLK list is passed to FilterLookup with the key "Activity".
  ''' </summary>
  Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
      Else
        Return Me.FilterLookup(Of LKActivityViewModel)(
      "Activity",
      Me.ActivityLK
      )
      End If
    End Get
  End Property


  ''' <summary>
  ''' The rate, language, form, prospectus, resource group, service type, subject, teacher and VAT
  ''' code lookups below repeat the activity pattern: the same name is fetched from the parent in
  ''' dependency mode, and a local field plus a FilterLookup key is used otherwise.
  ''' </summary>
  Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
  Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
      Else
        Return Me.m_ActivityRateLK
      End If
    End Get
    Set(ByVal value As List(Of LKActivityRateViewModel))
      Me.m_ActivityRateLK = value
    End Set
  End Property

  ''' <summary>
  ''' The filter key "ActivityRate" drops the "LK" suffix of the property name, as every Available
  ''' getter in this region does.
  ''' </summary>
  Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
      Else
        Return Me.FilterLookup(Of LKActivityRateViewModel)(
      "ActivityRate",
      Me.ActivityRateLK
      )
      End If
    End Get
  End Property


  Private m_LanguageLK As List(Of LKLanguageViewModel)
  Public Property LanguageLK As List(Of LKLanguageViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("LanguageLK")
      Else
        Return Me.m_LanguageLK
      End If
    End Get
    Set(ByVal value As List(Of LKLanguageViewModel))
      Me.m_LanguageLK = value
    End Set
  End Property

  ''' <summary>
  ''' In standalone mode FilterLookup receives the key "Language" and the local language list.
  ''' </summary>
  Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("AvailableLanguageLK")
      Else
        Return Me.FilterLookup(Of LKLanguageViewModel)(
      "Language",
      Me.LanguageLK
      )
      End If
    End Get
  End Property


  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
      Else
        Return Me.m_TortenixFormLK
      End If
    End Get
    Set(ByVal value As List(Of LKTortenixFormViewModel))
      Me.m_TortenixFormLK = value
    End Set
  End Property

  ''' <summary>
  ''' The "TortenixForm" key is used for the non-dependency filter.
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
      Else
        Return Me.FilterLookup(Of LKTortenixFormViewModel)(
      "TortenixForm",
      Me.TortenixFormLK
      )
      End If
    End Get
  End Property


  Private m_ProspectusLK As List(Of LKProspectusViewModel)
  Public Property ProspectusLK As List(Of LKProspectusViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKProspectusViewModel))("ProspectusLK")
      Else
        Return Me.m_ProspectusLK
      End If
    End Get
    Set(ByVal value As List(Of LKProspectusViewModel))
      Me.m_ProspectusLK = value
    End Set
  End Property

  ''' <summary>
  ''' In dependency mode this reads the parent's "AvailableProspectusLK" value by name, so it
  ''' returns whatever filtered list the parent exposes under that name.
  ''' </summary>
  Public ReadOnly Property AvailableProspectusLK As List(Of LKProspectusViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKProspectusViewModel))("AvailableProspectusLK")
      Else
        Return Me.FilterLookup(Of LKProspectusViewModel)(
      "Prospectus",
      Me.ProspectusLK
      )
      End If
    End Get
  End Property


  Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
  Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK")
      Else
        Return Me.m_ResourceGroupLK
      End If
    End Get
    Set(ByVal value As List(Of LKResourceGroupViewModel))
      Me.m_ResourceGroupLK = value
    End Set
  End Property

  ''' <summary>
  ''' The filtered resource group list is taken from the parent by name or built locally with the
  ''' key "ResourceGroup".
  ''' </summary>
  Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")
      Else
        Return Me.FilterLookup(Of LKResourceGroupViewModel)(
      "ResourceGroup",
      Me.ResourceGroupLK
      )
      End If
    End Get
  End Property


  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
      Else
        Return Me.m_ServiceTypeLK
      End If
    End Get
    Set(ByVal value As List(Of LKServiceTypeViewModel))
      Me.m_ServiceTypeLK = value
    End Set
  End Property

  ''' <summary>
  ''' The service type list follows the same parent-or-local choice as the other lookups.
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
      Else
        Return Me.FilterLookup(Of LKServiceTypeViewModel)(
      "ServiceType",
      Me.ServiceTypeLK
      )
      End If
    End Get
  End Property


  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return Me.m_SubjectLK
      End If
    End Get
    Set(ByVal value As List(Of LKSubjectViewModel))
      Me.m_SubjectLK = value
    End Set
  End Property

  ''' <summary>
  ''' The subject lookup is filtered locally with the key "Subject" only when this collection is
  ''' standalone.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Return Me.FilterLookup(Of LKSubjectViewModel)(
      "Subject",
      Me.SubjectLK
      )
      End If
    End Get
  End Property


  Private m_TeacherLK As List(Of LKTeacherViewModel)
  Public Property TeacherLK As List(Of LKTeacherViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
      Else
        Return Me.m_TeacherLK
      End If
    End Get
    Set(ByVal value As List(Of LKTeacherViewModel))
      Me.m_TeacherLK = value
    End Set
  End Property

  ''' <summary>
  ''' The teacher list is taken by name from the parent in dependency mode.
  ''' </summary>
  Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
      Else
        Return Me.FilterLookup(Of LKTeacherViewModel)(
      "Teacher",
      Me.TeacherLK
      )
      End If
    End Get
  End Property


  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
      Else
        Return Me.m_VATCodeLK
      End If
    End Get
    Set(ByVal value As List(Of LKVATCodeViewModel))
      Me.m_VATCodeLK = value
    End Set
  End Property

  ''' <summary>
  ''' In standalone mode the VAT code list is filtered with the key "VATCode".
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
      Else
        Return Me.FilterLookup(Of LKVATCodeViewModel)(
      "VATCode",
      Me.VATCodeLK
      )
      End If
    End Get
  End Property

  ''' <summary>
  ''' Local store for the academic year lookup.
  ''' </summary>
  Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
  ''' <summary>
  ''' Unlike the lookups above, the dependency case reads from RootViewModel, not ParentViewModel,
  ''' so academic years come from the top of the hierarchy however deeply this collection is nested.
  ''' </summary>
  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.RootViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
      Else
        Return Me.m_AcademicYearLK
      End If
    End Get
    Set(ByVal value As List(Of LKAcademicYearViewModel))
      Me.m_AcademicYearLK = value
    End Set
  End Property

  ''' <summary>
  ''' There is no dependency branch: filtering always happens here over whatever AcademicYearLK
  ''' returns (root or local), and Nothing is returned when that list is missing.
  ''' </summary>
  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If Me.AcademicYearLK IsNot Nothing Then
        Return Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", Me.AcademicYearLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Local store for the academic year term lookup.
  ''' </summary>
  Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
  ''' <summary>
  ''' Like AcademicYearLK, the dependency case reads from RootViewModel rather than ParentViewModel.
  ''' </summary>
  Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return Me.RootViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
      Else
        Return Me.m_AcademicYearTermLK
      End If
    End Get
    Set(ByVal value As List(Of LKAcademicYearTermViewModel))
      Me.m_AcademicYearTermLK = value
    End Set
  End Property

  ''' <summary>
  ''' Filters locally with the key "AcademicYearTerm" and returns Nothing when the term list is
  ''' missing, like AvailableAcademicYearLK.
  ''' </summary>
  Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Get
      If Me.AcademicYearTermLK IsNot Nothing Then
        Return Me.FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", Me.AcademicYearTermLK)
      Else
        Return Nothing
      End If
    End Get
  End Property


#End Region

  ''' <summary>
  ''' Page and tab captions use language strings only; unlike the column captions they take no user
  ''' override from UserGetLabelDsc.
  ''' </summary>
  Public ReadOnly Property Title_Label As String
    Get
      Dim LabelString As String = XperiosLanguage.GetLanguageString("Title", "Title")
      Return LabelString
    End Get
  End Property

  ''' <summary>
  ''' The language key here carries a "_Label" suffix, unlike the "Title" key above.
  ''' </summary>
  Public ReadOnly Property TabDetail_Label As String
    Get
      Dim LabelString As String = XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property TabLanguages_Label As String
    Get
      Dim LabelString As String = XperiosLanguage.GetLanguageString("Languages", "Languages")
      Return LabelString
    End Get
  End Property
  ''' <summary>
  ''' The subjects tab reads the "Subjects_Header" key, so it shares its translation with anything
  ''' else using that key.
  ''' </summary>
  Public ReadOnly Property TabSubjects_Label As String
    Get
      Dim LabelString As String = XperiosLanguage.GetLanguageString("Subjects_Header", "Subjects")
      Return LabelString
    End Get
  End Property
  Public ReadOnly Property TabDescription_Label As String
    Get
      Dim LabelString As String = XperiosLanguage.GetLanguageString("TabDescription_Label", "Description")
      Return LabelString
    End Get
  End Property

  ''' <summary>
  ''' Private and not read anywhere in this part of the class.
  ''' </summary>
  Private Property VenueID As Guid

  ''' <summary>
  ''' Visible to derived classes and the assembly; nothing in this part of the class reads it.
  ''' </summary>
  Protected Friend Property ContactCategory As XperiosEnums.ContactCategoryEnum

  ''' <summary>
  ''' Counts the filtered list, so with IncludeArchive off a collection holding only archived items
  ''' reports False.
  ''' </summary>
  Public ReadOnly Property PageVisible As Boolean
    Get
      Return Me.VmFilteredList.Count > 0
    End Get
  End Property

  ''' <summary>
  ''' Requires a visible item, a current item and at least one additional language; AndAlso stops at
  ''' the first False, so a missing current item is never dereferenced.
  ''' </summary>
  Public ReadOnly Property LanguagesVisible As Boolean
    Get
      Return VmFilteredList.Count > 0 AndAlso Me.CurrentListViewModel IsNot Nothing AndAlso Me.CurrentListViewModel.AdditionalLanguagesList.Count > 0
    End Get
  End Property

  ''' <summary>
  ''' The base condition needs a current item, a subject collection and an activity that requires
  ''' subjects.
  ''' </summary>
  Public ReadOnly Property SubjectsVisible As Boolean
    Get
      Dim Results As Boolean = Me.CurrentListViewModel IsNot Nothing AndAlso Me.CurrentListViewModel.ProspectusItemSubjectViewModelCollection IsNot Nothing AndAlso Me.CurrentListViewModel.Activity_RequiresSubjects

      ' In ViewMode an empty subject list hides the tab; in any other mode an empty subject
      ' collection still counts as visible.
      If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.ViewMode Then
        ' Results is tested first, so the subject collection is only read once it is known to
        ' exist.
        Return Results AndAlso Me.CurrentListViewModel.ProspectusItemSubjectViewModelCollection.VmFilteredList.Count > 0
      Else
        Return Results
      End If
    End Get
  End Property

  Public ReadOnly Property NoProspectusItems As String
    Get
      ' The default text already ends with a space, so in edit mode the joined default message
      ' contains two spaces before the "Click the add button" sentence.
      Dim TempString As String = XperiosLanguage.GetLanguageString("NoProspectusItems_Label", "There are currently no Prospectus items. ")

      ' The add prompt is appended only in EditMode; every other mode shows just the first
      ' sentence.
      If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.ViewModeEnum.EditMode Then
        TempString &= " " & XperiosLanguage.GetLanguageString("AddProspectusItem_Label", "Click the add button below to create a new Prospectus Item.")
      End If

      Return TempString
    End Get
  End Property

  ''' <summary>
  ''' Starts as True until set through the property.
  ''' </summary>
  Private m_VenueBasedProspectus As Boolean = True

  Public Property VenueBasedProspectus As Boolean
    Get
      Return Me.m_VenueBasedProspectus
    End Get
    Set(value As Boolean)
      ' PropertyChanged is raised only when ChangePropertyValue returns True.
      If MyBase.ChangePropertyValue(Me.m_VenueBasedProspectus, value, "") Then
        RaisePropertyChanged("VenueBasedProspectus")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Set from the prospectus header's Assignable. The backing field starts as True.
  ''' </summary>
  Private m_Assignable As Boolean = True

  ''' <summary>
  ''' The setter raises no PropertyChanged, so a bound view is not told when Assignable changes
  ''' through this setter.
  ''' </summary>
  Public Property Assignable As Boolean
    Get
      Return Me.m_Assignable
    End Get
    Set(value As Boolean)
      Me.m_Assignable = value
    End Set
  End Property

  ''' <summary>
  ''' Returns a deferred query, so the archive test and the Title sort are re-run each time the
  ''' result is enumerated and reflect the current contents of VmList.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of ProspectusItemViewModel)
    If XperiosViewModel.IncludeArchive Then
      ' With IncludeArchive on, items titled "B", archived "A" and "C" come back as A, B, C; with
      ' it off, as B, C.
      Return From x In Me.VmList Order By x.Title
    Else
      Return From x In Me.VmList Where Not x.Archive Order By x.Title
    End If
  End Function

End Class
