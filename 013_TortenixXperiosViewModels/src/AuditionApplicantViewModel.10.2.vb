' Exposes read-only values of a booker contact record that is reached through Booker_ContactLK.
' Each field comes as a group of getters: the value, a label, a visibility flag and, for dates, a
' formatted text. Value getters return placeholders in design mode and otherwise read the record
' with null propagation. Labels and formatted text first try a per-field override and only then
' fall back to built-in text. Visibility asks UserCodeCheckVisibility for a per-field setting and,
' for VisibleIfData in View mode, re-reads the value getter. Nothing is cached or stored, so each
' read recomputes from the current record.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
	Inherits PupilActivityViewModel


#Region " Contact LK: Booker_WorkEmail "

	''' <summary>
	''' UserCodeCheckVisibility returns a setting for the field name. AlwaysVisible and AlwaysHidden
	''' give fixed answers, and any value other than the three listed falls to Case Else, which
	''' hides the field.
	''' </summary>
	Public ReadOnly Property Booker_Email_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					' Only View mode hides an empty VisibleIfData field; in any other ViewMode the
					' field stays shown, whatever its value.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In VB a Nothing string compares equal to "", so a value that is Nothing
						' because the lookup is missing hides the field the same way an empty one
						' does.
						If Me.Booker_Email = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' The attribute names column WorkEmail of tblContact with a 100-character limit. The property
	''' has no setter, so its value changes only through the looked-up record.
	''' </summary>
	<VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
	Public ReadOnly Property Booker_WorkEmail As String
		Get
			' The design-mode test comes before any use of Booker_ContactLK, so a designer gets
			' placeholder text without touching the lookup.
			If Bootstrapper.IsDesignMode = True Then Return "(WorkEmail Value)"
			' ?. yields Nothing instead of throwing when Booker_ContactLK is Nothing.
			Return Booker_ContactLK?.WorkEmail
		End Get
	End Property

	''' <summary>
	''' When UserGetLabelDsc returns True, strResult is returned as that call left it. When it
	''' returns False, the text comes from language key "WorkEmail", with "Work Email" as the
	''' default.
	''' </summary>
	Public ReadOnly Property Booker_WorkEmail_Label() As String
		Get
			Dim strResult As String = ""
			If UserGetLabelDsc("Booker_WorkEmail", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
			Return strResult
		End Get
	End Property

	''' <summary>
	''' The name passed to UserCodeCheckVisibility must match the property name. The value tested
	''' below is Booker_WorkEmail, read again on every call.
	''' </summary>
	Public ReadOnly Property Booker_WorkEmail_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_WorkEmail")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.Booker_WorkEmail = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_WebSiteURL "

	''' <summary>
	''' WebSiteURL has a 256-character limit; only Notes allows more in this class.
	''' </summary>
	<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
	Public ReadOnly Property Booker_WebSiteURL As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(WebSiteURL Value)"
			' This returns Nothing both when there is no booker lookup and when the record holds
			' no URL, and callers cannot tell the two apart.
			Return Booker_ContactLK?.WebSiteURL
		End Get
	End Property

	Public ReadOnly Property Booker_WebSiteURL_Label() As String
		Get
			Dim strResult As String = ""
			' The override is keyed by the Booker_-prefixed name, but the language fallback uses
			' the bare column key "WebSiteURL".
			If UserGetLabelDsc("Booker_WebSiteURL", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
			Return strResult
		End Get
	End Property

	''' <summary>
	''' In View mode under VisibleIfData, this field disappears whenever the booker lookup is
	''' missing or its URL is empty.
	''' </summary>
	Public ReadOnly Property Booker_WebSiteURL_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_WebSiteURL")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.Booker_WebSiteURL = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_LandLine1 "

	''' <summary>
	''' LandLine1, LandLine2, Mobile1 and Mobile2 all carry the same 20-character limit on
	''' tblContact.
	''' </summary>
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property Booker_LandLine1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
			Return Booker_ContactLK?.LandLine1
		End Get
	End Property

	Public ReadOnly Property Booker_LandLine1_Label() As String
		Get
			Dim strResult As String = ""
			If UserGetLabelDsc("Booker_LandLine1", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			Return strResult
		End Get
	End Property

	''' <summary>
	''' Only the two explicit enum cases and VisibleIfData outside View mode can show this field;
	''' any other setting hides it.
	''' </summary>
	Public ReadOnly Property Booker_LandLine1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_LandLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.Booker_LandLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_LandLine2 "

	''' <summary>
	''' The second land line is read independently of the first, so either can be shown while the
	''' other is hidden.
	''' </summary>
	<VSEditor("tblContact", "LandLine2", MaxLength:=20)>
	Public ReadOnly Property Booker_LandLine2 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(LandLine2 Value)"
			Return Booker_ContactLK?.LandLine2
		End Get
	End Property

	Public ReadOnly Property Booker_LandLine2_Label() As String
		Get
			Dim strResult As String = ""
			If UserGetLabelDsc("Booker_LandLine2", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_LandLine2_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_LandLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' An empty second land line hides only this field;
						' Booker_LandLine1_Visible is decided separately.
						If Me.Booker_LandLine2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_Mobile1 "

	''' <summary>
	''' Mobile1 is limited to 20 characters, the same as the land lines.
	''' </summary>
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property Booker_Mobile1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
			Return Booker_ContactLK?.Mobile1
		End Get
	End Property

	Public ReadOnly Property Booker_Mobile1_Label() As String
		Get
			Dim strResult As String = ""
			' Without an override, the label is the language string for "Mobile1", with default
			' "Mobile 1".
			If UserGetLabelDsc("Booker_Mobile1", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_Mobile1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Nothing and "" both count as no data here, so a missing lookup hides the
						' first mobile in View mode.
						If Me.Booker_Mobile1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_Mobile2 "

	''' <summary>
	''' Mobile2 follows the same read path as Mobile1, through the same lookup.
	''' </summary>
	<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
	Public ReadOnly Property Booker_Mobile2 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Mobile2 Value)"
			Return Booker_ContactLK?.Mobile2
		End Get
	End Property

	Public ReadOnly Property Booker_Mobile2_Label() As String
		Get
			Dim strResult As String = ""
			' Key "Mobile2" falls back to "Mobile 2".
			If UserGetLabelDsc("Booker_Mobile2", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_Mobile2_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Mobile2")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode, hidden when empty or when the booker lookup is absent.
						If Me.Booker_Mobile2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_AddressLine1 "

	''' <summary>
	''' Address lines allow 50 characters each, as do Town and County.
	''' </summary>
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property Booker_AddressLine1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
			Return Booker_ContactLK?.AddressLine1
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine1_Label() As String
		Get
			Dim strResult As String = ""
			If UserGetLabelDsc("Booker_AddressLine1", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_AddressLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A blank first address line hides only itself; the other address getters
						' test their own values.
						If Me.Booker_AddressLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_AddressLine2 "

	''' <summary>
	''' The second address line is read from the same record as the first.
	''' </summary>
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property Booker_AddressLine2 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
			Return Booker_ContactLK?.AddressLine2
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine2_Label() As String
		Get
			Dim strResult As String = ""
			If UserGetLabelDsc("Booker_AddressLine2", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine2_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_AddressLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode, hidden when empty or when the booker lookup is absent.
						If Me.Booker_AddressLine2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_Town "

	''' <summary>
	''' Town is limited to 50 characters.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property Booker_Town As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
			Return Booker_ContactLK?.Town
		End Get
	End Property

	Public ReadOnly Property Booker_Town_Label() As String
		Get
			Dim strResult As String = ""
			' The language key and the default text are both "Town".
			If UserGetLabelDsc("Booker_Town", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("Town", "Town")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_Town_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A missing booker record gives Nothing here, which hides the town in View
						' mode.
						If Me.Booker_Town = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_County "

	''' <summary>
	''' County shares the 50-character limit of the address lines.
	''' </summary>
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property Booker_County As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
			Return Booker_ContactLK?.County
		End Get
	End Property

	Public ReadOnly Property Booker_County_Label() As String
		Get
			Dim strResult As String = ""
			' The language key and the default text are both "County".
			If UserGetLabelDsc("Booker_County", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("County", "County")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_County_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode, hidden when empty or when the booker lookup is absent.
						If Me.Booker_County = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_PostCode "

	''' <summary>
	''' PostCode allows 10 characters.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property Booker_PostCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
			Return Booker_ContactLK?.PostCode
		End Get
	End Property

	Public ReadOnly Property Booker_PostCode_Label() As String
		Get
			Dim strResult As String = ""
			' Falls back to key "PostCode", default "Post Code".
			If UserGetLabelDsc("Booker_PostCode", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_PostCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode, hidden when empty or when the booker lookup is absent.
						If Me.Booker_PostCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_CountryCode "

	''' <summary>
	''' CountryCode allows at most 3 characters.
	''' </summary>
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property Booker_CountryCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
			Return Booker_ContactLK?.CountryCode
		End Get
	End Property

	Public ReadOnly Property Booker_CountryCode_Label() As String
		Get
			Dim strResult As String = ""
			' Falls back to key "CountryCode", default "Country Code".
			If UserGetLabelDsc("Booker_CountryCode", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_CountryCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode, hidden when empty or when the booker lookup is absent.
						If Me.Booker_CountryCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_CreatedDate "

	''' <summary>
	''' This Date column carries no MaxLength, unlike the string columns.
	''' </summary>
	<VSEditor("tblContact", "CreatedDate")>
	Public ReadOnly Property Booker_CreatedDate As Date
		Get
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' ?. on a Date member gives a Date?, and If replaces a missing value with
			' Date.MinValue. This keeps the property a plain Date, so a missing lookup becomes
			' MinValue rather than Nothing.
			Return If(Booker_ContactLK?.CreatedDate, Date.MinValue)
		End Get
	End Property

	''' <summary>
	''' UserGetFormattedValue can supply the whole text. Otherwise the date is formatted here.
	''' </summary>
	Public ReadOnly Property Booker_CreatedDate_Formatted() As String
		Get
			Dim strResult As String = ""
			' The pattern gives a two-digit day, an abbreviated month name and a two-digit year,
			' with the month name taken from the current UI culture. A missing lookup is formatted
			' as Date.MinValue rather than left blank.
			If UserGetFormattedValue("Booker_CreatedDate", strResult) = False Then strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_CreatedDate)
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_CreatedDate_Label() As String
		Get
			Dim strResult As String = ""
			If UserGetLabelDsc("Booker_CreatedDate", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_CreatedDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_CreatedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Nothing for a Date is Date.MinValue, so this hides the field in View
						' mode exactly when the value getter fell back to MinValue, or the stored
						' date is MinValue.
						If Me.Booker_CreatedDate = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_ActiveToDate "

	''' <summary>
	''' ActiveToDate is a Date?, so an absent date stays distinct from any real date.
	''' </summary>
	<VSEditor("tblContact", "ActiveToDate")>
	Public ReadOnly Property Booker_ActiveToDate As Date?
		Get
			' The design-mode Date widens to Date? on return, so HasValue is True in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' This is Nothing either when the lookup is missing or when the record holds no
			' ActiveToDate.
			Return Booker_ContactLK?.ActiveToDate
		End Get
	End Property

	Public ReadOnly Property Booker_ActiveToDate_Formatted() As String
		Get
			Dim strResult As String = ""
			' The fallback formats only a date that is present. With no date and no override, the
			' result stays "".
			If UserGetFormattedValue("Booker_ActiveToDate", strResult) = False Then
				' Formatting a Date? that has a value boxes the underlying Date, so the dd-MMM-yy
				' pattern applies as it does for CreatedDate.
				If Me.Booker_ActiveToDate.HasValue = True Then strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_ActiveToDate)
			End If
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_ActiveToDate_Label() As String
		Get
			Dim strResult As String = ""
			If UserGetLabelDsc("Booker_ActiveToDate", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_ActiveToDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ActiveToDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' HasValue is tested because comparing a Date? to Nothing with = yields
						' Nothing rather than True in VB, and an If treats that as False.
						If Me.Booker_ActiveToDate.HasValue = False Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_ContactCategory "

	''' <summary>
	''' ContactCategory is an Integer column without a length limit.
	''' </summary>
	<VSEditor("tblContact", "ContactCategory")>
	Public ReadOnly Property Booker_ContactCategory As Integer
		Get
			' The design-mode value 1 is non-zero, so VisibleIfData keeps the field shown in a
			' designer.
			If Bootstrapper.IsDesignMode = True Then Return 1
			' A missing lookup yields 0, the same as a stored category of 0.
			Return If(Booker_ContactLK?.ContactCategory, 0)
		End Get
	End Property

	Public ReadOnly Property Booker_ContactCategory_Label() As String
		Get
			Dim strResult As String = ""
			' Falls back to key "ContactCategory", default "Contact Category".
			If UserGetLabelDsc("Booker_ContactCategory", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_ContactCategory_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ContactCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Nothing for an Integer is 0, so a category of 0, or no booker lookup,
						' hides the field in View mode.
						If Me.Booker_ContactCategory = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_Notes "

	''' <summary>
	''' Notes allows up to 10000 characters, far more than any other column here.
	''' </summary>
	<VSEditor("tblContact", "Notes", MaxLength:=10000)>
	Public ReadOnly Property Booker_Notes As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
			Return Booker_ContactLK?.Notes
		End Get
	End Property

	Public ReadOnly Property Booker_Notes_Label() As String
		Get
			Dim strResult As String = ""
			' The language key and the default text are both "Notes".
			If UserGetLabelDsc("Booker_Notes", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("Notes", "Notes")
			Return strResult
		End Get
	End Property

	Public ReadOnly Property Booker_Notes_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Even long notes are tested only for being empty or Nothing; in View mode
						' any non-empty text shows the field.
						If Me.Booker_Notes = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
					Return False

				Case Else
					Return False
			End Select
		End Get
	End Property


#End Region

#Region " Contact LK: Booker_ZendevioContactID "

	''' <summary>
	''' The Guid? type lets an absent identifier come back as Nothing rather than an empty Guid.
	''' </summary>
	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property Booker_ZendevioContactID As Guid?
		Get
			' Design mode returns a fixed Guid parsed from text, so HasValue is True there.
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' This is Nothing when the booker lookup is missing or holds no identifier.
			Return Booker_ContactLK?.ZendevioContactID
		End Get
	End Property

	''' <summary>
	''' The override is looked up under the Booker_-prefixed name, as for every other label here.
	''' </summary>
	Public ReadOnly Property Booker_ZendevioContactID_Label() As String
		Get
			Dim strResult As String = ""
			' This falls back to the shared "ZendevioContactID" language key with "Zendevio
			' Contact ID" as the default text.
			If UserGetLabelDsc("Booker_ZendevioContactID", strResult) = False Then strResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			Return strResult
		End Get
	End Property


#End Region


End Class
