Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.[Shared].ViewModels

Partial Public Class ExamSessionApplicantViewModel
	Inherits PupilActivityViewModel

#Region "Booker Contact"

#Region "Booker Mobile1"
	''' <summary>
	''' Visibility rule shared by every Booker field. A Hidden or Visible result from the user
	''' configuration wins outright. UserDefined hides an empty value only in read mode and
	''' always shows the field in any other mode. Any other result hides the field.
	''' </summary>
	Public ReadOnly Property Booker_Mobile1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					' Any ViewMode other than Read shows the field even when its value is
					' empty.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' VB string equality treats Nothing as equal to "", so this hides the
						' field both when no contact is loaded and when Mobile1 is null or
						' empty.
						If Me.Booker_Mobile1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				' A visibility result not matched above falls through to hidden rather than
				' shown.
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker Mobile2"
	<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
	Public ReadOnly Property Booker_Mobile2() As String
		Get
			' Design mode returns fixed text instead of contact data. Because that text is
			' never empty, the UserDefined read-mode check never hides this field in the
			' designer.
			If Bootstrapper.IsDesignMode Then
				Return "(Mobile2 Value)"
			Else
				' The null-conditional yields Nothing when no booker contact is loaded, and
				' the _Visible check treats that as empty.
				Return Me.Booker_ContactLK?.Mobile2
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_Mobile2_Label() As String
		Get
			Dim s As String = ""

			' When UserGetLabelDsc returns False, s is replaced by the language string for
			' "Mobile2". The user lookup key carries the Booker_ prefix, while the language
			' key does not.
			If Not Me.UserGetLabelDsc("Booker_Mobile2", s) Then
				s = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Mobile2_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Mobile2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_Mobile2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker AddressLine1"
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property Booker_AddressLine1() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(AddressLine1 Value)"
			Else
				Return Me.Booker_ContactLK?.AddressLine1
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine1_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_AddressLine1", s) Then
				s = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine1_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_AddressLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_AddressLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker AddressLine2"
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property Booker_AddressLine2() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(AddressLine2 Value)"
			Else
				Return Me.Booker_ContactLK?.AddressLine2
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine2_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_AddressLine2", s) Then
				s = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_AddressLine2_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_AddressLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_AddressLine2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker Town"
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property Booker_Town() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Town Value)"
			Else
				Return Me.Booker_ContactLK?.Town
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_Town_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_Town", s) Then
				s = XperiosLanguage.GetLanguageString("Town", "Town")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Town_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_Town = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker County"
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property Booker_County() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(County Value)"
			Else
				Return Me.Booker_ContactLK?.County
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_County_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_County", s) Then
				s = XperiosLanguage.GetLanguageString("County", "County")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_County_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_County = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker PostCode"
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property Booker_PostCode() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(PostCode Value)"
			Else
				Return Me.Booker_ContactLK?.PostCode
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_PostCode_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_PostCode", s) Then
				s = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_PostCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_PostCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker CountryCode"
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property Booker_CountryCode() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(CountryCode Value)"
			Else
				Return Me.Booker_ContactLK?.CountryCode
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_CountryCode_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_CountryCode", s) Then
				s = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_CountryCode_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_CountryCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker CreatedDate"
	<VSEditor("tblContact", "CreatedDate")>
	Public ReadOnly Property Booker_CreatedDate() As Date
		Get
			If Bootstrapper.IsDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				' The property is a non-nullable Date, so If maps a missing contact to
				' Date.MinValue.
				Return If(Me.Booker_ContactLK?.CreatedDate, Date.MinValue)
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_CreatedDate_Formatted() As String
		Get
			Dim s As String = ""

			' A user-supplied formatted value wins. The default pattern is applied only when
			' UserGetFormattedValue returns False.
			If Not Me.UserGetFormattedValue("Booker_CreatedDate", s) Then
				' The month abbreviation follows CurrentUICulture rather than CurrentCulture.
				' With no contact this formats Date.MinValue instead of returning an empty
				' string.
				s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_CreatedDate)
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_CreatedDate_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_CreatedDate", s) Then
				s = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_CreatedDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_CreatedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' Nothing for a Date is Date.MinValue, the same value the getter
						' returns when no contact is loaded, so a missing contact hides the
						' field here.
						If Me.Booker_CreatedDate = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker ActiveToDate"
	<VSEditor("tblContact", "ActiveToDate")>
	Public ReadOnly Property Booker_ActiveToDate() As Date?
		Get
			If Bootstrapper.IsDesignMode Then
				' Design mode returns a set date, so this field shows in the designer even
				' where real data would be Nothing.
				Return CDate("01-Jan-2000")
			Else
				' Stays Nothing when no contact is loaded or no date is stored. Callers test
				' for that before formatting.
				Return Me.Booker_ContactLK?.ActiveToDate
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_ActiveToDate_Formatted() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetFormattedValue("Booker_ActiveToDate", s) Then
				' A missing date leaves s as "". Booker_CreatedDate_Formatted differs: it
				' always formats some value.
				If Me.Booker_ActiveToDate Is Nothing Then

				Else
					' A Date? that has a value boxes as a plain Date, so the custom pattern
					' applies here just as it does for CreatedDate.
					s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_ActiveToDate)
				End If
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_ActiveToDate_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_ActiveToDate", s) Then
				s = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_ActiveToDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ActiveToDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' Is Nothing tests only for a missing value. Any date that is set,
						' however early, keeps the field visible.
						If Me.Booker_ActiveToDate Is Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker ContactCategory"
	<VSEditor("tblContact", "ContactCategory")>
	Public ReadOnly Property Booker_ContactCategory() As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' A missing contact yields 0, which cannot be told apart from a stored
				' category of 0.
				Return If(Me.Booker_ContactLK?.ContactCategory, 0)
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_ContactCategory_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_ContactCategory", s) Then
				s = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_ContactCategory_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ContactCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' Nothing for an Integer is 0, the same fallback the getter uses for a
						' missing contact, so a stored category of 0 is hidden exactly like no
						' contact.
						If Me.Booker_ContactCategory = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker Notes"
	<VSEditor("tblContact", "Notes", MaxLength:=10000)>
	Public ReadOnly Property Booker_Notes() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Notes Value)"
			Else
				Return Me.Booker_ContactLK?.Notes
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_Notes_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_Notes", s) Then
				s = XperiosLanguage.GetLanguageString("Notes", "Notes")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Notes_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_Notes = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker ZendevioContactID"
	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property Booker_ZendevioContactID() As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.Booker_ContactLK?.ZendevioContactID
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_ZendevioContactID_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_ZendevioContactID", s) Then
				s = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_ZendevioContactID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' Only a missing Guid hides the field. Any stored Guid counts as
						' present.
						If Me.Booker_ZendevioContactID Is Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker BusinessType"
	<VSEditor("tblContact", "BusinessType")>
	Public ReadOnly Property Booker_BusinessType() As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.Booker_ContactLK?.BusinessType
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_BusinessType_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_BusinessType", s) Then
				s = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_BusinessType_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_BusinessType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						If Me.Booker_BusinessType Is Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker Longitude"
	<VSEditor("tblContact", "Longitude")>
	Public ReadOnly Property Booker_Longitude() As Single
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' A missing contact yields 0.0, which cannot be told apart from a stored
				' coordinate of zero.
				Return If(Me.Booker_ContactLK?.Longitude, 0.0F)
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_Longitude_Formatted() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetFormattedValue("Booker_Longitude", s) Then
				' No format provider is passed, so CurrentCulture decides the decimal
				' separator. For example, 1.5 renders as "1.5" under en-US and "1,5" under
				' de-DE.
				s = String.Format("{0}", Me.Booker_Longitude)
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Longitude_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_Longitude", s) Then
				s = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Longitude_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Longitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' Nothing for a Single is 0.0, so in read mode a longitude of exactly
						' zero counts as empty and is hidden, just like a missing contact.
						If Me.Booker_Longitude = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker Latitude"
	<VSEditor("tblContact", "Latitude")>
	Public ReadOnly Property Booker_Latitude() As Single
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				Return If(Me.Booker_ContactLK?.Latitude, 0.0F)
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_Latitude_Formatted() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetFormattedValue("Booker_Latitude", s) Then
				' Like the longitude text, this follows CurrentCulture, not the
				' CurrentUICulture used for the date fields.
				s = String.Format("{0}", Me.Booker_Latitude)
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Latitude_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_Latitude", s) Then
				s = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Latitude_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Latitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' Same rule as longitude: a latitude of exactly 0.0 counts as empty
						' and is hidden in read mode.
						If Me.Booker_Latitude = Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker BlockAllCommunication"
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property Booker_BlockAllCommunication() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' A missing contact reads as False, the same as a contact whose communication
				' is not blocked.
				Return If(Me.Booker_ContactLK?.BlockAllCommunication, False)
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_BlockAllCommunication_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_BlockAllCommunication", s) Then
				s = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_BlockAllCommunication_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					' A Boolean has no empty state, so UserDefined shows this flag in both
					' read and edit mode.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker Tags"
	<VSEditor("tblContact", "Tags", MaxLength:=4000)>
	Public ReadOnly Property Booker_Tags() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(Tags Value)"
			Else
				Return Me.Booker_ContactLK?.Tags
			End If
		End Get
	End Property

	Public ReadOnly Property Booker_Tags_Label() As String
		Get
			Dim s As String = ""

			If Not Me.UserGetLabelDsc("Booker_Tags", s) Then
				s = XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If

			Return s
		End Get
	End Property

	Public ReadOnly Property Booker_Tags_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Tags")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UserDefined
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
						' The comparison is against the whole string, so tags made only of
						' spaces count as present and stay visible.
						If Me.Booker_Tags = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "Booker Archive"
	<VSEditor("tblContact", "Archive")>
	Public ReadOnly Property Booker_Archive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' As with BlockAllCommunication, a missing contact reads as not archived.
				Return If(Me.Booker_ContactLK?.Archive, False)
			End If
		End Get
	End Property
#End Region

#End Region

End Class
