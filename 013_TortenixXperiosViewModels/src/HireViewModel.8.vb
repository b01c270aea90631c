' Exposes the booker contact, the two bursaries and the debtor linked to a hire as read-only
' values, each paired with a display label and a visibility flag for the view. Values are read
' through the lookup view models Booker_BookerLK, Bursary1_BursaryLK, Bursary2_BursaryLK and
' Debtor_DebtorLK. When a lookup is absent, a value comes back as Nothing, False or 0, and in
' design mode fixed sample values are returned instead. Labels try a user label override first and
' the language table second. Visibility follows a user code rule, and when there is none, empty
' values are hidden in Normal view mode. An async loader refreshes the cached debtor lookup and
' raises a change notification for it.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

	''' <summary>
	''' Design mode yields a placeholder text. Otherwise the null-conditional read gives Nothing
	''' when there is no booker lookup, so callers must accept Nothing as well as an empty string.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property Booker_ContactName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
			Return Booker_BookerLK?.ContactName
		End Get
	End Property
	''' <summary>
	''' Label lookup order used by every _Label property: UserGetLabelDsc is tried first with the
	''' field name, and when it reports True, result is returned as it stands after the call. Only
	''' when it reports False is the language string for the column key used, together with the
	''' display text given beside it.
	''' </summary>
	Public ReadOnly Property Booker_ContactName_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_ContactName", result) Then
				Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If
			Return result
		End Get
	End Property
	''' <summary>
	''' Visibility rule shared by the value fields: an explicit Hide or Show from
	''' UserCodeCheckVisibility wins. Notspecified shows the field unless the view is in Normal mode
	''' and the value is empty. Any other enum value hides it.
	''' </summary>
	Public ReadOnly Property Booker_ContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ContactName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' VB string equality treats Nothing as equal to "", so a missing booker
						' lookup hides this field in Normal mode just as an empty name does.
						' Outside Normal mode the field stays visible even when it is empty.
						If Booker_ContactName = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' A Boolean has no empty state, so when there is no booker lookup the getter reports False,
	''' the same as a booker who is not an individual.
	''' </summary>
	<VSEditor("tblContact", "Individual")>
	Public ReadOnly Property Booker_Individual As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim booker As LKBookerViewModel = Booker_BookerLK
			If booker Is Nothing Then Return False
			Return booker.Individual
		End Get
	End Property
	Public ReadOnly Property Booker_Individual_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_Individual", result) Then
				Return XperiosLanguage.GetLanguageString("Individual", "Individual")
			End If
			Return result
		End Get
	End Property
	''' <summary>
	''' Unlike the text fields, Notspecified shows this field in every view mode whatever its value;
	''' False is not treated as empty here.
	''' </summary>
	Public ReadOnly Property Booker_Individual_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Individual")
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
	''' Design mode returns 1 and a missing booker returns 0. The visibility check below treats 0 as
	''' the empty value.
	''' </summary>
	<VSEditor("tblContact", "ContactCategory")>
	Public ReadOnly Property Booker_ContactCategory As Integer
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Dim booker As LKBookerViewModel = Booker_BookerLK
			If booker Is Nothing Then Return 0
			Return booker.ContactCategory
		End Get
	End Property
	Public ReadOnly Property Booker_ContactCategory_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_ContactCategory", result) Then
				Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ContactCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' Example: with no booker loaded, Booker_ContactCategory is 0, so in
						' Normal mode with no user rule the field is hidden. A category of 3 would
						' be shown.
						If Booker_ContactCategory = 0 Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same pattern as Booker_ContactName: placeholder in design mode, and Nothing when no booker
	''' lookup is present.
	''' </summary>
	<VSEditor("tblContact", "Title", MaxLength:=10)>
	Public ReadOnly Property Booker_Title As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Title Value)"
			Return Booker_BookerLK?.Title
		End Get
	End Property
	Public ReadOnly Property Booker_Title_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_Title", result) Then
				Return XperiosLanguage.GetLanguageString("Title", "Title")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_Title_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Title")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' A Title of Nothing or "" hides the field in Normal mode when the user
						' rule is Notspecified.
						If Booker_Title = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' The attribute only records table, column and MaxLength; the getter returns the lookup value
	''' unchanged, without trimming or checking its length.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property Booker_FirstName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
			Return Booker_BookerLK?.FirstName
		End Get
	End Property
	Public ReadOnly Property Booker_FirstName_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_FirstName", result) Then
				Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' The first and last names are checked separately, so a booker with only a
						' last name shows that field and hides the first name in Normal mode.
						If Booker_FirstName = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property Booker_LastName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
			Return Booker_BookerLK?.LastName
		End Get
	End Property
	Public ReadOnly Property Booker_LastName_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_LastName", result) Then
				Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_LastName = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Address lines, town, county and post code each follow the text pattern on their own, so a
	''' blank AddressLine2 hides only that line while the others still show.
	''' </summary>
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property Booker_AddressLine1 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
			Return Booker_BookerLK?.AddressLine1
		End Get
	End Property
	Public ReadOnly Property Booker_AddressLine1_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_AddressLine1", result) Then
				Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_AddressLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' Each getter call reads the value again through Booker_BookerLK, so
						' visibility always reflects the lookup as it is at the moment the binding
						' asks.
						If Booker_AddressLine1 = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property Booker_AddressLine2 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
			Return Booker_BookerLK?.AddressLine2
		End Get
	End Property
	Public ReadOnly Property Booker_AddressLine2_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_AddressLine2", result) Then
				Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_AddressLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_AddressLine2 = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Placeholder in design mode; otherwise the booker's Town, or Nothing without a lookup.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property Booker_Town As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Town Value)"
			Return Booker_BookerLK?.Town
		End Get
	End Property
	Public ReadOnly Property Booker_Town_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_Town", result) Then
				Return XperiosLanguage.GetLanguageString("Town", "Town")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_Town_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_Town = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' County follows the same text pattern, with its own user label and visibility names.
	''' </summary>
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property Booker_County As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(County Value)"
			Return Booker_BookerLK?.County
		End Get
	End Property
	Public ReadOnly Property Booker_County_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_County", result) Then
				Return XperiosLanguage.GetLanguageString("County", "County")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_County_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_County = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' MaxLength here is 10, shorter than the other address fields.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property Booker_PostCode As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
			Return Booker_BookerLK?.PostCode
		End Get
	End Property
	Public ReadOnly Property Booker_PostCode_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_PostCode", result) Then
				Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_PostCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_PostCode = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Email is hidden in Normal mode when it is empty or the booker lookup is missing, unless a
	''' user rule says Show.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property Booker_Email As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Email Value)"
			Return Booker_BookerLK?.Email
		End Get
	End Property
	Public ReadOnly Property Booker_Email_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_Email", result) Then
				Return XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_Email = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Mobile and land line values are returned as stored, with no formatting applied in this
	''' getter.
	''' </summary>
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property Booker_Mobile1 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
			Return Booker_BookerLK?.Mobile1
		End Get
	End Property
	Public ReadOnly Property Booker_Mobile1_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_Mobile1", result) Then
				Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_Mobile1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_Mobile1 = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same text pattern as Booker_Mobile1, under the key LandLine1.
	''' </summary>
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property Booker_LandLine1 As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
			Return Booker_BookerLK?.LandLine1
		End Get
	End Property
	Public ReadOnly Property Booker_LandLine1_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_LandLine1", result) Then
				Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_LandLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						If Booker_LandLine1 = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Nullable Guid field. Design mode returns a value with HasValue set. A missing booker gives
	''' an empty Nullable through the null-conditional read.
	''' </summary>
	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property Booker_ZendevioContactID As Nullable(Of Guid)
		Get
			If Bootstrapper.IsDesignMode Then Return New Nullable(Of Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
			Return Booker_BookerLK?.ZendevioContactID
		End Get
	End Property
	Public ReadOnly Property Booker_ZendevioContactID_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_ZendevioContactID", result) Then
				Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' For this Guid field, emptiness means no value at all. Any Guid that is
						' present keeps the field visible in Normal mode.
						If Not Booker_ZendevioContactID.HasValue Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' As with Booker_Individual, a missing booker reads as False, which the view cannot tell apart
	''' from a booker whose communication is not blocked.
	''' </summary>
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property Booker_BlockAllCommunication As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim booker As LKBookerViewModel = Booker_BookerLK
			If booker Is Nothing Then Return False
			Return booker.BlockAllCommunication
		End Get
	End Property
	Public ReadOnly Property Booker_BlockAllCommunication_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_BlockAllCommunication", result) Then
				Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Shown for Notspecified in every view mode, because a Boolean value is never
					' tested for emptiness here.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Archive has only a label and a visibility flag in this part.
	''' </summary>
	Public ReadOnly Property Booker_Archive_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Booker_Archive", result) Then
				Return XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return result
		End Get
	End Property
	''' <summary>
	''' Its visibility does not look at any value; Notspecified shows it.
	''' </summary>
	Public ReadOnly Property Booker_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Booker_Archive")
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
	''' Bursary1 and Bursary2 read the same table column through separate lookups. Each one is shown
	''' or hidden by its own value.
	''' </summary>
	<VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
	Public ReadOnly Property Bursary1_BursaryDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
			Return Bursary1_BursaryLK?.BursaryDsc
		End Get
	End Property
	''' <summary>
	''' Both bursary labels use the same language key, so they display the same text unless a user
	''' label is set for one of the two field names.
	''' </summary>
	Public ReadOnly Property Bursary1_BursaryDsc_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Bursary1_BursaryDsc", result) Then
				Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' Example: with no Bursary1 lookup, Bursary1_BursaryDsc is Nothing, which
						' equals "" in VB, so the field is hidden in Normal mode.
						If Bursary1_BursaryDsc = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Uses the same language key as Booker_Archive, so the default text matches across groups; the
	''' user label name is specific to Bursary1.
	''' </summary>
	Public ReadOnly Property Bursary1_Archive_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Bursary1_Archive", result) Then
				Return XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return result
		End Get
	End Property
	''' <summary>
	''' Notspecified shows it in every view mode.
	''' </summary>
	Public ReadOnly Property Bursary1_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Bursary1_Archive")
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
	''' Identical to Bursary1_BursaryDsc except that it reads through Bursary2_BursaryLK.
	''' </summary>
	<VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
	Public ReadOnly Property Bursary2_BursaryDsc As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
			Return Bursary2_BursaryLK?.BursaryDsc
		End Get
	End Property
	''' <summary>
	''' Falls back to the same language string as Bursary1's label.
	''' </summary>
	Public ReadOnly Property Bursary2_BursaryDsc_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Bursary2_BursaryDsc", result) Then
				Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' Bursary2 is checked independently, so it can be hidden while Bursary1
						' shows.
						If Bursary2_BursaryDsc = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Label for Bursary2's archive flag, with the same fallback key as the other Archive labels.
	''' </summary>
	Public ReadOnly Property Bursary2_Archive_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Bursary2_Archive", result) Then
				Return XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return result
		End Get
	End Property
	''' <summary>
	''' No value test; only a user Hide or an unknown enum value hides it.
	''' </summary>
	Public ReadOnly Property Bursary2_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Bursary2_Archive")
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
	''' Works like the booker loader, for the debtor lookup item of Debtor.
	''' </summary>
	Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
		' Reload only when Debtor has a value and there is either no cached lookup or the cached
		' ID differs from it. With Debtor empty nothing happens, and any earlier cached item is
		' left in place.
		If Debtor.HasValue AndAlso (m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor) Then
			' The lookup for the single debtor ID is awaited. Its reply carries a Success flag and
			' a Model, both checked before use.
			Dim Reply = Await New DataProxy.DebtorProxy(UseMaster, False).DebtorLookupItemAsync(Debtor.Value)
			' A reply that fails or has no model leaves m_Debtor_DebtorLK unchanged and raises
			' nothing, so the previous item, if any, stays in place.
			If Reply.Success AndAlso Reply.Model IsNot Nothing Then
				m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = Reply.Model}
				' Only Debtor_DebtorLK is notified here. Debtor_AccountNo, Debtor_DebtorStatus and
				' their visibility flags read through it but are not raised by this call.
				RaisePropertyChanged("Debtor_DebtorLK")
			End If
		End If
	End Function
	''' <summary>
	''' Placeholder in design mode; otherwise the debtor lookup's AccountNo, or Nothing when no
	''' debtor lookup is present.
	''' </summary>
	<VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
	Public ReadOnly Property Debtor_AccountNo As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
			Return Debtor_DebtorLK?.AccountNo
		End Get
	End Property
	Public ReadOnly Property Debtor_AccountNo_Label As String
		Get
			Dim result As String = ""
			If Not UserGetLabelDsc("Debtor_AccountNo", result) Then
				Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
			End If
			Return result
		End Get
	End Property
	Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_AccountNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ViewMode = ViewModeEnum.Normal Then
						' An account number of Nothing or "" hides the field in Normal mode when
						' no user rule applies.
						If Debtor_AccountNo = "" Then Return False
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' MaxLength 1 limits the status to a single character. Design mode returns a fixed sample
	''' code, and a missing debtor lookup gives Nothing.
	''' </summary>
	<VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
	Public ReadOnly Property Debtor_DebtorStatus As String
		Get
			If Bootstrapper.IsDesignMode Then Return "C"
			Return Debtor_DebtorLK?.DebtorStatus
		End Get
	End Property

End Class
