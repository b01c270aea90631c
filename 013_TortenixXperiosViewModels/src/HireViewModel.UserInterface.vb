#Region " Imports "

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

#End Region

Partial Public Class HireViewModel

#Region " Properties - Service Type "

	<VSEditor("tblServiceType", "InvoiceFrom")>
	Public ReadOnly Property ServiceType_InvoiceFrom() As Date?
		Get
			' This fixed sample is for the designer only, and CDate parses the text with the
			' current culture.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Return Me.ServiceType_ServiceTypeLK?.InvoiceFrom
		End Get
	End Property

	Public ReadOnly Property ServiceType_InvoiceFrom_Formatted() As String
		Get
			Dim value As String = ""
			' A user-code override wins whenever it returns True, even with an empty value.
			' The built-in formatting below runs only otherwise.
			If Me.UserGetFormattedValue("ServiceType_InvoiceFrom", value) = True Then Return value

			' An absent date, including one caused by a missing service type, gives an empty
			' string rather than a formatted default.
			If Me.ServiceType_InvoiceFrom Is Nothing Then
				Return ""
			Else
				' Uses the UI culture's month abbreviation and a two-digit year, so under an
				' English culture 1 January 2000 shows as "01-Jan-00".
				Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
			End If
		End Get
	End Property

	Public ReadOnly Property ServiceType_InvoiceFrom_Label() As String
		Get
			Dim value As String = ""
			' User-code label text wins when supplied, and otherwise the text comes from
			' XperiosLanguage under the key "InvoiceFrom".
			If UserGetLabelDsc("ServiceType_InvoiceFrom", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
		End Get
	End Property

	Public ReadOnly Property ServiceType_InvoiceFrom_Visible() As Boolean
		Get
			' This visibility rule is used throughout. Hide or Show from user code is final,
			' Notspecified falls through to the view-mode rule, and any other result hides the
			' field.
			Select Case MyBase.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						' In mode 0 an absent value hides the field, while every other mode
						' shows it even when empty.
						Case 0 ' EditForm
							' Hides the date in mode 0 when it is absent, which includes the
							' case of a missing service type.
							Return If(Me.ServiceType_InvoiceFrom Is Nothing, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ServiceType_Archive_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("ServiceType_Archive", value) = True Then Return value

			' All three archive labels use the same key, "Archive", so they resolve to the
			' same text unless user code overrides one of them.
			Return XperiosLanguage.GetLanguageString("Archive", "Archive")
		End Get
	End Property

	Public ReadOnly Property ServiceType_Archive_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("ServiceType_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Archive has no per-mode rule. Unless user code decides, it is shown in
					' every view mode, including mode 0.
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region " Properties - Subsidy "

	<VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
	Public ReadOnly Property Subsidy_SubsidyDsc() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
			Return Me.Subsidy_SubsidyLK?.SubsidyDsc
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyDsc_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SubsidyDsc", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyDsc_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							' In Visual Basic, comparing a string with = treats Nothing as
							' equal to "", so this hides the field in mode 0 both when the
							' text is empty and when no subsidy is linked.
							Return If(Me.Subsidy_SubsidyDsc = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
	Public ReadOnly Property Subsidy_SubsidyFullDsc() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
			Return Me.Subsidy_SubsidyLK?.SubsidyFullDsc
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyFullDsc_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SubsidyFullDsc", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							Return If(Me.Subsidy_SubsidyFullDsc = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "SchoolID")>
	Public ReadOnly Property Subsidy_SchoolID() As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return Me.Subsidy_SubsidyLK?.SchoolID
		End Get
	End Property

	Public ReadOnly Property Subsidy_SchoolID_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SchoolID", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SchoolID_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SchoolID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
	Public ReadOnly Property Subsidy_SubsidyType() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "P"
			Return Me.Subsidy_SubsidyLK?.SubsidyType
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyType_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("Subsidy_SubsidyType", value) = True Then Return value

			If Me.Subsidy_SubsidyType Is Nothing Then
				Return ""
			Else
				' Only the codes P and V have display text, and any other code shows as blank.
				' These texts are fixed English and do not go through XperiosLanguage as the
				' labels do.
				Select Case Me.Subsidy_SubsidyType
					Case "P"
						Return "Percentage Subsidy"
					Case "V"
						Return "Value Subsidy"
					Case Else
						Return ""
				End Select
			End If
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyType_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SubsidyType", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyType_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							' The same Nothing-equals-"" rule applies, so an absent subsidy
							' hides the type in mode 0.
							Return If(Me.Subsidy_SubsidyType = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Unlike the field rules, this ignores ViewMode and the current SubsidyType, so both type
	''' options show unless user code hides them.
	''' </summary>
	Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same rule as the percentage option: it is shown in every mode unless user code hides it.
	''' </summary>
	Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "SubsidyValue")>
	Public ReadOnly Property Subsidy_SubsidyValue() As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1.0
			' Single cannot hold Nothing, so when no subsidy is linked the missing lookup
			' becomes 0. An absent subsidy and a real value of 0 therefore look the same to
			' every reader of this property, including the visibility check.
			Return Me.Subsidy_SubsidyLK?.SubsidyValue
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyValue_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("Subsidy_SubsidyValue", value) = True Then Return value

			' No format provider is passed, so this follows the current culture, not the UI
			' culture used for dates. Under a culture with a decimal comma, 12.5 can appear as
			' "12,5".
			Return String.Format("{0}", Me.Subsidy_SubsidyValue)
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyValue_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SubsidyValue", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyValue_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							' Hides the field in mode 0 for a genuine value of 0 as well as
							' for a missing subsidy.
							Return If(Me.Subsidy_SubsidyValue = 0, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
	Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			' A missing subsidy reads as False, the same as a subsidy that does not cover
			' this, and the field stays visible in every mode.
			Return Me.Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Yes/no fields have no empty state, so they are shown in every view mode
					' unless user code hides them.
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "SubsidyCoversTuition")>
	Public ReadOnly Property Subsidy_SubsidyCoversTuition() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return Me.Subsidy_SubsidyLK?.SubsidyCoversTuition
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SubsidyCoversTuition", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "SubsidyCoversHire")>
	Public ReadOnly Property Subsidy_SubsidyCoversHire() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return Me.Subsidy_SubsidyLK?.SubsidyCoversHire
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyCoversHire_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_SubsidyCoversHire", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
		End Get
	End Property

	Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "FromSchoolYear")>
	Public ReadOnly Property Subsidy_FromSchoolYear() As Byte
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' With no subsidy linked this reads as 0. There is no empty check, so the field is
			' still shown in mode 0.
			Return Me.Subsidy_SubsidyLK?.FromSchoolYear
		End Get
	End Property

	Public ReadOnly Property Subsidy_FromSchoolYear_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_FromSchoolYear", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
		End Get
	End Property

	Public ReadOnly Property Subsidy_FromSchoolYear_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_FromSchoolYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "ToSchoolYear")>
	Public ReadOnly Property Subsidy_ToSchoolYear() As Byte
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Me.Subsidy_SubsidyLK?.ToSchoolYear
		End Get
	End Property

	Public ReadOnly Property Subsidy_ToSchoolYear_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_ToSchoolYear", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
		End Get
	End Property

	Public ReadOnly Property Subsidy_ToSchoolYear_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_ToSchoolYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "LimitToOne")>
	Public ReadOnly Property Subsidy_LimitToOne() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return Me.Subsidy_SubsidyLK?.LimitToOne
		End Get
	End Property

	Public ReadOnly Property Subsidy_LimitToOne_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_LimitToOne", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
		End Get
	End Property

	Public ReadOnly Property Subsidy_LimitToOne_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_LimitToOne")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblSubsidy", "OfferApplicants")>
	Public ReadOnly Property Subsidy_OfferApplicants() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Return Me.Subsidy_SubsidyLK?.OfferApplicants
		End Get
	End Property

	Public ReadOnly Property Subsidy_OfferApplicants_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_OfferApplicants", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
		End Get
	End Property

	Public ReadOnly Property Subsidy_OfferApplicants_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_OfferApplicants")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Subsidy_Archive_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("Subsidy_Archive", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("Archive", "Archive")
		End Get
	End Property

	Public ReadOnly Property Subsidy_Archive_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("Subsidy_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region " Properties - VAT Code "

	<VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeDsc() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"
			Return Me.VATCode_VATCodeLK?.VATCodeDsc
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("VATCode_VATCodeDsc", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("VATCode_VATCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							' The same Nothing-equals-"" rule applies, so a missing VAT code
							' hides this text in mode 0.
							Return If(Me.VATCode_VATCodeDsc = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblVATCode", "VATRate")>
	Public ReadOnly Property VATCode_VATRate() As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1.0
			' As with the subsidy value, a missing VAT code becomes 0 here, so callers cannot
			' tell a missing VAT code from a zero rate.
			Return Me.VATCode_VATCodeLK?.VATRate
		End Get
	End Property

	Public ReadOnly Property VATCode_VATRate_Formatted() As String
		Get
			Dim value As String = ""
			If Me.UserGetFormattedValue("VATCode_VATRate", value) = True Then Return value

			' Decimal keeps its stored scale, so a rate held as 20.00 shows as "20.00". Like
			' the subsidy value, it follows the current culture rather than the UI culture.
			Return String.Format("{0}", Me.VATCode_VATRate)
		End Get
	End Property

	Public ReadOnly Property VATCode_VATRate_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("VATCode_VATRate", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
		End Get
	End Property

	Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("VATCode_VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							' Hides the rate in mode 0 both when no VAT code is linked and
							' when the rate really is 0.
							Return If(Me.VATCode_VATRate = 0, False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
	Public ReadOnly Property VATCode_VATCodeRef() As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(VATCodeRef Value)"
			Return Me.VATCode_VATCodeLK?.VATCodeRef
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeRef_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("VATCode_VATCodeRef", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
		End Get
	End Property

	Public ReadOnly Property VATCode_VATCodeRef_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("VATCode_VATCodeRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case 0 ' Editform
							' As above, a missing VAT code and an empty reference both hide
							' the field in mode 0.
							Return If(Me.VATCode_VATCodeRef = "", False, True)
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VATCode_Archive_Label() As String
		Get
			Dim value As String = ""
			If UserGetLabelDsc("VATCode_Archive", value) = True Then Return value

			Return XperiosLanguage.GetLanguageString("Archive", "Archive")
		End Get
	End Property

	Public ReadOnly Property VATCode_Archive_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("VATCode_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case MyBase.ViewMode
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

	''' <summary>
	''' Counts this hire's resource assignments that are still out. The list is scanned again on
	''' every read and nothing is cached. For example, four assignments with this HireID, one of
	''' them with a DateReturned, gives 3.
	''' </summary>
	Public ReadOnly Property QuantityAssigned As Integer
		Get
			If Me.ParentCollection.ResourceAssignmentViewModelCollection IsNot Nothing Then
				Return Me.ParentCollection.ResourceAssignmentViewModelCollection.VmList.Where(
					Function(x)
						' HasValue is tested first, so assignments tied to no hire never
						' match. Only rows with no DateReturned count, so recording a return
						' lowers the total.
						Return CBool(x.HireID.HasValue AndAlso x.HireID = HireID AndAlso Not x.DateReturned.HasValue)
					End Function).Count
			Else
				' With no assignment collection the result is 0, the same as a hire with
				' nothing outstanding.
				Return 0
			End If
		End Get
	End Property

End Class
