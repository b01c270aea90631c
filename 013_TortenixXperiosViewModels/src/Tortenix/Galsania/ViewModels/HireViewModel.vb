Option Explicit On
Option Strict On

Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Galsania.ViewModels

	Partial Public Class HireViewModel
	Inherits PupilActivityViewModel

	''' <summary>
	''' Every visibility getter in this class follows the same rule. A user-code Hide or Show wins
	''' outright. With Notspecified, Simple view hides an empty value and every other view shows it.
	''' </summary>
	Public ReadOnly Property Term6InvoiceLineID_PupilID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						' PupilID is nullable here, so an unset pupil and a missing invoice line
						' both hide the field in Simple view.
						If Not Term6InvoiceLineID_PupilID.HasValue Then Return False
					End If

					Return True
			End Select

			' Reached only for a CheckVisibilityEnum value other than the three handled cases,
			' which hides the field.
			Return False
		End Get
	End Property

	<VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
	Public ReadOnly Property Term6InvoiceLineID_Reference As String
		Get
			' In design mode this placeholder is returned, so the linked invoice line is never
			' read.
			If Bootstrapper.IsDesignMode Then Return "(Reference Value)"

			Dim loadedVM = Term6InvoiceLineID_DLInvoiceLineLK
			' A missing invoice line yields Nothing instead of an exception, and the Simple-view
			' test treats it as an empty reference.
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.Reference
		End Get
	End Property

	Public ReadOnly Property Term6InvoiceLineID_Reference_Label As String
		Get
			Dim lblDsc As String = ""
			' When UserGetLabelDsc returns True, lblDsc is returned as that call left it. Only a
			' False result falls back to the language lookup.
			If UserGetLabelDsc("Term6InvoiceLineID_Reference", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("Reference", "Reference")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property Term6InvoiceLineID_Reference_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Reference")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						' In Visual Basic, comparing a String with "" using = is also True for
						' Nothing. A missing invoice line and an empty reference both hide the
						' field here.
						If Term6InvoiceLineID_Reference = "" Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
	Public ReadOnly Property Term6InvoiceLineID_CalculationDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"

			Dim loadedVM = Term6InvoiceLineID_DLInvoiceLineLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.CalculationDsc
		End Get
	End Property

	Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("Term6InvoiceLineID_CalculationDsc", lblDsc) = False Then
				' The language key is CalculationDsc, but the default text is "Calculation".
				lblDsc = GalsaniaLanguage.GetLanguageString("CalculationDsc", "Calculation")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property Term6InvoiceLineID_CalculationDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term6InvoiceLineID_CalculationDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If Term6InvoiceLineID_CalculationDsc = "" Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' Returns without loading anything when there is no progressed-from hire ID. Every
	''' ProgressedFrom_ property reads ProgressedFrom_HireLK, so without a loaded lookup they return
	''' Nothing or their type defaults.
	''' </summary>
	Public Async Function EnsureProgressedFrom_HireLKLoadedAsync() As Task
		If ProgressedFrom_HireLK_ID.HasValue = False Then Return
		' GetLKAsync runs only when LoadCheckAsync returns False. The steps are awaited in order,
		' so EnsureLoadedAsync below acts on whatever the lookup step left in
		' ProgressedFrom_HireLK.
		If Await GetStateModel().LoadCheckAsync(VM_ProgressedFrom_HireLK, m_ProgressedFrom_HireLK) = False Then Await GetStateModel().GetLKAsync(VM_ProgressedFrom_HireLK, m_ProgressedFrom_HireLK)
		Await ProgressedFrom_HireLK.EnsureLoadedAsync()
	End Function

	<VSEditor("tblHire", "ApplicationDateTime")>
	Public ReadOnly Property ProgressedFrom_ApplicationDateTime As Date
		Get
			' In design mode every ProgressedFrom_ value returns a placeholder, so the Simple-view
			' emptiness tests see a value there even for the nullable fields.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

			Dim loadedVM = ProgressedFrom_HireLK
			' Date is not nullable, so Return Nothing gives the default Date value (midnight, 1
			' January of year 1), not a null.
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.ApplicationDateTime
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Formatted As String
		Get
			Dim formatStr = ""
			' There is no HasValue guard on this non-nullable Date, so with no linked hire the
			' default Date is formatted and shows as "01-Jan-01". The month abbreviation comes
			' from CurrentUICulture, not CurrentCulture.
			If UserGetFormattedValue("ProgressedFrom_ApplicationDateTime", formatStr) = False Then formatStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ApplicationDateTime)
			Return formatStr
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_ApplicationDateTime", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_ApplicationDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						' This compares with the default Date, so in Simple view the field is
						' hidden when no progressed-from hire is linked.
						If ProgressedFrom_ApplicationDateTime = Nothing Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "OfferDate")>
	Public ReadOnly Property ProgressedFrom_OfferDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.OfferDate
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_OfferDate_Formatted As String
		Get
			Dim formatStr = ""
			If UserGetFormattedValue("ProgressedFrom_OfferDate", formatStr) = False Then
				' Nullable dates are formatted only when set, and an unset date gives "". The
				' pattern is a two-digit day, the month abbreviation in the UI culture, and a
				' two-digit year.
				If ProgressedFrom_OfferDate.HasValue = True Then formatStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_OfferDate)
			End If

			Return formatStr
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_OfferDate_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_OfferDate", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("OfferDate", "Offer Date")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_OfferDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_OfferDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_OfferDate.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "AcceptedDate")>
	Public ReadOnly Property ProgressedFrom_AcceptedDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.AcceptedDate
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AcceptedDate_Formatted As String
		Get
			Dim formatStr = ""
			If UserGetFormattedValue("ProgressedFrom_AcceptedDate", formatStr) = False Then
				If ProgressedFrom_AcceptedDate.HasValue = True Then formatStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_AcceptedDate)
			End If

			Return formatStr
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AcceptedDate_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_AcceptedDate", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AcceptedDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_AcceptedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_AcceptedDate.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "FinishDate")>
	Public ReadOnly Property ProgressedFrom_FinishDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.FinishDate
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_FinishDate_Formatted As String
		Get
			Dim formatStr = ""
			If UserGetFormattedValue("ProgressedFrom_FinishDate", formatStr) = False Then
				If ProgressedFrom_FinishDate.HasValue = True Then formatStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_FinishDate)
			End If

			Return formatStr
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_FinishDate_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_FinishDate", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("FinishDate", "Finish Date")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_FinishDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_FinishDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_FinishDate.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "StartDate")>
	Public ReadOnly Property ProgressedFrom_StartDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.StartDate
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_StartDate_Formatted As String
		Get
			Dim formatStr = ""
			If UserGetFormattedValue("ProgressedFrom_StartDate", formatStr) = False Then
				If ProgressedFrom_StartDate.HasValue = True Then formatStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_StartDate)
			End If

			Return formatStr
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_StartDate_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_StartDate", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("StartDate", "Start Date")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_StartDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_StartDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_StartDate.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "ServiceType")>
	Public ReadOnly Property ProgressedFrom_ServiceType As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

			Dim loadedVM = ProgressedFrom_HireLK
			' Guid is not nullable, so with no linked hire this returns the default Guid rather
			' than a null.
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.ServiceType
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ServiceType_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_ServiceType", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("ServiceType", "Service Type")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The Simple-view branch has no emptiness test, so ServiceType is shown in
					' every view unless user code hides it. This holds even when no hire is
					' linked.
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "Notes", MaxLength:=1000)>
	Public ReadOnly Property ProgressedFrom_Notes As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Notes Value)"

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.Notes
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Notes_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_Notes", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("Notes", "Notes")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Notes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						' The String test is also True for Nothing, so a missing hire hides the
						' notes in Simple view.
						If ProgressedFrom_Notes = "" Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "AdditionalInformationForm")>
	Public ReadOnly Property ProgressedFrom_AdditionalInformationForm As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.AdditionalInformationForm
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_AdditionalInformationForm", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_AdditionalInformationForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_AdditionalInformationForm.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
	Public ReadOnly Property ProgressedFrom_AdditionalInformationXML As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.AdditionalInformationXML
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Formatted As String
		Get
			Dim formatStr = ""
			' A user-supplied format takes priority. Otherwise the raw XML is passed to
			' CoreFunctions.FormatXMLContent, which is called even when the value is Nothing.
			If UserGetFormattedValue("ProgressedFrom_AdditionalInformationXML", formatStr) = False Then formatStr = CoreFunctions.FormatXMLContent(ProgressedFrom_AdditionalInformationXML)
			Return formatStr
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_AdditionalInformationXML", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_AdditionalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						' As with Notes, an XML value of Nothing counts as empty.
						If ProgressedFrom_AdditionalInformationXML = "" Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "ResourceGroup")>
	Public ReadOnly Property ProgressedFrom_ResourceGroup As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.ResourceGroup
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ResourceGroup_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_ResourceGroup", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("ResourceGroup", "Resource Group")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ResourceGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_ResourceGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' As with ServiceType, the Simple-view rule never hides ResourceGroup.
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "ResourceType")>
	Public ReadOnly Property ProgressedFrom_ResourceType As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.ResourceType
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ResourceType_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_ResourceType", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("ResourceType", "Resource Type")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_ResourceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_ResourceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_ResourceType.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "Quantity")>
	Public ReadOnly Property ProgressedFrom_Quantity As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return (1)

			Dim loadedVM = ProgressedFrom_HireLK
			' Integer is not nullable, so Return Nothing gives 0 rather than a null.
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.Quantity
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Quantity_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_Quantity", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("Quantity", "Quantity")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Quantity_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_Quantity")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						' Quantity is compared with 0 here, so in Simple view a real quantity of
						' zero is hidden, the same as when no hire is linked.
						If ProgressedFrom_Quantity = Nothing Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "Booker")>
	Public ReadOnly Property ProgressedFrom_Booker As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.Booker
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Booker_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_Booker", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("Booker", "Booker")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Booker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_Booker")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_Booker.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "Debtor")>
	Public ReadOnly Property ProgressedFrom_Debtor As Guid?
		Get
			If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.Debtor
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Debtor_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_Debtor", lblDsc) = False Then
				lblDsc = GalsaniaLanguage.GetLanguageString("Debtor", "Debtor")
			End If

			Return lblDsc
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProgressedFrom_Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = TortenixCoreEnums.ViewScope.Simple Then
						If ProgressedFrom_Debtor.HasValue = False Then Return False
					End If

					Return True
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblHire", "LeaveRequestNotificationDate")>
	Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

			Dim loadedVM = ProgressedFrom_HireLK
			If loadedVM Is Nothing Then Return Nothing

			Return loadedVM.LeaveRequestNotificationDate
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Formatted As String
		Get
			Dim formatStr = ""
			If UserGetFormattedValue("ProgressedFrom_LeaveRequestNotificationDate", formatStr) = False Then
				If ProgressedFrom_LeaveRequestNotificationDate.HasValue = True Then formatStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestNotificationDate)
			End If

			Return formatStr
		End Get
	End Property

	Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("ProgressedFrom_LeaveRequestNotificationDate", lblDsc) = False Then
				' The language key is LeaveRequestNotificationDate, but the default text is only
				' "Notification".
				lblDsc = GalsaniaLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
			End If

			Return lblDsc
		End Get
	End Property

	End Class

End Namespace
