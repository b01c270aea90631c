' Exposes the contact linked through Contact1ID_ContactLK as read-only, bindable fields, together
' with the TortenixForm lookup list and the options offered from it. Apart from CreatedDate, each
' contact field comes as a trio. The value getter returns a design-mode placeholder, Nothing when
' no contact is linked, or the contact's own value. The caption getter lets UserGetLabelDsc
' override a language-table default, and the visibility getter lets UserCodeCheckVisibility decide
' before falling back to a rule that reads the value getter. The TortenixForm lookup is read from
' ParentCollection whenever the item belongs to one, so items in a collection share one list, and
' AvailableTortenixFormLK prefers GetAvailableLK over filtering that list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.Serialisable
Imports Tortenix.Xperios.Models

Partial Public Class BookingPupilViewModel
	Inherits ListModifyItemBaseViewModel



#Region "Private Variables"

#End Region

#Region "Public Properties"

	''' <summary>
	''' Lookup list of LKTortenixFormViewModel items for the TortenixForm field. While the item has
	''' a ParentCollection, reads come from the collection, so every item in it sees one shared
	''' list. The setter still writes only m_TortenixFormLK, so a value assigned then is held but
	''' not returned until ParentCollection is Nothing.
	''' </summary>
	Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			If Me.ParentCollection IsNot Nothing Then Return Me.ParentCollection.TortenixFormLK

			' With no parent collection the item's own field is returned as it stands, Nothing
			' included, and AvailableTortenixFormLK then treats the lookup as absent.
			Return Me.m_TortenixFormLK
		End Get
		Set(value As List(Of LKTortenixFormViewModel))
			' The change notice goes out under the name TortenixForm, and only when
			' ChangePropertyValue reports a change. Setting the same list again raises
			' nothing.
			If Me.ChangePropertyValue(Of List(Of LKTortenixFormViewModel))(Me.m_TortenixFormLK, value, "") Then Me.RaisePropertyChanged("TortenixForm")
		End Set
	End Property

	''' <summary>
	''' Lookup items a picker for TortenixForm may offer. On the GetAvailableLK branch, ToList
	''' builds a new List on every read, so a caller may add to or remove from the result without
	''' touching the source sequence.
	''' </summary>
	Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			' The steps run in order. A list from GetAvailableLK wins; otherwise the full
			' lookup is filtered for TortenixForm. Nothing comes back only when both are
			' missing, so callers must handle Nothing.
			Dim lstItems As IEnumerable(Of LKTortenixFormViewModel) = Me.GetAvailableLK(Of LKTortenixFormViewModel)()
			' Any non-Nothing result wins, an empty one too. If GetAvailableLK yields zero items,
			' the caller gets an empty list and the TortenixFormLK filter is never tried.
			If lstItems Is Nothing = False Then Return lstItems.ToList()
			' This reads the TortenixFormLK getter, so inside a collection it is the parent's
			' list that gets filtered.
			If Me.TortenixFormLK Is Nothing = False Then Return Me.FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", Me.TortenixFormLK)
			Return Nothing
		End Get
	End Property


	''' <summary>
	''' Read-only mirror of the linked contact's ContactName. The attribute names tblContact's
	''' ContactName column with a MaxLength of 100. Nothing can come back, so bindings and the
	''' visibility check must accept it.
	''' </summary>
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property Contact1ID_ContactName As String
		Get
			' In design mode no contact is loaded, so a fixed placeholder stands in for data. This
			' test runs before Contact1ID_ContactLK is touched at all.
			If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
			' The lookup property is evaluated once into a local, so the null test and the field
			' read below use the same object.
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			' With no contact linked the result is Nothing, not an empty string. VB's = on strings
			' treats Nothing like "", so Contact1ID_ContactName_Visible still hides it in Display
			' mode.
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.ContactName
		End Get
	End Property
	''' <summary>
	''' Caption for the ContactName field. UserGetLabelDsc is asked first, and when it returns True,
	''' strLabel is returned as it stands after that call. A True result that leaves strLabel
	''' untouched therefore gives an empty caption, not the language default.
	''' </summary>
	Public ReadOnly Property Contact1ID_ContactName_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_ContactName", strLabel) = False Then
				' Fallback from the language table, keyed by the bare column name ContactName
				' rather than the Contact1ID_ name, with the English text passed as the default.
				strLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Whether the ContactName field shows. Only Notspecified falls through to the default rule:
	''' hide an empty value in Display mode, show the field in every other mode. Example: Display
	''' mode and a contact whose ContactName is "" gives Notspecified, then "" = "" is True, so the
	''' result is False.
	''' </summary>
	Public ReadOnly Property Contact1ID_ContactName_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_ContactName")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Every ViewMode other than Display takes the Else branch and shows the field,
					' whatever its value.
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						' This reads the value property again, so in design mode the placeholder
						' text is what gets tested and the field counts as filled.
						If Me.Contact1ID_ContactName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				' An enum value other than the three named ones hides the field.
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Mirrors the contact's Individual flag. No contact and a contact with Individual False both
	''' return False, so this value alone cannot tell them apart.
	''' </summary>
	<VSEditor("tblContact", "Individual")>
	Public ReadOnly Property Contact1ID_Individual As Boolean
		Get
			' Design mode yields False, the same result as having no contact.
			If Bootstrapper.IsDesignMode = True Then Return False
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return False
			Return lkValue.Individual
		End Get
	End Property
	''' <summary>
	''' Caption for the Individual flag. It follows the same override-then-language order as the
	''' other captions, with Individual as both key and default.
	''' </summary>
	Public ReadOnly Property Contact1ID_Individual_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_Individual", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Visibility of the Individual flag. Unlike the string fields, Notspecified returns True in
	''' every view mode, since a Boolean has no empty value to hide. Only an explicit Hide or an
	''' unrecognised enum value gives False.
	''' </summary>
	Public ReadOnly Property Contact1ID_Individual_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_Individual")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					'When Editing Items are allowed to be blank by default!
					'We do not need to bother showing False or True in edit.
					Dim currentMode = Me.ViewMode

					Return True
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Contact title, limited to 10 characters on tblContact's Title column. The design-mode and
	''' no-contact handling match ContactName.
	''' </summary>
	<VSEditor("tblContact", "Title", MaxLength:=10)>
	Public ReadOnly Property Contact1ID_Title As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Title Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.Title
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Title_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_Title", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("Title", "Title")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Same decision as the ContactName visibility, tested against Contact1ID_Title. Example: Edit
	''' mode with no contact gives Notspecified, ViewMode is not Display, so the result is True and
	''' an empty title box shows.
	''' </summary>
	Public ReadOnly Property Contact1ID_Title_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_Title")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_Title = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' First name, MaxLength 30. This returns Nothing when no contact is linked, so a String method
	''' called directly on the result needs a null check first.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property Contact1ID_FirstName As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.FirstName
		End Get
	End Property
	Public ReadOnly Property Contact1ID_FirstName_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_FirstName", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Display-mode example with Notspecified: a non-empty first name is not equal to "", so it
	''' shows. Nothing compares equal to "" and is hidden.
	''' </summary>
	Public ReadOnly Property Contact1ID_FirstName_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_FirstName")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						' A first name made only of spaces is not equal to "", so in Display mode
						' it counts as filled and the field shows.
						If Me.Contact1ID_FirstName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Middle name, MaxLength 30. A contact without one has its field hidden in Display mode by the
	''' default rule, not shown blank.
	''' </summary>
	<VSEditor("tblContact", "MiddleName", MaxLength:=30)>
	Public ReadOnly Property Contact1ID_MiddleName As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(MiddleName Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.MiddleName
		End Get
	End Property
	Public ReadOnly Property Contact1ID_MiddleName_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_MiddleName", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Show and Hide from UserCodeCheckVisibility override the emptiness test in both directions.
	''' Show displays an empty middle name, and Hide removes a filled one.
	''' </summary>
	Public ReadOnly Property Contact1ID_MiddleName_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_MiddleName")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_MiddleName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Last name, MaxLength 30, read from the same contact object as the other name parts.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property Contact1ID_LastName As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.LastName
		End Get
	End Property
	Public ReadOnly Property Contact1ID_LastName_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_LastName", strLabel) = False Then
				' The key LastName differs from the default text "Last Name" by the space, so
				' translations are looked up by column name, not by caption.
				strLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Display-mode visibility depends only on Contact1ID_LastName being equal to "" or Nothing,
	''' not on the other name fields being filled.
	''' </summary>
	Public ReadOnly Property Contact1ID_LastName_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_LastName")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_LastName = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Known-as name with a MaxLength of 100, wider than the 30 allowed for each name part.
	''' </summary>
	<VSEditor("tblContact", "KnownAs", MaxLength:=100)>
	Public ReadOnly Property Contact1ID_KnownAs As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(KnownAs Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.KnownAs
		End Get
	End Property
	Public ReadOnly Property Contact1ID_KnownAs_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_KnownAs", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' UserCodeCheckVisibility is called with the full Contact1ID_KnownAs name, so a rule written
	''' for the bare KnownAs column will not match here.
	''' </summary>
	Public ReadOnly Property Contact1ID_KnownAs_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_KnownAs")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_KnownAs = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Primary email, MaxLength 100. The value is passed through exactly as the contact holds it,
	''' with no trimming or checking of format.
	''' </summary>
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property Contact1ID_Email As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.Email
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Email_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_Email", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("Email", "Email")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Example: Display mode, Notspecified, Email of " " gives " " = "" as False, so a
	''' whitespace-only address is shown.
	''' </summary>
	Public ReadOnly Property Contact1ID_Email_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_Email")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_Email = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Work email, kept apart from Email, with the same MaxLength of 100 and the same no-contact
	''' result.
	''' </summary>
	<VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
	Public ReadOnly Property Contact1ID_WorkEmail As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(WorkEmail Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.WorkEmail
		End Get
	End Property
	Public ReadOnly Property Contact1ID_WorkEmail_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_WorkEmail", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Email and WorkEmail are judged separately, so in Display mode one can show while the other
	''' is hidden.
	''' </summary>
	Public ReadOnly Property Contact1ID_WorkEmail_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_WorkEmail")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_WorkEmail = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Web address, MaxLength 256, the largest limit among the columns in this file.
	''' </summary>
	<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
	Public ReadOnly Property Contact1ID_WebSiteURL As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(WebSiteURL Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.WebSiteURL
		End Get
	End Property
	Public ReadOnly Property Contact1ID_WebSiteURL_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_WebSiteURL", strLabel) = False Then
				' Language key WebSiteURL with default "Web Site URL".
				strLabel = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_WebSiteURL_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_WebSiteURL")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_WebSiteURL = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' The four phone properties, LandLine1, LandLine2, Mobile1 and Mobile2, each carry MaxLength
	''' 20 and follow the value pattern above.
	''' </summary>
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property Contact1ID_LandLine1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.LandLine1
		End Get
	End Property
	Public ReadOnly Property Contact1ID_LandLine1_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_LandLine1", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Each phone number has its own visibility key, so a user rule can hide LandLine1 and leave
	''' LandLine2 visible.
	''' </summary>
	Public ReadOnly Property Contact1ID_LandLine1_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_LandLine1")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_LandLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Second landline, read independently of LandLine1. An empty first line does not stop the
	''' second from showing.
	''' </summary>
	<VSEditor("tblContact", "LandLine2", MaxLength:=20)>
	Public ReadOnly Property Contact1ID_LandLine2 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(LandLine2 Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.LandLine2
		End Get
	End Property
	Public ReadOnly Property Contact1ID_LandLine2_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_LandLine2", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_LandLine2_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_LandLine2")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_LandLine2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' First mobile number, MaxLength 20, returned as stored, with no formatting applied.
	''' </summary>
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property Contact1ID_Mobile1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.Mobile1
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Mobile1_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_Mobile1", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Mobile1_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_Mobile1")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_Mobile1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Second mobile number. With no contact it returns Nothing, just like Mobile1.
	''' </summary>
	<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
	Public ReadOnly Property Contact1ID_Mobile2 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Mobile2 Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.Mobile2
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Mobile2_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_Mobile2", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Mobile2_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_Mobile2")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_Mobile2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' First address line, MaxLength 50. AddressLine1, AddressLine2, Town and County all share this
	''' limit.
	''' </summary>
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property Contact1ID_AddressLine1 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.AddressLine1
		End Get
	End Property
	Public ReadOnly Property Contact1ID_AddressLine1_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_AddressLine1", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_AddressLine1_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_AddressLine1")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_AddressLine1 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Second address line. In Display mode an empty one is hidden on its own, without affecting
	''' AddressLine1.
	''' </summary>
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property Contact1ID_AddressLine2 As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.AddressLine2
		End Get
	End Property
	Public ReadOnly Property Contact1ID_AddressLine2_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_AddressLine2", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_AddressLine2_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_AddressLine2")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_AddressLine2 = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Town, MaxLength 50, read from the same contact as the other address fields.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property Contact1ID_Town As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.Town
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Town_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_Town", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("Town", "Town")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_Town_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_Town")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_Town = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' County, MaxLength 50. Its caption key and default are both County.
	''' </summary>
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property Contact1ID_County As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.County
		End Get
	End Property
	Public ReadOnly Property Contact1ID_County_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_County", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("County", "County")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_County_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_County")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_County = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Post code, MaxLength 10, returned without any normalising of case or spacing.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property Contact1ID_PostCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.PostCode
		End Get
	End Property
	Public ReadOnly Property Contact1ID_PostCode_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_PostCode", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If

			Return strLabel
		End Get
	End Property
	Public ReadOnly Property Contact1ID_PostCode_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_PostCode")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_PostCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Country code, MaxLength 3, the shortest limit here.
	''' </summary>
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property Contact1ID_CountryCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.CountryCode
		End Get
	End Property
	Public ReadOnly Property Contact1ID_CountryCode_Label As String
		Get
			Dim strLabel As String = ""
			If Me.UserGetLabelDsc("Contact1ID_CountryCode", strLabel) = False Then
				strLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			End If

			Return strLabel
		End Get
	End Property
	''' <summary>
	''' Example: Display mode with a contact whose CountryCode is Nothing gives Notspecified,
	''' Nothing = "" is True, and the result is False.
	''' </summary>
	Public ReadOnly Property Contact1ID_CountryCode_Visible As Boolean
		Get
			Dim chkResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Contact1ID_CountryCode")

			Select Case chkResult
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ModelSingleViewModeEnum.Display Then
						If Me.Contact1ID_CountryCode = "" Then
							Return False
						Else
							Return True
						End If
					Else
						'When Editing Items are allowed to be blank by default!
						Return True
					End If
				Case Else
					Return False
			End Select


		End Get
	End Property

	''' <summary>
	''' Creation date of the linked contact, read-only, typed as Date rather than String.
	''' </summary>
	<VSEditor("tblContact", "CreatedDate")>
	Public ReadOnly Property Contact1ID_CreatedDate As Date
		Get
			' Design mode returns a string literal that VB converts to Date implicitly, which
			' needs Option Strict Off for this file.
			If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
			Dim lkValue As LKContactViewModel = Me.Contact1ID_ContactLK
			' Return Nothing from a Date property yields Date's default value, Date.MinValue, not
			' a null. Callers see that value when no contact is linked.
			If lkValue Is Nothing Then Return Nothing
			Return lkValue.CreatedDate
		End Get
	End Property

#End Region
End Class
