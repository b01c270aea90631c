Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.Extensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
	Inherits ListModifyItemBaseViewModel

#Region "LK Data Mapping"

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Determines if the HireRemission_ServiceType LK dropdown is visible based on the attribute value and current viewmode.
	''' </summary>
	Public ReadOnly Property HireRemission_ServiceType_Visible As Boolean
		Get
			' Visibility resolves in order. An explicit Hide or Show from user settings always
			' wins, only Notspecified falls through to the view mode rule, and any other
			' result hides the field.
			Select Case UserCodeCheckVisibility("HireRemission_ServiceType")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					' In View mode the service type is shown only when it has a value. In
					' every other mode it is always shown.
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							If HireRemission_ServiceType IsNot Nothing Then
								Return True
							Else
								Return False
							End If
						Case Else
							Return True
					End Select

				' Any setting result outside the three handled values hides the field rather
				' than showing it.
				Case Else
					Return False

			End Select

		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - HireRemission_RemissionLK LK"

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property HireRemission_FromSchoolYear_Label As String
		Get
			' LangString is filled through UserGetLabelDsc only when a user label exists for
			' the "Entity_Field" key.
			Dim LangString As String = ""

			' A user label overrides the translation. Only when none exists is the language
			' string looked up by the bare column name, with English as the default.
			If UserGetLabelDsc("HireRemission_FromSchoolYear", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property HireRemission_FromSchoolYear_Visible As Boolean
		Get
			' When unspecified, the field is shown in every mode, including View mode with no
			' linked remission where the year reads 0.
			Select Case UserCodeCheckVisibility("HireRemission_FromSchoolYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

	<VSEditor("tblRemission", "FromSchoolYear")>
	Public ReadOnly Property HireRemission_FromSchoolYear As Byte
		Get
			' In design mode there is no linked remission, so a fixed placeholder of 1 lets
			' the designer render the field.
			If Bootstrapper.IsDesignMode Then
				Return Convert.ToByte(1)
			Else
				' The lookup is read into a local once, so the null check and the value read
				' use the same instance.
				Dim LKRemissionVM As LKRemissionViewModel = HireRemission_RemissionLK
				If LKRemissionVM Is Nothing Then
					' With no linked remission this returns 0, which cannot be told apart from
					' a stored year of 0.
					Return Byte.MinValue
				Else
					Return LKRemissionVM.FromSchoolYear
				End If
			End If
		End Get
	End Property

#End Region

#Region "Entity Table Fields - HireRemission_RemissionLK LK"

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property HireRemission_ToSchoolYear_Label As String
		Get
			Dim LangString As String = ""

			' User label first, then the translation keyed "ToSchoolYear" with an English
			' default.
			If UserGetLabelDsc("HireRemission_ToSchoolYear", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property HireRemission_ToSchoolYear_Visible As Boolean
		Get
			' Settings Hide or Show win. Otherwise the field is shown in every mode.
			Select Case UserCodeCheckVisibility("HireRemission_ToSchoolYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

	<VSEditor("tblRemission", "ToSchoolYear")>
	Public ReadOnly Property HireRemission_ToSchoolYear As Byte
		Get
			If Bootstrapper.IsDesignMode Then
				Return Convert.ToByte(1)
			Else
				' The lookup is read once so the null test and the value read cannot see
				' different instances.
				Dim LKRemissionVM As LKRemissionViewModel = HireRemission_RemissionLK
				If LKRemissionVM Is Nothing Then
					' Returns 0 when no remission is linked, the same as a stored year of 0.
					Return Byte.MinValue
				Else
					Return LKRemissionVM.ToSchoolYear
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property HireRemission_Archive_Label As String
		Get
			Dim LangString As String = ""

			' The "Archive" language key is shared by the remission, resource group and
			' subject labels. Changing its translation changes all three, while user overrides
			' stay separate per entity key.
			If UserGetLabelDsc("HireRemission_Archive", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property HireRemission_Archive_Visible As Boolean
		Get
			' The archive field follows the same rule: settings decide, otherwise it is always
			' shown.
			Select Case UserCodeCheckVisibility("HireRemission_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
	Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
		Get
			' The placeholder names the column, so the designer shows which value is bound
			' here.
			If Bootstrapper.IsDesignMode Then
				Return "(ResourceGroupDsc Value)"
			Else
				' The lookup getter is evaluated once per read.
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					' No linked group gives Nothing rather than "". The visibility rule treats
					' both alike.
					Return Nothing
				Else
					Return LKResourceGroupVM.ResourceGroupDsc
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
		Get
			Dim LangString As String = ""

			' The language key is the bare column name. Another entity's column with the same
			' name would share its translation.
			If UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
		Get
			' Settings decide first. Only when unspecified does View mode depend on the
			' description.
			Select Case UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' In Visual Basic a Nothing string compares equal to "", so this
							' hides the field in View mode both when the description is empty
							' and when no resource group is linked.
							If ResourceGroup_ResourceGroupDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "ResourceCategory")>
	Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
		Get
			' A fixed placeholder lets the designer render without a loaded resource group.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					' A Guid cannot be Nothing, so a missing resource group yields Guid.Empty
					' instead of an absent value.
					Return Guid.Empty
				Else
					Return LKResourceGroupVM.ResourceCategory
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_ResourceCategory", LangString) = False Then
				' The bare key "ResourceCategory" is distinct from "ResourceCategoryDsc",
				' though both default to similar English text.
				LangString = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Guid fields are not tested in View mode, so this stays visible
							' even when no resource group is linked.
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "VATCode")>
	Public ReadOnly Property ResourceGroup_VATCode As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					' A missing resource group yields Guid.Empty.
					Return Guid.Empty
				Else
					Return LKResourceGroupVM.VATCode
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_VATCode_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_VATCode", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Not tested in View mode, so an empty VAT code is still shown.
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "LedgerCode")>
	Public ReadOnly Property ResourceGroup_LedgerCode As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					' A missing resource group yields Guid.Empty.
					Return Guid.Empty
				Else
					Return LKResourceGroupVM.LedgerCode
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_LedgerCode", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Not tested in View mode, so an empty ledger code is still shown.
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "ActivityRate")>
	Public ReadOnly Property ResourceGroup_ActivityRate As System.Nullable(Of Guid)
		Get
			' Design mode returns a value, so the View-mode check on this field shows it in
			' the designer.
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					' Nothing here leaves the nullable without a value. That is what lets the
					' View-mode rule hide the field, which the plain Guid fields cannot do.
					Return Nothing
				Else
					Return LKResourceGroupVM.ActivityRate
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_ActivityRate", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
		Get
			' Settings decide first. Only when unspecified does View mode depend on whether a
			' rate exists.
			Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Hidden in View mode when there is no rate, either because no
							' group is linked or because the group has none.
							If ResourceGroup_ActivityRate IsNot Nothing Then
								Return True
							Else
								Return False
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "OfferForHire")>
	Public ReadOnly Property ResourceGroup_OfferForHire As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					' False stands both for a group that is not offered for hire and for no
					' group at all. The field stays visible either way.
					Return False
				Else
					Return LKResourceGroupVM.OfferForHire
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_OfferForHire_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_OfferForHire", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_OfferForHire_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_OfferForHire")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "OfferForSale")>
	Public ReadOnly Property ResourceGroup_OfferForSale As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					' False covers both "not offered for sale" and "no resource group linked".
					Return False
				Else
					Return LKResourceGroupVM.OfferForSale
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_OfferForSale_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_OfferForSale", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_OfferForSale_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_OfferForSale")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceGroupLK LK"

	<VSEditor("tblResourceGroup", "AdditionalInformationForm")>
	Public ReadOnly Property ResourceGroup_AdditionalInformationForm As System.Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					Return Nothing
				Else
					Return LKResourceGroupVM.AdditionalInformationForm
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Hidden in View mode when there is no form, whether the group is
							' missing or has no form set.
							If ResourceGroup_AdditionalInformationForm IsNot Nothing Then
								Return True
							Else
								Return False
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_Archive_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_Archive", LangString) = False Then
				' Shares the "Archive" language key with the remission and subject archive
				' labels.
				LangString = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
		Get
			' When unspecified, the archive field is shown in every mode.
			Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceCategoryLK LK"

	<VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
	Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ResourceCategoryDsc Value)"
			Else
				' Read through the resource group lookup, so this is Nothing whenever no
				' resource group is linked.
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					Return Nothing
				Else
					Return LKResourceGroupVM.ResourceCategoryDsc
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", LangString) = False Then
				' Shares the English default "Resource Category" with the Guid label, but uses
				' its own language key.
				LangString = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Nothing and "" compare equal here, so a missing resource group
							' and an empty category description both hide the field in View
							' mode.
							If ResourceGroup_ResourceCategoryDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - ResourceGroup_ResourceCategoryLK LK"

	<VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
	Public ReadOnly Property ResourceGroup_ResourceCategoryType As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(ResourceCategoryType Value)"
			Else
				' Read through the resource group lookup, like the category description.
				Dim LKResourceGroupVM As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
				If LKResourceGroupVM Is Nothing Then
					Return Nothing
				Else
					Return LKResourceGroupVM.ResourceCategoryType
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("ResourceGroup_ResourceCategoryType", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' A category type of Nothing or "" hides the field in View mode.
							' Any one-character code keeps it visible.
							If ResourceGroup_ResourceCategoryType = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - Subject_SubjectLK LK"

	<VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
	Public ReadOnly Property Subject_SubjectDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(SubjectDsc Value)"
			Else
				Dim LKSubjectVM As LKSubjectViewModel = Subject_SubjectLK
				If LKSubjectVM Is Nothing Then
					' No linked subject gives Nothing, which the View-mode rule treats as
					' empty.
					Return Nothing
				Else
					Return LKSubjectVM.SubjectDsc
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property Subject_SubjectDsc_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("Subject_SubjectDsc", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Hidden in View mode when the subject description is empty or no
							' subject is linked, because Nothing equals "" in this comparison.
							If Subject_SubjectDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - Subject_SubjectLK LK"

	<VSEditor("tblSubject", "ResourceGroup")>
	Public ReadOnly Property Subject_ResourceGroup As System.Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim LKSubjectVM As LKSubjectViewModel = Subject_SubjectLK
				If LKSubjectVM Is Nothing Then
					Return Nothing
				Else
					Return LKSubjectVM.ResourceGroup
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property Subject_ResourceGroup_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("Subject_ResourceGroup", LangString) = False Then
				' The bare key "ResourceGroup" is distinct from "ResourceGroupDsc", which
				' defaults to the same English text.
				LangString = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Hidden in View mode when the subject has no resource group or no
							' subject is linked.
							If Subject_ResourceGroup IsNot Nothing Then
								Return True
							Else
								Return False
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property Subject_Archive_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("Subject_Archive", LangString) = False Then
				' Shares the "Archive" language key with the remission and resource group
				' archive labels.
				LangString = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property Subject_Archive_Visible As Boolean
		Get
			' When unspecified, the archive field is shown in every mode.
			Select Case UserCodeCheckVisibility("Subject_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - TuitionSubsidy_SubsidyLK LK"

	<VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
	Public ReadOnly Property TuitionSubsidy_SubsidyDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(SubsidyDsc Value)"
			Else
				Dim LKSubsidyVM As LKSubsidyViewModel = TuitionSubsidy_SubsidyLK
				If LKSubsidyVM Is Nothing Then
					' No linked subsidy gives Nothing, which hides the field in View mode.
					Return Nothing
				Else
					Return LKSubsidyVM.SubsidyDsc
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SubsidyDsc_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("TuitionSubsidy_SubsidyDsc", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SubsidyDsc_Visible As Boolean
		Get
			' Settings decide first. Otherwise View mode hides an empty description.
			Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' Hidden in View mode when there is no subsidy or its short
							' description is empty. Both cases compare equal to "".
							If TuitionSubsidy_SubsidyDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - TuitionSubsidy_SubsidyLK LK"

	<VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
	Public ReadOnly Property TuitionSubsidy_SubsidyFullDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(SubsidyFullDsc Value)"
			Else
				Dim LKSubsidyVM As LKSubsidyViewModel = TuitionSubsidy_SubsidyLK
				If LKSubsidyVM Is Nothing Then
					Return Nothing
				Else
					Return LKSubsidyVM.SubsidyFullDsc
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SubsidyFullDsc_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("TuitionSubsidy_SubsidyFullDsc", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SubsidyFullDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyFullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' The full description follows the same rule as the short one:
							' Nothing or "" hides it in View mode.
							If TuitionSubsidy_SubsidyFullDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - TuitionSubsidy_SubsidyLK LK"

	<VSEditor("tblSubsidy", "SchoolID")>
	Public ReadOnly Property TuitionSubsidy_SchoolID As Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Dim LKSubsidyVM As LKSubsidyViewModel = TuitionSubsidy_SubsidyLK
				If LKSubsidyVM Is Nothing Then
					' A missing subsidy yields Guid.Empty, and the field stays visible in View
					' mode.
					Return Guid.Empty
				Else
					Return LKSubsidyVM.SchoolID
				End If
			End If
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SchoolID_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("TuitionSubsidy_SchoolID", LangString) = False Then
				LangString = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SchoolID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuitionSubsidy_SchoolID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' When unspecified, the school ID is shown in every mode, even as
							' Guid.Empty.
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

#Region "Entity Table Fields - TuitionSubsidy_SubsidyLK LK"

	<VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
	Public ReadOnly Property TuitionSubsidy_SubsidyType As String
		Get
			If Bootstrapper.IsDesignMode Then
				' Design mode returns "P", so the designer shows the formatted text
				' "Percentage Subsidy".
				Return "P"
			Else
				Dim LKSubsidyVM As LKSubsidyViewModel = TuitionSubsidy_SubsidyLK
				If LKSubsidyVM Is Nothing Then
					Return Nothing
				Else
					Return LKSubsidyVM.SubsidyType
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Gets the value for a master column formatted for rendering on the templated form
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SubsidyType_Formatted As String
		Get
			Dim FmtString As String = ""

			' A user-supplied formatted value takes precedence. The fixed mapping below only
			' runs when none exists.
			If UserGetFormattedValue("TuitionSubsidy_SubsidyType", FmtString) = False Then
				' A missing subsidy yields "" here rather than Nothing, so bindings always
				' receive a string.
				If TuitionSubsidy_SubsidyType Is Nothing Then
					FmtString = ""
				Else
					' Example: "P" becomes "Percentage Subsidy" and "V" becomes "Value
					' Subsidy". Any other code becomes "", so the form shows a blank rather
					' than the raw code.
					Select Case TuitionSubsidy_SubsidyType
						Case Is = "P"
							' These texts are fixed English and are not passed through
							' XperiosLanguage, unlike the labels.
							FmtString = "Percentage Subsidy"
						Case Is = "V"
							FmtString = "Value Subsidy"
						Case Else
							FmtString = ""
					End Select
				End If
			End If

			Return FmtString
		End Get
	End Property

#Region "Patterns Common to All Enities"

	''' <summary>
	''' Gets the language translation for the label in respect to the system language
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SubsidyType_Label As String
		Get
			Dim LangString As String = ""

			If UserGetLabelDsc("TuitionSubsidy_SubsidyType", LangString) = False Then
				' User label first, then the translation keyed "SubsidyType".
				LangString = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
			End If

			Return LangString
		End Get
	End Property

	''' <summary>
	''' Programatically controls viewing availability of a dropdown control on the templated form based both on viewmode and the attribute alone
	''' </summary>
	Public ReadOnly Property TuitionSubsidy_SubsidyType_Visible As Boolean
		Get
			' Settings decide first. Otherwise View mode depends on the raw type code.
			Select Case UserCodeCheckVisibility("TuitionSubsidy_SubsidyType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case ClientEnums.EditMode.View
							' The raw type code is tested, not the formatted text. An unknown
							' code such as "X" keeps the field visible even though its
							' formatted text is "".
							If TuitionSubsidy_SubsidyType = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#End Region

End Class
