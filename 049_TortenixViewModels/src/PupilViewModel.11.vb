' Extends the pupil record-card view model with lookup-backed fields and with label and visibility
' text for a bound form. The stored IDs Contact2RelationshipType and EthnicGroup, and the
' NationalityCode string, are each resolved to a lookup entry through a cached linear scan. The
' read-only detail properties then read through that resolved entry. When nothing resolves they
' fall back to Nothing, False or 0, and in design mode they return fixed sample values. Each
' *_Label property uses a user-supplied label when one exists and localised default text
' otherwise, and each *_Visible property follows UserCodeCheckVisibility. The school-year
' properties convert between a stored SchoolYearOffset, where -1 means none, and keys of a
' school-year dictionary derived from DOB.
Imports Zendevio.ViewModels

Imports System.Linq
Imports Zendevio.BaseClasses
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.DataServices
Imports Zendevio.Models

Partial Public Class PupilViewModel
  Inherits RecordCardBaseViewModel(Of Tortenix.Models.PupilModel)
  Implements IContactTypeViewModel

#Region " Properties - Non-Database "
  ''' <summary>
  ''' Resolves the stored Contact2RelationshipType ID to its entry in RelationshipTypeLK and caches
  ''' the match in m_Contact2RelationshipType_RelationshipTypeLK; every Contact2RelationshipType_*
  ''' detail property below reads through this getter.
  ''' </summary>
  Public Property Contact2RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
    Get
      ' An unset ID (Nothing) or a missing lookup list returns Nothing before the cache is
      ' consulted.
      If Not Me.Contact2RelationshipType Is Nothing Then
        If Me.RelationshipTypeLK Is Nothing Then
          Return Nothing
        Else
          ' The list is scanned only when the cache is empty or holds a different ID, so a changed
          ' ID is picked up on the next read while an unchanged ID costs no scan; if no entry
          ' matches, the cache stays Nothing and so does the result.
          If m_Contact2RelationshipType_RelationshipTypeLK Is Nothing OrElse m_Contact2RelationshipType_RelationshipTypeLK.ID <> Me.Contact2RelationshipType Then
            m_Contact2RelationshipType_RelationshipTypeLK = Nothing
            For Each LK As LKRelationshipTypeViewModel In Me.RelationshipTypeLK
              If LK.ID = Me.Contact2RelationshipType Then
                m_Contact2RelationshipType_RelationshipTypeLK = LK
                Exit For
              End If
            Next
          End If
          Return m_Contact2RelationshipType_RelationshipTypeLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKRelationshipTypeViewModel)
      ' Assigning Nothing only clears the cache and leaves the stored ID untouched, so the next
      ' read re-resolves the same entry from the ID.
      m_Contact2RelationshipType_RelationshipTypeLK = value
      ' The ID is written and the record flagged modified only when it differs; re-selecting the
      ' entry whose ID already equals Contact2RelationshipType changes nothing in the model.
      If m_Contact2RelationshipType_RelationshipTypeLK IsNot Nothing AndAlso _
         (Me.Contact2RelationshipType Is Nothing Or Me.Contact2RelationshipType <> m_Contact2RelationshipType_RelationshipTypeLK.ID) Then
        Me.Contact2RelationshipType = m_Contact2RelationshipType_RelationshipTypeLK.ID
        MyBase.Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property Contact2RelationshipType_DisplayName As String
    Get
      ' In the designer placeholder text is returned so the layout shows something without lookup
      ' data.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Returns the resolved entry's DisplayName, or Nothing when the ID is unset, the lookup
        ' list is missing or no entry matches.
        If Me.Contact2RelationshipType_RelationshipTypeLK Is Nothing Then
          Return Nothing
        Else
          Return Me.Contact2RelationshipType_RelationshipTypeLK.DisplayName
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same cache-and-scan resolution as the relationship-type lookup, applied to EthnicGroup against
  ''' EthnicGroupLK; the EthnicGroup_* properties read through it.
  ''' </summary>
  Public Property EthnicGroup_EthnicGroupLK As LKEthnicGroupViewModel
    Get
      If Not Me.EthnicGroup Is Nothing Then
        If Me.EthnicGroupLK Is Nothing Then
          Return Nothing
        Else
          If m_EthnicGroup_EthnicGroupLK Is Nothing OrElse m_EthnicGroup_EthnicGroupLK.ID <> Me.EthnicGroup Then
            m_EthnicGroup_EthnicGroupLK = Nothing
            For Each LK As LKEthnicGroupViewModel In Me.EthnicGroupLK
              If LK.ID = Me.EthnicGroup Then
                m_EthnicGroup_EthnicGroupLK = LK
                Exit For
              End If
            Next
          End If
          Return m_EthnicGroup_EthnicGroupLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKEthnicGroupViewModel)
      ' As with the relationship type, assigning Nothing only clears the cache; the stored
      ' EthnicGroup ID is kept and re-resolved on the next read.
      m_EthnicGroup_EthnicGroupLK = value
      If m_EthnicGroup_EthnicGroupLK IsNot Nothing AndAlso _
         (Me.EthnicGroup Is Nothing Or Me.EthnicGroup <> m_EthnicGroup_EthnicGroupLK.ID) Then
        Me.EthnicGroup = m_EthnicGroup_EthnicGroupLK.ID
        MyBase.Modified = True
      End If
    End Set

  End Property
  Public ReadOnly Property EthnicGroup_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        If Me.EthnicGroup_EthnicGroupLK Is Nothing Then
          Return Nothing
        Else
          Return Me.EthnicGroup_EthnicGroupLK.DisplayName
        End If
      End If
    End Get
  End Property
#End Region

#Region " Properties - Database "

  ''' <summary>
  ''' Lookup-derived fields are read-only here: they mirror columns of the resolved lookup entry and
  ''' return Nothing when the ID is unset or has no match.
  ''' </summary>
  <VSEditor("tblRelationshipType", "RelationshipTypeDsc", MaxLength:=50)>
  Public ReadOnly Property Contact2RelationshipType_RelationshipTypeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(RelationshipTypeDsc Value)"
      Else
        If Me.Contact2RelationshipType_RelationshipTypeLK Is Nothing Then
          Return Nothing
        Else
          Return Me.Contact2RelationshipType_RelationshipTypeLK.RelationshipTypeDsc
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_RelationshipTypeDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      ' UserGetLabelDsc fills LabelDsc when it returns True; otherwise the localised text keyed by
      ' the column name is used, with the second argument as its default text.
      If Not UserGetLabelDsc("Contact2RelationshipType_RelationshipTypeDsc", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("RelationshipTypeDsc", "Relationship Type")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_RelationshipTypeDsc_Visible As Boolean
    Get
      ' AlwaysHide and AlwaysView override everything, and StandardBehaviour hides the field only
      ' in Create mode when it has no value; any other result reaches End Get and yields False,
      ' the Boolean default.
      Select Case UserCodeCheckVisibility("Contact2RelationshipType_RelationshipTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
            ' In VB string comparison Nothing equals "", so an unresolved lookup, whose
            ' description is Nothing, counts as empty and the field is hidden in Create mode.
            If Me.Contact2RelationshipType_RelationshipTypeDsc = "" Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Boolean lookup columns report False both when no entry resolves and in design mode.
  ''' </summary>
  <VSEditor("tblRelationshipType", "Archive")>
  Public ReadOnly Property Contact2RelationshipType_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If Me.Contact2RelationshipType_RelationshipTypeLK Is Nothing Then
          Return False
        Else
          Return Me.Contact2RelationshipType_RelationshipTypeLK.Archive
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_Archive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Contact2RelationshipType_Archive", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2RelationshipType_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          ' The Create branch is empty, so under StandardBehaviour this field is visible in every
          ' view mode.
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
          Else
          End If
          Return True
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Integer lookup columns give 0 for an unresolved entry and 1 in design mode.
  ''' </summary>
  <VSEditor("tblRelationshipType", "Position")>
  Public ReadOnly Property Contact2RelationshipType_Position As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Me.Contact2RelationshipType_RelationshipTypeLK Is Nothing Then
          Return 0
        Else
          Return Me.Contact2RelationshipType_RelationshipTypeLK.Position
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_Position_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Contact2RelationshipType_Position", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("Position", "Position")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2RelationshipType_Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
            ' Uses 0 as "no value", matching the unresolved result of
            ' Contact2RelationshipType_Position, so an entry whose Position really is 0 is hidden
            ' in Create mode too.
            If Me.Contact2RelationshipType_Position = 0 Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property
  <VSEditor("tblRelationshipType", "ParentGuardianCarer")>
  Public ReadOnly Property Contact2RelationshipType_ParentGuardianCarer As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If Me.Contact2RelationshipType_RelationshipTypeLK Is Nothing Then
          Return False
        Else
          Return Me.Contact2RelationshipType_RelationshipTypeLK.ParentGuardianCarer
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_ParentGuardianCarer_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Contact2RelationshipType_ParentGuardianCarer", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("ParentGuardianCarer", "Parent Guardian Carer")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_ParentGuardianCarer_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2RelationshipType_ParentGuardianCarer")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
          Else
          End If
          Return True
      End Select
    End Get
  End Property
  <VSEditor("tblRelationshipType", "IncludeInCorrespondence")>
  Public ReadOnly Property Contact2RelationshipType_IncludeInCorrespondence As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        If Me.Contact2RelationshipType_RelationshipTypeLK Is Nothing Then
          Return False
        Else
          Return Me.Contact2RelationshipType_RelationshipTypeLK.IncludeInCorrespondence
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_IncludeInCorrespondence_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Contact2RelationshipType_IncludeInCorrespondence", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("IncludeInCorrespondence", "Include In Correspondence")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property Contact2RelationshipType_IncludeInCorrespondence_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2RelationshipType_IncludeInCorrespondence")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
          Else
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Ethnic-group detail fields follow the same pattern as the relationship-type ones, reading
  ''' through EthnicGroup_EthnicGroupLK.
  ''' </summary>
  <VSEditor("tblEthnicGroup", "EthnicGroupDsc", MaxLength:=50)>
  Public ReadOnly Property EthnicGroup_EthnicGroupDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EthnicGroupDsc Value)"
      Else
        If Me.EthnicGroup_EthnicGroupLK Is Nothing Then
          Return Nothing
        Else
          Return Me.EthnicGroup_EthnicGroupLK.EthnicGroupDsc
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_EthnicGroupDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("EthnicGroup_EthnicGroupDsc", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("EthnicGroupDsc", "Ethnic Group")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_EthnicGroupDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EthnicGroup_EthnicGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
            If Me.EthnicGroup_EthnicGroupDsc = "" Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property
  <VSEditor("tblEthnicGroup", "Archive")>
  Public ReadOnly Property EthnicGroup_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        ' Nothing returned as a Boolean is False, so design mode shows False like the other
        ' Boolean columns.
        Return Nothing
      Else
        If Me.EthnicGroup_EthnicGroupLK Is Nothing Then
          Return False
        Else
          Return Me.EthnicGroup_EthnicGroupLK.Archive
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_Archive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("EthnicGroup_Archive", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("Archive", "Archive")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EthnicGroup_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
          Else
          End If
          Return True
      End Select
    End Get
  End Property
  <VSEditor("tblEthnicGroup", "Position")>
  Public ReadOnly Property EthnicGroup_Position As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If Me.EthnicGroup_EthnicGroupLK Is Nothing Then
          Return 0
        Else
          Return Me.EthnicGroup_EthnicGroupLK.Position
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_Position_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("EthnicGroup_Position", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("Position", "Position")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EthnicGroup_Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
            ' As with the relationship type, 0 stands for both an unresolved entry and a genuine
            ' Position of 0, and either hides the field in Create mode.
            If Me.EthnicGroup_Position = 0 Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property
  <VSEditor("tblEthnicGroup", "CentralCodes", MaxLength:=50)>
  Public ReadOnly Property EthnicGroup_CentralCodes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CentralCodes Value)"
      Else
        If Me.EthnicGroup_EthnicGroupLK Is Nothing Then
          Return Nothing
        Else
          Return Me.EthnicGroup_EthnicGroupLK.CentralCodes
        End If
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_CentralCodes_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("EthnicGroup_CentralCodes", LabelDsc) Then
        Return EnsembleViewModel.GetTextString("CentralCodes", "Central Codes")
      Else
        Return LabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_CentralCodes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EthnicGroup_CentralCodes")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysView
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.StandardBehaviour
          If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Create Then
            If Me.EthnicGroup_CentralCodes = "" Then
              Return False
            End If
          Else
          End If
          Return True
      End Select
    End Get
  End Property
#End Region

#Region " Functions/Methods/Subs "
  ''' <summary>
  ''' Return a temporary PupilViewModel to be used as the FutureDesigner.xaml.DesignInstance
  ''' </summary>
  Public Shared ReadOnly Property PupilViewModel_DesignMode As PupilViewModel
    Get
      ' Builds an instance with empty PupilModel and LKPupilModel objects so design-time bindings
      ' find ItemModel and LKViewModel set; no data is loaded.
      Dim pvm As New PupilViewModel
      Dim pm = New PupilModel
      pvm.ItemModel = pm

      Dim lkpm As New LKPupilModel
      Dim lkpvm As New LKPupilViewModel()
      lkpvm.LKPupilModel = lkpm
      pvm.LKViewModel = lkpvm

      Return pvm
    End Get
  End Property

#End Region

#Region " IContactTypeViewModel Implementation "
  ''' <summary>
  ''' Returns a fixed category so code that holds an IContactTypeViewModel can tell a pupil apart
  ''' from other contact kinds.
  ''' </summary>
  Public ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
    Get
      Return TortenixEnums.ContactCategoryEnum.ContactCategoryPupil
    End Get
  End Property
#End Region

#Region " Properties "
  Public Property ApplicantsLoaded As Boolean
    Get
      Return m_ApplicantsLoaded
    End Get
    Set(value As Boolean)
      ' PropertyChanged is raised only when ChangePropertyValue reports True.
      If ChangePropertyValue(Of Boolean)(m_ApplicantsLoaded, value, "") Then
        RaisePropertyChanged("ApplicantsLoaded")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Builds the name from the last name outward, prefixing middle name, first name and title only
  ''' when each is non-empty, joined by single spaces; for example Title "", FirstName "A",
  ''' MiddleName "" and LastName "C" give "A C". The last name is always the starting value, even
  ''' when it is empty.
  ''' </summary>
  Public ReadOnly Property FullName As String
    Get
      Dim s As String = Me.ContactViewModel.LastName
      If Me.ContactViewModel.MiddleName <> "" Then
        s = Me.ContactViewModel.MiddleName & " " & s
      End If
      If Me.ContactViewModel.FirstName <> "" Then
        s = Me.ContactViewModel.FirstName & " " & s
      End If
      If Me.ContactViewModel.Title <> "" Then
        s = Me.ContactViewModel.Title & " " & s
      End If
      Return s
    End Get
  End Property
  Public ReadOnly Property FullName_Visible As Boolean
    Get
      Return True
    End Get
  End Property

  Public ReadOnly Property PupilConsent_Header As String
    Get
      ' Header and label texts come from Language.GetLanguageString keyed by the property name,
      ' with the second argument as the default English text.
      Return Language.GetLanguageString("PupilConsent_Header", "Pupil Consent Details")
    End Get
  End Property
  Public ReadOnly Property ContactDetails_Header As String
    Get
      Return Language.GetLanguageString("ContactDetails_Header", "Contact Details")
    End Get
  End Property
  Public ReadOnly Property DietaryNeeds_Header As String
    Get
      Return Language.GetLanguageString("DietaryNeeds_Header", "Dietary Needs")
    End Get
  End Property
  Public ReadOnly Property Medical_Header As String
    Get
      Return Language.GetLanguageString("Medical_Header", "Medical and Disability")
    End Get
  End Property
  Public ReadOnly Property Contact1_Label As String
    Get
      Return Language.GetLanguageString("Contact1_Label", "Contact 1")
    End Get
  End Property
  Public ReadOnly Property Contact2_Label As String
    Get
      Return Language.GetLanguageString("Contact2_Label", "Contact 2")
    End Get
  End Property
  Public ReadOnly Property ShareInfo_Label As String
    Get
      Return Language.GetLanguageString("ShareInfo_Label", "Share Info")
    End Get
  End Property
  Public ReadOnly Property FullName_Label As String
    Get
      Return Language.GetLanguageString("FullName_Label", "Name")
    End Get
  End Property
  Public ReadOnly Property Name_Label As String
    Get
      Return Language.GetLanguageString("Name_Label", "Name")
    End Get
  End Property
  Public ReadOnly Property Relationship_Label As String
    Get
      Return Language.GetLanguageString("Relationship_Label", "Relationship")
    End Get
  End Property

  Public ReadOnly Property ActivityDsc_ColLabel As String
    Get
      Return Language.GetLanguageString("ActivityDsc_ColLabel", "Type")
    End Get
  End Property

  Public ReadOnly Property SchoolYear_Label As String
    Get
      Return Language.GetLanguageString("SchoolYear_Label", "School Year")
    End Get
  End Property

  Public ReadOnly Property Schools_Header As String
    Get
      Return Language.GetLanguageString("Schools_Header", "Schools")
    End Get
  End Property
#End Region

#Region " RecordCardAddressViewModel "
  ''' <summary>
  ''' Resolves the NationalityCode string against AvailableNationalityCodeLK by matching each
  ''' entry's NationalityCode, caching the hit; an empty code returns Nothing without scanning.
  ''' </summary>
  Public Property NationalityCode_NationalityCodeLK As Zendevio.Models.Culture.Nationality
    Get
      If Not Me.NationalityCode = "" Then
        If Me.AvailableNationalityCodeLK Is Nothing Then
          Return Nothing
        Else
          ' The list is scanned again only when nothing is cached or the cached entry's code
          ' differs from the stored code.
          If m_NationalityCode_NationalityCodeLK Is Nothing OrElse m_NationalityCode_NationalityCodeLK.NationalityCode <> Me.NationalityCode Then
            m_NationalityCode_NationalityCodeLK = Nothing
            For Each LK As Zendevio.Models.Culture.Nationality In Me.AvailableNationalityCodeLK
              If LK.NationalityCode = Me.NationalityCode Then
                m_NationalityCode_NationalityCodeLK = LK
                Exit For
              End If
            Next
          End If
          Return m_NationalityCode_NationalityCodeLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Zendevio.Models.Culture.Nationality)
      m_NationalityCode_NationalityCodeLK = value
      ' The code is written and the record marked modified only when the chosen entry's code
      ' differs from the stored one.
      If m_NationalityCode_NationalityCodeLK IsNot Nothing AndAlso _
         (Me.NationalityCode Is Nothing Or Me.NationalityCode <> m_NationalityCode_NationalityCodeLK.NationalityCode) Then
        Me.NationalityCode = m_NationalityCode_NationalityCodeLK.NationalityCode
        MyBase.Modified = True
      End If
    End Set
  End Property
  ''' <summary>
  ''' List of available lookup items to display.
  ''' </summary>
  Public ReadOnly Property AvailableNationalityCodeLK As List(Of Zendevio.Models.Culture.Nationality)
    Get
      ' Returns ZendevioNationalityList itself, so the entry that NationalityCode_IsChecked picks
      ' when checked depends on that list's order.
      Return Zendevio.Models.Culture.ZendevioNationalityList
    End Get
  End Property
  Public ReadOnly Property NationalityCode_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        If Me.NationalityCode_NationalityCodeLK Is Nothing Then
          Return Nothing
        Else
          ' The display text is the entry's Nationality field rather than its code.
          Return Me.NationalityCode_NationalityCodeLK.Nationality
        End If
      End If
    End Get
  End Property
  Public Property NationalityCode_IsChecked As Boolean
    Get
      ' The checkbox reads as checked whenever any nationality code is stored.
      Return Not Me.NationalityCode = ""
    End Get
    Set(value As Boolean)
      Dim old_Value = Me.NationalityCode <> ""
      ' Unchecking clears the code; checking assigns the first list entry through the lookup
      ' setter, which writes its code and marks the record modified, so the list must hold at
      ' least one entry.
      If value = False Then
        Me.NationalityCode = ""
      Else
        Me.NationalityCode_NationalityCodeLK = Me.AvailableNationalityCodeLK(0)
        RaisePropertyChanged("NationalityCode_NationalityCodeLK")
      End If
      ' These notifications let the checkbox, the selector and NationalityCode_Visible refresh
      ' together.
      RaisePropertyChanged("NationalityCode_IsChecked")
      RaisePropertyChanged("NationalityCode_Visible")
      PropertyModified(Of Boolean)("NationalityCode_IsChecked", old_Value, True)
    End Set
  End Property
  Public ReadOnly Property SchoolYearOffset_DisplayName As String
    Get
      ' When SchoolYearOffset is -1 the lookup getter returns the default pair, whose Value is
      ' Nothing, so this returns Nothing.
      Return Me.SchoolYear_SchoolYearLK.Value
    End Get
  End Property
  ''' <summary>
  ''' Available lookup item selected.
  ''' </summary>
  Public Property SchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
    Get
      ' An offset of -1 means no school year; KeyValuePair is a structure, so Nothing here is the
      ' default pair with key 0 and Value Nothing.
      If Me.SchoolYearOffset = -1 Then
        Return Nothing
      ElseIf Me.SchoolYearOffset = 32767 Then
        ' An offset of 32767 is stored as-is rather than as a relative offset, so it is matched
        ' directly against the dictionary keys.
        Return Me.AvailableSchoolYearsLK.Where(Function(x) x.Key = 32767).FirstOrDefault
      Else
        ' Any other offset is turned into a dictionary key from the configured start month, DOB
        ' and offset via PupilModel.SchoolYear; FirstOrDefault gives the default pair when no key
        ' matches.
        Dim scm As Integer = Tortenix.Models.PupilModel.SchoolYear(EnsembleViewModel.CurrentConfiguration.StartSchoolYearMonth, Me.DOB, Me.SchoolYearOffset)

        Return Me.AvailableSchoolYearsLK.Where(Function(x) x.Key = scm).FirstOrDefault
      End If
    End Get
    Set(value As KeyValuePair(Of Integer, String))
      ' The key 32767 is stored unchanged, and any other key becomes an offset relative to the
      ' year that SchoolYearFromAge derives from DOB; for example, key 7 with a derived year of 5
      ' stores offset 2. That path needs DOB to have a value, since .Value on an empty Nullable
      ' throws.
      If value.Key = 32767 Then
        Me.SchoolYearOffset = value.Key
      Else
        Dim scm As Integer = Tortenix.Models.PupilModel.SchoolYearFromAge(EnsembleViewModel.CurrentConfiguration.StartSchoolYearMonth, Me.DOB.Value)
        Me.SchoolYearOffset = (value.Key - scm)
      End If
      ' Modified is set on every assignment, even when the resulting offset is unchanged.
      MyBase.Modified = True
    End Set
  End Property
  ''' <summary>
  ''' List of available lookup items to display.
  ''' </summary>
  Public ReadOnly Property AvailableSchoolYearsLK As Dictionary(Of Integer, String)
    Get
      ' The dictionary is rebuilt from the configured culture code on each read.
      Return Tortenix.Models.PupilModel.GetSchoolYears(EnsembleViewModel.CurrentConfiguration.CultureCode)
    End Get
  End Property

  Public Property SchoolYearOffset_IsChecked As Boolean
    Get
      ' The checkbox reads as checked whenever the offset is anything other than -1.
      Return Not Me.SchoolYearOffset = -1
    End Get
    Set(value As Boolean)
      Dim old_Value = Not Me.SchoolYearOffset = -1
      If value = False Then
        Me.SchoolYearOffset = -1
      Else
        ' Checking with a DOB starts from offset 0 and looks up the matching key. It then assigns
        ' that key through SchoolYear_SchoolYearLK, whose setter recomputes the offset from
        ' SchoolYearFromAge and marks the record modified.
        If Me.DOB.HasValue Then
          Me.SchoolYearOffset = 0
          Dim scm As Integer = Tortenix.Models.PupilModel.SchoolYear(EnsembleViewModel.CurrentConfiguration.StartSchoolYearMonth, Me.DOB, Me.SchoolYearOffset)

          Me.SchoolYear_SchoolYearLK = Me.AvailableSchoolYearsLK.Where(Function(x) x.Key = scm).FirstOrDefault
        Else
          ' Without a DOB no year can be derived, so the offset stays -1 and the checkbox reads
          ' back as unchecked after the notifications below.
          Me.SchoolYearOffset = -1
        End If
        ' The selector is told to refresh only when checking, because unchecking leaves it showing
        ' the default pair via the getter.
        RaisePropertyChanged("SchoolYear_SchoolYearLK")
      End If
      RaisePropertyChanged("SchoolYearOffset_IsChecked")
      RaisePropertyChanged("SchoolYearOffset_Visible")
      ' The change is recorded with the value the checkbox had before this setter ran.
      PropertyModified(Of Boolean)("SchoolYearOffset_IsChecked", old_Value, True)
    End Set
  End Property
#End Region

#Region " Properties - PupilActivityViewModelCollection "
  Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Get
      Return m_PupilActivityViewModelCollection
    End Get
    Set(value As PupilActivityViewModelCollection)
      ' PropertyChanged is raised only when ChangePropertyValue reports that the collection
      ' reference changed.
      If ChangePropertyValue(Of PupilActivityViewModelCollection)(m_PupilActivityViewModelCollection, value, "") Then
        RaisePropertyChanged("PupilActivityViewModelCollection")
      End If
    End Set
  End Property
#End Region

#Region " Properties - Contact Names "
  Public ReadOnly Property Contact1ID_Name As String
    Get
      ' Contact names are combined by CoreFunctions.CombineNames from title, first name and last
      ' name only; no middle name is passed, unlike FullName.
      Return CoreFunctions.CombineNames(Me.Contact1ID_Title, Me.Contact1ID_FirstName, Me.Contact1ID_LastName)
    End Get
  End Property
  Public ReadOnly Property Contact2ID_Name As String
    Get
      Return CoreFunctions.CombineNames(Me.Contact2ID_Title, Me.Contact2ID_FirstName, Me.Contact2ID_LastName)
    End Get
  End Property
#End Region
End Class
