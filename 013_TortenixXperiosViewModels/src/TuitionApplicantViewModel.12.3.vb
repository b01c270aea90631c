' Exposes the fields of the activity plan linked to a tuition applicant as read-only view-model
' properties, each read from the LKActivityPlanViewModel that ActivityPlan_ActivityPlanLK returns.
' Most fields come as a triple: a value getter, a _Label getter and a _Visible getter, tied
' together by NameOf of the value property. The value getter returns a fixed sample in design
' mode, otherwise reads the lookup and falls back to Nothing, or False, when there is none. Labels
' and visibility first ask user-level hooks and only then apply built-in defaults. Nothing is
' cached here, so every getter re-reads the lookup on each call.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "ActivityPlan"

#Region "IgnoreBankHolidays"

  ''' <summary>
  ''' The attribute ties this property to table tblActivityPlan, column IgnoreBankHolidays. The
  ''' property itself only reads and has no setter, so any change must go through the lookup view
  ''' model.
  ''' </summary>
  <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
  Public Overloads ReadOnly Property ActivityPlan_IgnoreBankHolidays As Boolean
    Get
      ' The design-mode check comes first so a designer gets a fixed value without
      ' ActivityPlan_ActivityPlanLK being evaluated at all.
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      ' The lookup is fetched once into a local, so the null check and the read below see the same
      ' instance even if the property would return a different one on a second call.
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      ' The return type is plain Boolean, not Boolean?, so a missing lookup gives False and a
      ' caller cannot tell it apart from a plan whose flag is really False.
      If lkViewModel Is Nothing Then
        Return False
      End If
      Return lkViewModel.IgnoreBankHolidays
    End Get
  End Property


  ''' <summary>
  ''' The label starts as an empty string and is passed to UserGetLabelDsc, which reports through
  ''' its Boolean result whether it supplied text.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label As String
    Get
      Dim label As String = ""
      ' When UserGetLabelDsc returns False, the label comes from
      ' XperiosLanguage.GetLanguageString, keyed by the property name
      ' "ActivityPlan_IgnoreBankHolidays" and given the English text "Ignore Bank Holidays". Using
      ' NameOf keeps that key in step if the property is renamed.
      If Not UserGetLabelDsc(NameOf(ActivityPlan_IgnoreBankHolidays), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_IgnoreBankHolidays), "Ignore Bank Holidays")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visibility is decided by the value UserCodeCheckVisibility returns for the property name. Hide
  ''' and Show force the answer, and Auto falls through to the field's own rule.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_IgnoreBankHolidays))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        ' For this non-text field the Auto rule shows the field in every view mode. The view mode
        ' that is read here does not change the result.
        Case CheckVisibilityEnum.Auto
          Dim currentViewMode = Me.ViewMode
          Return True
        ' Any CheckVisibilityEnum value not listed above, including one added later, hides the
        ' field.
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "LedgerCode"

  ''' <summary>
  ''' The attribute names table tblActivityPlan, column LedgerCode. The value is a Guid, a
  ''' non-nullable structure.
  ''' </summary>
  <VSEditor("tblActivityPlan", "LedgerCode")>
  Public Overloads ReadOnly Property ActivityPlan_LedgerCode As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Guid is a value type, so the Return Nothing below yields Guid's default value rather than
      ' a null reference.
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.LedgerCode
    End Get
  End Property


  ''' <summary>
  ''' The fallback label text here is "Ledger Code". The override-then-language lookup is the same
  ''' as for every other label in this class.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_LedgerCode_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_LedgerCode), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_LedgerCode), "Ledger Code")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' This uses the same Hide, Show and Auto mapping as the other non-text fields, so in Auto mode
  ''' the ledger code shows regardless of the view mode.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_LedgerCode))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          Dim currentViewMode = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "ActivityDsc"

  ''' <summary>
  ''' The attribute records table tblActivity, column ActivityDsc, MaxLength 100. The getter applies
  ''' no length check of its own.
  ''' </summary>
  <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
  Public Overloads ReadOnly Property ActivityPlan_ActivityDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityDsc Value)"
      End If
      ' A missing lookup makes the description Nothing. The matching _Visible getter relies on
      ' that to hide the field in View mode.
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.ActivityDsc
    End Get
  End Property


  ''' <summary>
  ''' The override key is "ActivityPlan_ActivityDsc", and the fallback English text is "Activity".
  ''' </summary>
  Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_ActivityDsc), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_ActivityDsc), "Activity")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Text fields add an emptiness check to Auto mode, so read-only screens do not show blank rows.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_ActivityDsc))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          ' Only View mode hides empty text. For example, with Auto and ViewMode equal to View, a
          ' lookup of Nothing gives a value of Nothing. VB's = operator treats Nothing as equal to
          ' "", so the getter returns False. In any other view mode it returns True, leaving the
          ' field visible for input.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' This line calls the value getter again, so it re-runs the design-mode check and the
            ' lookup fetch. In design mode the sample text is never empty, so the field stays
            ' visible.
            If Me.ActivityPlan_ActivityDsc = "" Then Return False
            Return True
          End If
          ' Outside View mode the field is shown even when empty.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "ActivityGroupDsc"

  ''' <summary>
  ''' The attribute records table tblActivityGroup, column ActivityGroupDsc, MaxLength 30.
  ''' </summary>
  <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
  Public Overloads ReadOnly Property ActivityPlan_ActivityGroupDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityGroupDsc Value)"
      End If
      ' The group description comes from the same lookup instance as the activity description, so
      ' both reflect the same plan at the time of the call.
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.ActivityGroupDsc
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_ActivityGroupDsc), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_ActivityGroupDsc), "Activity Group")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' The Auto rule is the text rule: hidden in View mode when the group description is Nothing or
  ''' "", and visible otherwise.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_ActivityGroupDsc))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_ActivityGroupDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "ServiceTypeDsc"

  ''' <summary>
  ''' The attribute records table tblServiceType, column ServiceTypeDsc, MaxLength 100.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public Overloads ReadOnly Property ActivityPlan_ServiceTypeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ServiceTypeDsc Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.ServiceTypeDsc
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_ServiceTypeDsc), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_ServiceTypeDsc), "Service Type")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' This follows the same text-field visibility rule. An empty service type description is hidden
  ''' only when ViewMode is View.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_ServiceTypeDsc))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_ServiceTypeDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "ServiceTypeCategory"

  ''' <summary>
  ''' The value is a nullable Byte, so a missing lookup gives Nothing rather than zero, and callers
  ''' can tell "no plan" apart from a stored value.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public Overloads ReadOnly Property ActivityPlan_ServiceTypeCategory As Byte?
    Get
      ' The design-mode sample is the literal 1, which is widened to Byte? on return.
      If Bootstrapper.IsDesignMode Then
        Return 1

      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      ' The lookup's value is passed through unchanged, including when it is Nothing.
      Return lkViewModel.ServiceTypeCategory
    End Get
  End Property


  ''' <summary>
  ''' The fallback label text is "Service Type Category", keyed by the property name.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_ServiceTypeCategory), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_ServiceTypeCategory), "Service Type Category")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Category is not a text field, so Auto shows it even when its value is Nothing, in every view
  ''' mode.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_ServiceTypeCategory))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          Dim currentViewMode = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorIndividual"

  ''' <summary>
  ''' Boolean? here, unlike IgnoreBankHolidays, keeps "no lookup" (Nothing) apart from a real False.
  ''' The design-mode sample, however, is False.
  ''' </summary>
  <VSEditor("tblContact", "DebtorIndividual")>
  Public Overloads ReadOnly Property ActivityPlan_DebtorIndividual As Boolean?
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      ' When the lookup exists, its DebtorIndividual value is returned as is, so Nothing from the
      ' lookup also reaches the caller.
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorIndividual
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorIndividual_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorIndividual), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorIndividual), "Debtor Individual")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Auto shows this flag in every view mode, whether it is True, False or Nothing.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorIndividual))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          Dim currentViewMode = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorFirstName"

  ''' <summary>
  ''' The attribute records table tblContact, column DebtorFirstName, MaxLength 30. This and the
  ''' debtor fields below all read from the same lookup instance per call.
  ''' </summary>
  <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorFirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      End If
      ' With no lookup the first name is Nothing. Under the text rule that hides the field in View
      ' mode.
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorFirstName
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorFirstName_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorFirstName), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorFirstName), "Debtor First Name")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Text-field rule: with Auto in View mode, a first name that is Nothing or "" hides the field.
  ''' Any other mode or value shows it.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorFirstName))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorFirstName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorLastName"

  ''' <summary>
  ''' The attribute records table tblContact, column DebtorLastName, MaxLength 30, the same limit as
  ''' the first name.
  ''' </summary>
  <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorLastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorLastName
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorLastName_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorLastName), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorLastName), "Debtor Last Name")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' The last name follows the same Auto rule as the first name. The two are judged independently,
  ''' so one can be hidden while the other shows.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorLastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorLastName))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorLastName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorContactName"

  ''' <summary>
  ''' The attribute records column DebtorContactName in tblContact with MaxLength 100. The design
  ''' sample "(ContactName Value)" is also the sample used by VenueName at the end of the class.
  ''' </summary>
  <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorContactName
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorContactName_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorContactName), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorContactName), "Debtor Contact Name")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' With Auto in View mode, an empty contact name is hidden. Hide and Show from
  ''' UserCodeCheckVisibility override this in every mode.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorContactName))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorContactName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorAddressLine1"

  ''' <summary>
  ''' The attribute records column DebtorAddressLine1 in tblContact with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorAddressLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine1 Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorAddressLine1
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorAddressLine1), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorAddressLine1), "Debtor Address Line 1")
      Return label
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorAddressLine1))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorAddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorAddressLin2"

  ''' <summary>
  ''' The property, attribute column and lookup member all use the spelling DebtorAddressLin2, so a
  ''' rename must change all three together along with the NameOf keys.
  ''' </summary>
  <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorAddressLin2 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine2 Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorAddressLin2
    End Get
  End Property


  ''' <summary>
  ''' The fallback English text "Debtor Address Lin 2" keeps the same spelling as the property name.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorAddressLin2), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorAddressLin2), "Debtor Address Lin 2")
      Return label
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorAddressLin2))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorAddressLin2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorTown"

  ''' <summary>
  ''' The attribute records column DebtorTown in tblContact with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorTown As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Town Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorTown
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorTown), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorTown), "Debtor Town")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' With Auto, the town is hidden in View mode when it is Nothing or "", and shown otherwise.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorTown))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorTown = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorPostCode"

  ''' <summary>
  ''' The attribute records column DebtorPostCode in tblContact with MaxLength 10, the shortest text
  ''' limit in this class.
  ''' </summary>
  <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorPostCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PostCode Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorPostCode
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorPostCode), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorPostCode), "Debtor Post Code")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' The post code uses the same Auto rule as the other address fields, judged on its own value.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorPostCode))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorPostCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorLandLine1"

  ''' <summary>
  ''' The attribute records column DebtorLandLine1 in tblContact with MaxLength 20, the same as
  ''' DebtorMobile1.
  ''' </summary>
  <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorLandLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LandLine1 Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorLandLine1
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorLandLine1), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorLandLine1), "Debtor Land Line 1")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Each phone number is hidden on its own when it is empty in View mode, so a debtor with only a
  ''' mobile shows just that row.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorLandLine1))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorLandLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorMobile1"

  ''' <summary>
  ''' The attribute records column DebtorMobile1 in tblContact with MaxLength 20.
  ''' </summary>
  <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorMobile1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Mobile1 Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorMobile1
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorMobile1), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorMobile1), "Debtor Mobile 1")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' The mobile number follows the text-field Auto rule. Hide and Show from UserCodeCheckVisibility
  ''' take precedence.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorMobile1))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorMobile1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "DebtorEmail"

  ''' <summary>
  ''' The attribute records column DebtorEmail in tblContact with MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
  Public Overloads ReadOnly Property ActivityPlan_DebtorEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Email Value)"
      End If
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.DebtorEmail
    End Get
  End Property


  Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorEmail), label) Then label = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan_DebtorEmail), "Debtor Email")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' With Auto in View mode, an empty email is hidden. In other modes it is shown, even when it is
  ''' Nothing.
  ''' </summary>
  Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorEmail))
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Me.ActivityPlan_DebtorEmail = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "VenueName"

  ''' <summary>
  ''' The attribute records column VenueName in tblContact with MaxLength 100. This property has
  ''' only a value getter, no _Label or _Visible companion.
  ''' </summary>
  <VSEditor("tblContact", "VenueName", MaxLength:=100)>
  Public Overloads ReadOnly Property ActivityPlan_VenueName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      End If
      ' As with the other text fields, VenueName returns Nothing when ActivityPlan_ActivityPlanLK
      ' has no lookup, and otherwise passes the lookup's value through.
      Dim lkViewModel As LKActivityPlanViewModel = Me.ActivityPlan_ActivityPlanLK
      If lkViewModel Is Nothing Then
        Return Nothing
      End If
      Return lkViewModel.VenueName
    End Get
  End Property

#End Region

#End Region

End Class
