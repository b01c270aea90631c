' Presents one pupil record to data-bound forms: each field is a property backed by ItemModel,
' with companion _Label, _Visible and _ToolTip properties that a form reads alongside it. Getters
' try a design-time placeholder first, then the loaded ItemModel, then the LKPupilViewModel lookup
' row, and finally return the type's default. Setters write through ChangePropertyValue, raise
' change notifications, and pass the pre-change value to PropertyModified. The three long text
' fields are not returned straight from the model; they call a per-field Read method on first
' access, gated by _Read and _Reading flags on the model. Labels, tooltips and visibility each let
' the User… hooks decide first, before falling back to built-in text or view-mode rules.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Temp = Tortenix.Models.GlobalEnums
Imports Zendevio.Models.Culture
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class PupilViewModel
  Inherits RecordCardBaseViewModel(Of PupilModel)
  Implements IContactTypeViewModel

  ''' <summary>
  ''' Eight disability lookup slots, numbered 1 to 8. The contact and relationship-type lookups
  ''' below use the same 1 and 2 numbering in pairs.
  ''' </summary>
  Private m_Disability1_DisabilityLK As LKDisabilityViewModel
  Private m_Disability2_DisabilityLK As LKDisabilityViewModel
  Private m_Disability3_DisabilityLK As LKDisabilityViewModel
  Private m_Disability4_DisabilityLK As LKDisabilityViewModel
  Private m_Disability5_DisabilityLK As LKDisabilityViewModel
  Private m_Disability6_DisabilityLK As LKDisabilityViewModel
  Private m_Disability7_DisabilityLK As LKDisabilityViewModel
  Private m_Disability8_DisabilityLK As LKDisabilityViewModel
  Private m_Contact1ID_ContactLK As LKContactViewModel
  Private m_Contact2ID_ContactLK As LKContactViewModel
  Private m_Contact1RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
  Private m_Contact2RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
  Private m_EthnicGroup_EthnicGroupLK As LKEthnicGroupViewModel
  Private FinanceManager As FinanceManager
  Private m_ApplicantsLoaded As Boolean
  Private m_NationalityCode_NationalityCodeLK As Nationality
  Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
  Private m_AuditionApplicantViewModelCollection As AuditionApplicantViewModelCollection
  Private m_EventDelegateViewModelCollection As EventDelegateViewModelCollection
  Private m_ExamSessionApplicantViewModelCollection As ExamSessionApplicantViewModelCollection
  Private m_StudyMemberViewModelCollection As StudyMemberViewModelCollection
  Private m_GroupMemberViewModelCollection As GroupMemberViewModelCollection
  Private m_ContactConsentViewModelCollection As ContactConsentViewModelCollection
  Private m_PupilConsentDetails_Expanded As Boolean
  Private m_PupilContactDetails_Expanded As Boolean
  Private m_Contact1RelationshipTypeDsc As String
  Private m_Contact2RelationshipTypeDsc As String
  Private m_Contact1ID_ContactViewModel As ContactViewModel
  Private m_Contact2ID_ContactViewModel As ContactViewModel
  Private m_PupilSchoolViewModelCollection As PupilSchoolViewModelCollection
  Private m_PupilSchools_Expanded As Boolean

#Region "Properties"



#Region "Property PupilID As Guid"

  ''' <summary>
  ''' In the getter, the ItemModel branch reads PupilID, but the lookup-row fallback asks
  ''' LKPupilViewModel for the key "ID". A renamed lookup column must change the string here, not
  ''' the property name.
  ''' </summary>
  <VSEditor("tblPupil", "PupilID")>
  Public Property PupilID As Guid
    Get
      If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.PupilID
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of Guid)("ID")
      ' Return Nothing in a Guid getter yields Guid.Empty rather than a null reference, so callers
      ' always receive a value.
      Return Nothing
    End Get
    Set(ByVal value As Guid)
      ' The setter reads ItemModel without a null check, so assigning requires a loaded item
      ' model. The old value is captured before ChangePropertyValue runs, so that PropertyModified
      ' receives the value as it was before the assignment.
      Dim oldvalue = ItemModel.PupilID
      ' The notification fires only when ChangePropertyValue returns True. PropertyModified on the
      ' next line runs on every assignment, including one that repeats the current value.
      If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then RaisePropertyChanged("PupilID")
      PropertyModified(Of Guid)("PupilID", oldvalue)
    End Set
  End Property

  Public ReadOnly Property PupilID_Label As String
    Get
      Dim userdefinedlabel As String = ""
      ' UserGetLabelDsc returns True and fills userdefinedlabel when a custom label exists.
      ' Otherwise GetTextString looks up text keyed by the property name, with the spaced wording
      ' as its default.
      If UserGetLabelDsc("PupilID", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
    End Get
  End Property

  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      ' A Hidden or Visible result from UserCodeCheckVisibility overrides every other rule; only
      ' Auto defers to ViewMode. Any other enum value lands in the empty Case Else and reaches the
      ' final Return False. So does a ViewMode not listed in the inner Select.
      Select Case UserCodeCheckVisibility("PupilID")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            ' The key stays visible in every listed mode, even in ViewMode, where most string
            ' fields hide when blank.
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("PupilID")
      ' An empty result from UserDefinedToolTip selects the built-in prompt. VB's = "" comparison
      ' is also True for Nothing, so a missing tooltip falls back the same way.
      If userdefinedtooltip = "" Then Return "Enter PupilID"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property PupilNo As Int32"

  <VSEditor("tblPupil", "PupilNo")>
  Public Property PupilNo As Int32
    Get
      ' Design mode shows a sample number of 1. The Return Nothing fallback below yields 0 for
      ' Int32.
      If IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.PupilNo
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of Int32)("PupilNo")
      Return Nothing
    End Get
    Set(ByVal value As Int32)
      ' As with PupilID, this dereferences ItemModel directly. PropertyModified gets the old
      ' number even when ChangePropertyValue reports no change.
      Dim oldvalue = ItemModel.PupilNo
      If ChangePropertyValue(ItemModel.PupilNo, value, "PupilNo") Then RaisePropertyChanged("PupilNo")
      PropertyModified(Of Int32)("PupilNo", oldvalue)
    End Set
  End Property

  Public ReadOnly Property PupilNo_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("PupilNo", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
    End Get
  End Property

  Public ReadOnly Property PupilNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilNo")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            ' In ViewMode, PupilNo = Nothing compares against 0. A record whose number is still 0,
            ' or a view with neither ItemModel nor LKPupilViewModel, therefore hides the field.
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              If PupilNo = Nothing Then Return False Else Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property PupilNo_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("PupilNo")
      If userdefinedtooltip = "" Then Return "Enter PupilNo"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property DietaryNeeds As String"

  ''' <summary>
  ''' Long free text is capped at 10000 characters by the editor attribute. Unlike PupilNo, it is
  ''' not returned from the model until the lazy-read check below has run.
  ''' </summary>
  <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
  Public Property DietaryNeeds As String
    Get
      If IsDesignMode Then Return "(DietaryNeeds Value)"
      If ItemModel IsNot Nothing Then
        ' The read is skipped for Added items, once DietaryNeeds_Read is set, and while
        ' DietaryNeeds_Reading is set. The last case stops a getter call made during the read from
        ' starting another one. With ObjectState Added and a fresh model, the getter returns
        ' whatever the model holds, typically Nothing.
        If ItemModel.ObjectState <> ObjectStateEnum.Added AndAlso Not ItemModel.DietaryNeeds_Read AndAlso Not ItemModel.DietaryNeeds_Reading Then ReadDietaryNeeds()
        Return ItemModel.DietaryNeeds
      End If
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of String)("DietaryNeeds")
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment is ignored entirely: the value does not change, the _Modified flag is
      ' not set, and PropertyModified is not called.
      If value IsNot Nothing Then
        Dim oldvalue = ItemModel.DietaryNeeds
        If ChangePropertyValue(ItemModel.DietaryNeeds, value, "DietaryNeeds") Then RaisePropertyChanged("DietaryNeeds")
        ' _Modified is set even when ChangePropertyValue found the value unchanged. Any
        ' non-Nothing assignment, such as writing back the same text, therefore marks the field as
        ' touched.
        ItemModel.DietaryNeeds_Modified = True
        PropertyModified(Of String)("DietaryNeeds", oldvalue)
      End If
    End Set
  End Property

  Public ReadOnly Property DietaryNeeds_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("DietaryNeeds", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
    End Get
  End Property

  Public ReadOnly Property DietaryNeeds_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DietaryNeeds")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            ' The comparison goes through the DietaryNeeds getter, so evaluating visibility in
            ' ViewMode can itself trigger the lazy read. Both Nothing and "" hide the field.
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              If DietaryNeeds = "" Then Return False Else Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property DietaryNeeds_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("DietaryNeeds")
      ' The fallback prompt uses the raw property name, not the spaced label text.
      If userdefinedtooltip = "" Then Return "Enter DietaryNeeds"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property MedicalNotes As String"

  <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
  Public Property MedicalNotes As String
    Get
      If IsDesignMode Then Return "(MedicalNotes Value)"
      If ItemModel IsNot Nothing Then
        ' Same gating as DietaryNeeds, with separate MedicalNotes flags. Reading one lazy field
        ' never causes another to be read.
        If ItemModel.ObjectState <> ObjectStateEnum.Added AndAlso Not ItemModel.MedicalNotes_Read AndAlso Not ItemModel.MedicalNotes_Reading Then ReadMedicalNotes()
        Return ItemModel.MedicalNotes
      End If
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of String)("MedicalNotes")
      Return Nothing
    End Get
    Set(ByVal value As String)
      If value IsNot Nothing Then
        ' The old value comes from the model field directly, not through the getter. If
        ' MedicalNotes has not been read yet, PropertyModified receives whatever the model held
        ' before any read.
        Dim oldvalue = ItemModel.MedicalNotes
        If ChangePropertyValue(ItemModel.MedicalNotes, value, "MedicalNotes") Then RaisePropertyChanged("MedicalNotes")
        ' Set after ChangePropertyValue, whether or not it reported a change, as with the other
        ' lazily read fields.
        ItemModel.MedicalNotes_Modified = True
        PropertyModified(Of String)("MedicalNotes", oldvalue)
      End If
    End Set
  End Property

  Public ReadOnly Property MedicalNotes_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("MedicalNotes", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
    End Get
  End Property

  Public ReadOnly Property MedicalNotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("MedicalNotes")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              If MedicalNotes = "" Then Return False Else Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property MedicalNotes_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("MedicalNotes")
      If userdefinedtooltip = "" Then Return "Enter MedicalNotes"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property MedicalInformationXML As String"

  ''' <summary>
  ''' UserGetFormattedValue can supply the display text. Otherwise the raw value is passed to
  ''' FormatXMLContent. That value is read through the MedicalInformationXML getter, so this
  ''' property can trigger the lazy read too.
  ''' </summary>
  Public ReadOnly Property MedicalInformationXML_Formatted As String
    Get
      Dim formatteduservalue As String = ""
      If UserGetFormattedValue("MedicalInformationXML", formatteduservalue) Then Return formatteduservalue
      ' The full type path is used here, so formatting does not depend on the imported Core
      ' namespace aliases.
      Return Tortenix.Core.CoreFunctions.FormatXMLContent(MedicalInformationXML)
    End Get
  End Property

  <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
  Public Property MedicalInformationXML As String
    Get
      If IsDesignMode Then Return "(MedicalInformationXML Value)"
      If ItemModel IsNot Nothing Then
        ' Same Added/_Read/_Reading gate as the other long text fields, using the
        ' MedicalInformationXML flags.
        If ItemModel.ObjectState <> ObjectStateEnum.Added AndAlso Not ItemModel.MedicalInformationXML_Read AndAlso Not ItemModel.MedicalInformationXML_Reading Then ReadMedicalInformationXML()
        Return ItemModel.MedicalInformationXML
      End If
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of String)("MedicalInformationXML")
      Return Nothing
    End Get
    Set(ByVal value As String)
      If value IsNot Nothing Then
        Dim oldvalue = ItemModel.MedicalInformationXML
        ' Both names are raised because _Formatted has no setter of its own. Without the second
        ' notification, bound displays of the formatted text would keep showing the previous
        ' value.
        If ChangePropertyValue(ItemModel.MedicalInformationXML, value, "MedicalInformationXML") Then
          RaisePropertyChanged("MedicalInformationXML")
          RaisePropertyChanged("MedicalInformationXML_Formatted")
        End If
        ' Marked modified after the notifications, and also when the value did not change.
        ItemModel.MedicalInformationXML_Modified = True
        PropertyModified(Of String)("MedicalInformationXML", oldvalue)
      End If
    End Set
  End Property

  Public ReadOnly Property MedicalInformationXML_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("MedicalInformationXML", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
    End Get
  End Property

  Public ReadOnly Property MedicalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("MedicalInformationXML")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              If MedicalInformationXML = "" Then Return False Else Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property MedicalInformationXML_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("MedicalInformationXML")
      If userdefinedtooltip = "" Then Return "Enter MedicalInformationXML"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property UPID As String"

  ''' <summary>
  ''' Capped at 50 characters. Unlike the long text fields, UPID is returned from ItemModel
  ''' directly, with no lazy read.
  ''' </summary>
  <VSEditor("tblPupil", "UPID", MaxLength:=50)>
  Public Property UPID As String
    Get
      If IsDesignMode Then Return "(UPID Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.UPID
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of String)("UPID")
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored, but "" is accepted. Clearing the field therefore needs an empty
      ' string, which ViewMode then hides.
      If value IsNot Nothing Then
        Dim oldvalue = ItemModel.UPID
        If ChangePropertyValue(ItemModel.UPID, value, "UPID") Then RaisePropertyChanged("UPID")
        PropertyModified(Of String)("UPID", oldvalue)
      End If
    End Set
  End Property

  Public ReadOnly Property UPID_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("UPID", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("UPID", "UPID")
    End Get
  End Property

  Public ReadOnly Property UPID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UPID")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              If UPID = "" Then Return False Else Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property UPID_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("UPID")
      If userdefinedtooltip = "" Then Return "Enter UPID"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property FreeSchoolMeals As Boolean"

  <VSEditor("tblPupil", "FreeSchoolMeals")>
  Public Property FreeSchoolMeals As Boolean
    Get
      ' Nothing in a Boolean getter is False. Design mode shows the value unchecked, and a view
      ' with no model or lookup row also reads False.
      If IsDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then Return ItemModel.FreeSchoolMeals
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of Boolean)("FreeSchoolMeals")
      Return Nothing
    End Get
    Set(ByVal value As Boolean)
      ' Boolean setters have no Nothing guard, since a Boolean value cannot be Nothing. Every
      ' assignment reaches PropertyModified.
      Dim oldvalue = ItemModel.FreeSchoolMeals
      If ChangePropertyValue(ItemModel.FreeSchoolMeals, value, "FreeSchoolMeals") Then RaisePropertyChanged("FreeSchoolMeals")
      PropertyModified(Of Boolean)("FreeSchoolMeals", oldvalue)
    End Set
  End Property

  Public ReadOnly Property FreeSchoolMeals_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("FreeSchoolMeals", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
    End Get
  End Property

  Public ReadOnly Property FreeSchoolMeals_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FreeSchoolMeals")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            ' Boolean fields have no empty state, so ViewMode always shows them, unlike the string
            ' fields, which hide when blank.
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property FreeSchoolMeals_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("FreeSchoolMeals")
      If userdefinedtooltip = "" Then Return "Enter FreeSchoolMeals"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property SEN As String"

  ''' <summary>
  ''' The editor attribute caps SEN at 4 characters. Setting it follows the same Nothing-ignored
  ''' rule as UPID.
  ''' </summary>
  <VSEditor("tblPupil", "SEN", MaxLength:=4)>
  Public Property SEN As String
    Get
      If IsDesignMode Then Return "(SEN Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.SEN
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of String)("SEN")
      Return Nothing
    End Get
    Set(ByVal value As String)
      If value IsNot Nothing Then
        Dim oldvalue = ItemModel.SEN
        ' Notification fires only on an actual change; the modification report below runs for any
        ' non-Nothing value.
        If ChangePropertyValue(ItemModel.SEN, value, "SEN") Then RaisePropertyChanged("SEN")
        PropertyModified(Of String)("SEN", oldvalue)
      End If
    End Set
  End Property

  Public ReadOnly Property SEN_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("SEN", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("SEN", "SEN")
    End Get
  End Property

  Public ReadOnly Property SEN_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SEN")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              If SEN = "" Then Return False Else Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property SEN_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("SEN")
      If userdefinedtooltip = "" Then Return "Enter SEN"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property LookedAfterChild As Boolean"

  ''' <summary>
  ''' Same Boolean pattern as FreeSchoolMeals: a False default when nothing is loaded, and the
  ''' lookup row is read under the key "LookedAfterChild".
  ''' </summary>
  <VSEditor("tblPupil", "LookedAfterChild")>
  Public Property LookedAfterChild As Boolean
    Get
      If IsDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then Return ItemModel.LookedAfterChild
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of Boolean)("LookedAfterChild")
      Return Nothing
    End Get
    Set(ByVal value As Boolean)
      ' Requires a loaded ItemModel, like every setter in this class. False and True are both
      ' stored values, so setting False is a real change from True.
      Dim oldvalue = ItemModel.LookedAfterChild
      If ChangePropertyValue(ItemModel.LookedAfterChild, value, "LookedAfterChild") Then RaisePropertyChanged("LookedAfterChild")
      PropertyModified(Of Boolean)("LookedAfterChild", oldvalue)
    End Set
  End Property

  Public ReadOnly Property LookedAfterChild_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("LookedAfterChild", userdefinedlabel) Then Return userdefinedlabel
      Return EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
    End Get
  End Property

  Public ReadOnly Property LookedAfterChild_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LookedAfterChild")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            ' Shown in ViewMode whether True or False, since False is a meaningful answer rather
            ' than a blank.
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property LookedAfterChild_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("LookedAfterChild")
      If userdefinedtooltip = "" Then Return "Enter LookedAfterChild"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#Region "Property Adult As Boolean"

  ''' <summary>
  ''' Same Boolean pattern again: design mode and the no-record fallback both read False.
  ''' </summary>
  <VSEditor("tblPupil", "Adult")>
  Public Property Adult As Boolean
    Get
      If IsDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then Return ItemModel.Adult
      If LKPupilViewModel IsNot Nothing Then Return LKPupilViewModel.GetValue(Of Boolean)("Adult")
      Return Nothing
    End Get
    Set(ByVal value As Boolean)
      Dim oldvalue = ItemModel.Adult
      ' When ChangePropertyValue reports no change, only the notification is skipped;
      ' PropertyModified still records the old value.
      If ChangePropertyValue(ItemModel.Adult, value, "Adult") Then RaisePropertyChanged("Adult")
      PropertyModified(Of Boolean)("Adult", oldvalue)
    End Set
  End Property

  Public ReadOnly Property Adult_Label As String
    Get
      Dim userdefinedlabel As String = ""
      If UserGetLabelDsc("Adult", userdefinedlabel) Then Return userdefinedlabel
      ' Label and key are the same word here. A custom label from UserGetLabelDsc still takes
      ' precedence.
      Return EnsembleViewModel.GetTextString("Adult", "Adult")
    End Get
  End Property

  Public ReadOnly Property Adult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Adult")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          Select Case ViewMode
            Case ViewModeEnum.UnknownViewMode, ViewModeEnum.EditMode, ViewModeEnum.AddMode
              Return True
            Case ViewModeEnum.ViewMode
              ' Implement rules here to display data in a VIEW MODE form based on value.
              Return True
          End Select
        Case Else

      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property Adult_ToolTip As String
    Get
      Dim userdefinedtooltip As String = UserDefinedToolTip("Adult")
      ' As with every tooltip here, an empty or Nothing custom tooltip falls back to the prompt
      ' built from the property name.
      If userdefinedtooltip = "" Then Return "Enter Adult"
      Return userdefinedtooltip
    End Get
  End Property

#End Region

#End Region

End Class
