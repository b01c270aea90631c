' Exposes fields of the contact that an issue is allocated to as read-only view-model properties,
' each read through AllocatedToContactID_ContactLK with a null-conditional so that a missing
' contact yields Nothing, zero or Date.MinValue instead of an exception. Most fields have
' companions that work together: the value getter, a _Label getter that prefers text from
' UserGetLabelDsc and otherwise uses a language-string lookup, and a _Visible getter driven by
' UserCodeCheckVisibility and, failing that, by ViewMode and whether the value is empty. Date and
' category fields add a _Formatted getter that first lets UserGetFormattedValue supply the text.
' In designer mode every value getter returns a fixed placeholder without touching the lookup. No
' state is stored here, so every getter recomputes from the lookup and ViewMode on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports XProxy = Tortenix.Xperios.DataProxy.IssueDataProxy

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region "ModifyItem Properties"

#Region "Contact"



#Region "AllocatedToContactID_Mobile1"
		''' <summary>
		''' When UserGetLabelDsc reports True, the label variable is returned as it stands after the
		''' call; otherwise the "Mobile1" language key is looked up with "Mobile 1" as the shown
		''' English text.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_Mobile1_Label As String
			Get
				' Starts empty so the variable is initialised before the hook call; in the False
				' branch it is not returned.
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_Mobile1", label) Then
					Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
				Else
					Return label
				End If
			End Get
		End Property
		''' <summary>
		''' Visibility follows a fixed order: an explicit Hide or Show from UserCodeCheckVisibility
		''' wins outright, only Notspecified lets the view mode and value decide, and any other enum
		''' value hides the field.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_Mobile1_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_Mobile1")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						' Blank values are hidden only in ModifyItem mode, so every other view
						' mode shows the field even when it is empty.
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' VB string equality treats Nothing as equal to "", so a missing
							' contact lookup, which makes the value Nothing, also hides the field
							' here.
							If Me.AllocatedToContactID_Mobile1 = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_Mobile2"
		''' <summary>
		''' The attribute carries tblContact, the Mobile2 column and a MaxLength of 20; the property
		''' has no setter, so this view model never writes the value back to the contact.
		''' </summary>
		<VSEditor("tblContact", "Mobile2", MaxLength:=20)>
		Public ReadOnly Property AllocatedToContactID_Mobile2 As String
			Get
				' In designer mode a placeholder string is returned before the lookup is touched,
				' so design surfaces show sample text even with no contact loaded.
				If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
				' The null-conditional yields Nothing when AllocatedToContactID_ContactLK is
				' Nothing, rather than throwing.
				Return AllocatedToContactID_ContactLK?.Mobile2
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_Mobile2_Label As String
			Get
				Dim label = ""

				' Same precedence as the other labels: a True from the hook returns the hook's
				' text, and only a False falls back to the "Mobile2" language key.
				If Not UserGetLabelDsc("AllocatedToContactID_Mobile2", label) Then
					Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
				Else
					Return label
				End If
			End Get
		End Property
		''' <summary>
		''' Example: with Notspecified in ModifyItem mode, a contact whose Mobile2 is "" makes this
		''' return False, while the same contact viewed in any other mode returns True.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_Mobile2_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_Mobile2")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							If Me.AllocatedToContactID_Mobile2 = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_AddressLine1"
		''' <summary>
		''' Same read-only pass-through as Mobile2, with a MaxLength of 50 recorded on the
		''' attribute.
		''' </summary>
		<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
		Public ReadOnly Property AllocatedToContactID_AddressLine1 As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
				Return AllocatedToContactID_ContactLK?.AddressLine1
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_AddressLine1_Label As String
			Get
				Dim label = ""

				' The language key "AddressLine1" differs from the hook key, which carries the
				' AllocatedToContactID_ prefix so it can be told apart from the issue's own
				' fields.
				If Not UserGetLabelDsc("AllocatedToContactID_AddressLine1", label) Then
					Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_AddressLine1_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_AddressLine1")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' A null AddressLine1 from a missing contact compares equal to "" and
							' hides the field exactly as an empty line would.
							If Me.AllocatedToContactID_AddressLine1 = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_AddressLine2"
		''' <summary>
		''' Read-only like the other contact fields; changing the line means editing the contact
		''' itself, not this issue view model.
		''' </summary>
		<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
		Public ReadOnly Property AllocatedToContactID_AddressLine2 As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
				Return AllocatedToContactID_ContactLK?.AddressLine2
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_AddressLine2_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_AddressLine2", label) Then
					Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_AddressLine2_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_AddressLine2")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' Only this field's own value is checked, so AddressLine2 can be
							' hidden while AddressLine1 is shown.
							If Me.AllocatedToContactID_AddressLine2 = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_Town"
		<VSEditor("tblContact", "Town", MaxLength:=50)>
		Public ReadOnly Property AllocatedToContactID_Town As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(Town Value)"
				' Returns Nothing when no contact is allocated; bindings receive Nothing, not "".
				Return AllocatedToContactID_ContactLK?.Town
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_Town_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_Town", label) Then
					Return XperiosLanguage.GetLanguageString("Town", "Town")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_Town_Visible As Boolean
			Get
				' The hook key must match this property's name with the _Visible suffix removed,
				' so renaming the property also means updating any hook code that tests the key.
				Select Case UserCodeCheckVisibility("AllocatedToContactID_Town")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							If Me.AllocatedToContactID_Town = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_County"
		''' <summary>
		''' MaxLength 50 matches the other address parts; the attribute is the only place the limit
		''' appears in this view model.
		''' </summary>
		<VSEditor("tblContact", "County", MaxLength:=50)>
		Public ReadOnly Property AllocatedToContactID_County As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(County Value)"
				Return AllocatedToContactID_ContactLK?.County
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_County_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_County", label) Then
					Return XperiosLanguage.GetLanguageString("County", "County")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_County_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_County")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' Same rule as the other text fields: in ModifyItem an empty or
							' missing County hides the field unless the hook has said Show.
							If Me.AllocatedToContactID_County = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_PostCode"
		''' <summary>
		''' The PostCode column carries a MaxLength of 10 on the attribute.
		''' </summary>
		<VSEditor("tblContact", "PostCode", MaxLength:=10)>
		Public ReadOnly Property AllocatedToContactID_PostCode As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
				Return AllocatedToContactID_ContactLK?.PostCode
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_PostCode_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_PostCode", label) Then
					' The language key "PostCode" is paired with the spaced text "Post Code" for
					' display.
					Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_PostCode_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_PostCode")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							If Me.AllocatedToContactID_PostCode = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_CountryCode"
		''' <summary>
		''' The CountryCode column carries a MaxLength of 3 on the attribute.
		''' </summary>
		<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
		Public ReadOnly Property AllocatedToContactID_CountryCode As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
				Return AllocatedToContactID_ContactLK?.CountryCode
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_CountryCode_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_CountryCode", label) Then
					Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_CountryCode_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_CountryCode")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' A missing contact makes CountryCode Nothing, which equals "" here,
							' so in ModifyItem the field is hidden unless forced to Show.
							If Me.AllocatedToContactID_CountryCode = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_CreatedDate"
		''' <summary>
		''' Unlike the text fields this is a non-nullable Date, so absence has to be represented by
		''' a sentinel value.
		''' </summary>
		<VSEditor("tblContact", "CreatedDate")>
		Public ReadOnly Property AllocatedToContactID_CreatedDate As Date
			Get
				If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
				' If with a nullable first operand returns Date.MinValue when the lookup or its
				' CreatedDate is missing, so callers always get a Date.
				Return If(AllocatedToContactID_ContactLK?.CreatedDate, Date.MinValue)
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_CreatedDate_Formatted As String
			Get
				Dim strFormatted = ""
				' A True from UserGetFormattedValue returns the hook's text as it stands after the
				' call; only on False is the built-in pattern used.
				If UserGetFormattedValue("AllocatedToContactID_CreatedDate", strFormatted) Then
					Return strFormatted
				Else
					' The pattern gives a two-digit day, the month name abbreviated in
					' CurrentUICulture and a two-digit year; with no contact the Date.MinValue
					' sentinel is formatted instead of empty text.
					Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AllocatedToContactID_CreatedDate)
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_CreatedDate_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_CreatedDate", label) Then
					Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_CreatedDate_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_CreatedDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' Comparing a Date with Nothing compares it with Date.MinValue, the
							' same value the getter substitutes for a missing contact, so no
							' contact hides this field in ModifyItem.
							If Me.AllocatedToContactID_CreatedDate = Nothing Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_ActiveToDate"
		''' <summary>
		''' Nullable, so a missing contact or a contact with no end date passes through as Nothing
		''' with no sentinel.
		''' </summary>
		<VSEditor("tblContact", "ActiveToDate")>
		Public ReadOnly Property AllocatedToContactID_ActiveToDate As Date?
			Get
				' The placeholder Date converts implicitly to Date? for the return.
				If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
				Return AllocatedToContactID_ContactLK?.ActiveToDate
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_ActiveToDate_Formatted As String
			Get
				Dim strFormatted = ""
				If UserGetFormattedValue("AllocatedToContactID_ActiveToDate", strFormatted) Then
					Return strFormatted
				Else
					' The HasValue guard keeps an absent date from being formatted; boxing a Date?
					' that has a value passes the Date itself to String.Format, so the dd-MMM-yy
					' pattern applies.
					If AllocatedToContactID_ActiveToDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AllocatedToContactID_ActiveToDate)
				End If
				' Reached when the hook reports False and there is no date; strFormatted started
				' as "", so the text is empty, unlike CreatedDate, which formats its sentinel.
				Return strFormatted
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_ActiveToDate_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_ActiveToDate", label) Then
					Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_ActiveToDate_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ActiveToDate")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' HasValue replaces the string or sentinel comparisons used elsewhere:
							' a null date hides the field in ModifyItem, and any actual date shows
							' it.
							If Not Me.AllocatedToContactID_ActiveToDate.HasValue Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_ContactCategory"
		''' <summary>
		''' Integer, so a missing contact and a contact with category 0 cannot be told apart.
		''' </summary>
		<VSEditor("tblContact", "ContactCategory")>
		Public ReadOnly Property AllocatedToContactID_ContactCategory As Integer
			Get
				' Nothing converted to Integer is 0, so in designer mode the category is 0,
				' formats as "None" and is hidden in ModifyItem when unspecified.
				If Bootstrapper.IsDesignMode Then Return Nothing
				' If substitutes 0 when the lookup is missing, giving the same result as category
				' 0.
				Return If(AllocatedToContactID_ContactLK?.ContactCategory, 0)
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Formatted As String
			Get
				Dim strFormatted = ""
				If UserGetFormattedValue("AllocatedToContactID_ContactCategory", strFormatted) Then
					Return strFormatted
				Else
					' Matches single exact values only; the case order is irrelevant because every
					' constant is distinct. Example: 64 returns "Booker", while 3 or any other
					' unlisted number falls to Case Else and returns "". The names are fixed
					' literals and do not go through the language lookup.
					Select Case AllocatedToContactID_ContactCategory
						Case 0
							Return "None"
						Case 1
							Return "User"
						Case 1024
							Return "XperiosTeacher"
						Case 128
							Return "Prospect"
						Case 16
							Return "Centre"
						Case 16384
							Return "Repairer"
						Case 2
							Return "Debtor"
						Case 256
							Return "ParentGuardian"
						Case 32
							Return "Teacher"
						Case 32768
							Return "XperiosCustomer"
						Case 4
							Return "Creditor"
						Case 512
							Return "Pupil"
						Case 64
							Return "Booker"
						Case 8
							Return "School"
						Case 8192
							Return "XperiosUser"
						Case Else
							Return ""
					End Select
				End If
			End Get
		End Property
		''' <summary>
		''' The label comes from the hook or the "ContactCategory" language key, separately from the
		''' literal option names the formatter returns.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_ContactCategory", label) Then
					Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' Zero counts as empty, so a contact whose category is 0 ("None") is
							' hidden in ModifyItem just like a missing contact.
							If Me.AllocatedToContactID_ContactCategory = 0 Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property
		''' <summary>
		''' One visibility getter follows for each non-empty name the formatter can return, keyed by
		''' the field key plus that name; none checks the value or ViewMode, so Notspecified always
		''' shows the option.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_ContactCategory_None_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_None")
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
		''' Key suffix "User" pairs with the formatter's result for value 1.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_ContactCategory_User_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_User")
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
		''' Key suffix "XperiosTeacher" pairs with the formatter's result for 1024.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_ContactCategory_XperiosTeacher_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_XperiosTeacher")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Prospect_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Prospect")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Centre_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Centre")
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
		''' Key suffix "Repairer" pairs with 16384, the second-largest value the formatter names.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Repairer_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Repairer")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Debtor_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Debtor")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_ParentGuardian_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_ParentGuardian")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Teacher_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Teacher")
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
		''' Key suffix "XperiosCustomer" pairs with 32768, the largest value the formatter names.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_ContactCategory_XperiosCustomer_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_XperiosCustomer")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Creditor_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Creditor")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Pupil_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Pupil")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_Booker_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_Booker")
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
		Public ReadOnly Property AllocatedToContactID_ContactCategory_School_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_School")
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
		''' The last option getter; adding a category means adding both a Case in the formatter and
		''' a matching getter with the same suffix.
		''' </summary>
		Public ReadOnly Property AllocatedToContactID_ContactCategory_XperiosUser_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ContactCategory_XperiosUser")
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


#End Region
#Region "AllocatedToContactID_Notes"
		''' <summary>
		''' The MaxLength of 10000 on the attribute is far larger than the other text columns, so
		''' bound editors for this field must allow long text.
		''' </summary>
		<VSEditor("tblContact", "Notes", MaxLength:=10000)>
		Public ReadOnly Property AllocatedToContactID_Notes As String
			Get
				If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
				' Passes through Nothing when no contact is allocated, which the visibility check
				' below treats as empty.
				Return AllocatedToContactID_ContactLK?.Notes
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_Notes_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_Notes", label) Then
					Return XperiosLanguage.GetLanguageString("Notes", "Notes")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_Notes_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_Notes")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' In ModifyItem, notes that are missing or "" hide the field unless
							' the hook forces Show.
							If Me.AllocatedToContactID_Notes = "" Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_ZendevioContactID"
		''' <summary>
		''' Nullable Guid, so "no value" is kept distinct from any actual identifier.
		''' </summary>
		<VSEditor("tblContact", "ZendevioContactID")>
		Public ReadOnly Property AllocatedToContactID_ZendevioContactID As System.Guid?
			Get
				' In designer mode a fixed Guid parsed from a literal is returned, so the field
				' has a value without a loaded contact.
				If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return AllocatedToContactID_ContactLK?.ZendevioContactID
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_ZendevioContactID_Label As String
			Get
				Dim label = ""

				If Not UserGetLabelDsc("AllocatedToContactID_ZendevioContactID", label) Then
					' Falls back to the "ZendevioContactID" language key when the hook supplies no
					' label.
					Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
				Else
					Return label
				End If
			End Get
		End Property
		Public ReadOnly Property AllocatedToContactID_ZendevioContactID_Visible As Boolean
			Get
				Select Case UserCodeCheckVisibility("AllocatedToContactID_ZendevioContactID")
					Case TortenixCoreEnums.CheckVisibilityEnum.Hide
						Return False
					Case TortenixCoreEnums.CheckVisibilityEnum.Show
						Return True
					Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
						If Me.ViewMode = ViewModeEnum.ModifyItem Then
							' Uses HasValue like ActiveToDate: a missing contact or an unset
							' identifier hides the field in ModifyItem.
							If Not Me.AllocatedToContactID_ZendevioContactID.HasValue Then Return False
						End If
						Return True
					Case Else
						Return False
				End Select
			End Get
		End Property


#End Region
#Region "AllocatedToContactID_BusinessType"
		''' <summary>
		''' Like the identifier above, this is a Guid? passed straight through from the contact, and
		''' is Nothing when no contact is allocated.
		''' </summary>
		<VSEditor("tblContact", "BusinessType")>
		Public ReadOnly Property AllocatedToContactID_BusinessType As System.Guid?
			Get
				If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
				Return AllocatedToContactID_ContactLK?.BusinessType
			End Get
		End Property

#End Region

#End Region


#End Region

End Class
