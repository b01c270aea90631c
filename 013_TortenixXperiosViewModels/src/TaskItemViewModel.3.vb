' Exposes the fields of the contact that raised the task as read-only properties for binding. Each
' value is read from the RaisedByContactID_ContactLK record, or is a fixed placeholder when
' Bootstrapper.IsDesignMode is set. Most fields come as a family: the value; a _Label that asks
' UserGetLabelDsc before looking up a language string; and a _Visible that lets
' UserCodeCheckVisibility force Hide or Show and otherwise hides empty values only in lookup view.
' Dates, numbers and the category also get a _Formatted, which asks UserGetFormattedValue before
' applying its own format. No property keeps state, so every read recomputes from the lookup
' record, the hooks and ViewMode.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TaskItemViewModel

    ''' <summary>
    ''' Visibility for the second address line. An explicit Hide or Show from
    ''' UserCodeCheckVisibility always wins. Notspecified shows the field in every view mode except
    ''' LookupView, where it is shown only when the value is non-empty.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_AddressLine2_Visible As Boolean
        Get
            ' The override is looked up by this literal string, not by the property's name.
            ' Renaming the property leaves the key unchanged, so keep the two in step by hand.
            Select Case UserCodeCheckVisibility("RaisedByContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only LookupView applies the emptiness test; every other view mode shows the
                    ' field even when it is blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
                        ' VB's = on strings treats Nothing as equal to "". So a missing contact
                        ' and an empty address line both hide the field here.
                        Return If(RaisedByContactID_AddressLine2 = "", False, True)
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled members, and that result hides the field.
            Return False
        End Get
    End Property

	''' <summary>
	''' The attribute ties the property to the Town column of tblContact with a maximum length of
	''' 50. The getter itself does not check that length.
	''' </summary>
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property RaisedByContactID_Town As String
		Get
			' In design mode a placeholder string is returned without touching the lookup record,
			' so the designer needs no loaded contact.
			If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
			' The null-conditional yields Nothing rather than throwing when no raised-by contact
			' is loaded. The Town_Visible check then treats that Nothing as empty.
			Return RaisedByContactID_ContactLK?.Town
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Town_Label As String
		Get
			' lblDsc starts as "" so that it holds a defined value before the override hook is
			' consulted.
			Dim lblDsc As String = ""
			' When UserGetLabelDsc returns True, whatever lblDsc holds after the call becomes the
			' label. Only on False is the language table used.
			If UserGetLabelDsc("RaisedByContactID_Town", lblDsc) = False Then
				' The first argument is the language key and the second is the text used when no
				' translation is found. Here both are the same word.
				lblDsc = XperiosLanguage.GetLanguageString("Town", "Town")
			End If
			Return lblDsc
		End Get
	End Property
	''' <summary>
	''' Same three-way rule as the address line, applied to Town under its own override key.
	''' </summary>
	Public ReadOnly Property RaisedByContactID_Town_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						Return If(RaisedByContactID_Town = "", False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property RaisedByContactID_County As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
			' Like Town, this returns Nothing when no contact is loaded, which the County
			' visibility check counts as empty.
			Return RaisedByContactID_ContactLK?.County
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_County_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_County", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("County", "County")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_County_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_County")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						Return If(RaisedByContactID_County = "", False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' The column allows at most 10 characters; the attribute records this for the editor.
	''' </summary>
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property RaisedByContactID_PostCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
			Return RaisedByContactID_ContactLK?.PostCode
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_PostCode_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_PostCode", lblDsc) = False Then
				' Here the language key "PostCode" differs from its fallback text "Post Code".
				' Changing the key changes which translation is found, while the second argument
				' only affects the untranslated display.
				lblDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_PostCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						Return If(RaisedByContactID_PostCode = "", False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' The column length is capped at 3 characters.
	''' </summary>
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property RaisedByContactID_CountryCode As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
			Return RaisedByContactID_ContactLK?.CountryCode
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_CountryCode_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_CountryCode", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_CountryCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						Return If(RaisedByContactID_CountryCode = "", False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "CreatedDate")>
	Public ReadOnly Property RaisedByContactID_CreatedDate As Date
		Get
			' Design mode returns a fixed placeholder date built with CDate, which parses the text
			' using the current culture.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return RaisedByContactID_ContactLK?.CreatedDate
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_CreatedDate_Formatted As String
		Get
			Dim fmtstring As String = ""
			If UserGetFormattedValue("RaisedByContactID_CreatedDate", fmtstring) = False Then
				' Without an override, the pattern dd-MMM-yy is formatted with the UI culture. The
				' month abbreviation therefore follows the user's display language, and the
				' two-digit year drops the century.
				fmtstring = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RaisedByContactID_CreatedDate)
			End If
			Return fmtstring
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_CreatedDate_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_CreatedDate", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_CreatedDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_CreatedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						' Date.MinValue is the empty sentinel for this non-nullable date, so a
						' contact with no real creation date is hidden in lookup view.
						Return If(RaisedByContactID_CreatedDate = Date.MinValue, False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "ActiveToDate")>
	Public ReadOnly Property RaisedByContactID_ActiveToDate As Date?
		Get
			' The placeholder is a plain Date, which is wrapped into Date? on return, so HasValue
			' is True in design mode.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return RaisedByContactID_ContactLK?.ActiveToDate
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ActiveToDate_Formatted As String
		Get
			Dim fmtstring As String = ""
			If UserGetFormattedValue("RaisedByContactID_ActiveToDate", fmtstring) = False Then
				' With no value the result stays "". A contact with no end date therefore shows a
				' blank rather than a formatted default.
				If RaisedByContactID_ActiveToDate.HasValue = True Then
					fmtstring = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RaisedByContactID_ActiveToDate)
				End If
			End If
			Return fmtstring
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ActiveToDate_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_ActiveToDate", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ActiveToDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ActiveToDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						' Emptiness for this nullable date is HasValue, not the MinValue sentinel
						' used by CreatedDate.
						Return If(RaisedByContactID_ActiveToDate.HasValue = False, False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "ContactCategory")>
	Public ReadOnly Property RaisedByContactID_ContactCategory As Integer
		Get
			' The enum member is returned through the Integer property type, and design mode
			' reports None.
			If Bootstrapper.IsDesignMode = True Then Return ContactModel.ContactCategoryEnum.None
            Return RaisedByContactID_ContactLK?.ContactCategory
        End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Formatted As String
		Get
			Dim fmtstring As String = ""
			If UserGetFormattedValue("RaisedByContactID_ContactCategory", fmtstring) = False Then
				' Each listed category maps to its member name as fixed English text. Unlike the
				' labels, these strings are not passed through XperiosLanguage.
				Select Case RaisedByContactID_ContactCategory
					Case ContactModel.ContactCategoryEnum.None
						fmtstring = "None"
					Case ContactModel.ContactCategoryEnum.User
						fmtstring = "User"
					Case ContactModel.ContactCategoryEnum.XperiosTeacher
						fmtstring = "XperiosTeacher"
					Case ContactModel.ContactCategoryEnum.Prospect
						fmtstring = "Prospect"
					Case ContactModel.ContactCategoryEnum.Centre
						fmtstring = "Centre"
					Case ContactModel.ContactCategoryEnum.Repairer
						fmtstring = "Repairer"
					Case ContactModel.ContactCategoryEnum.Debtor
						fmtstring = "Debtor"
					Case ContactModel.ContactCategoryEnum.ParentGuardian
						fmtstring = "ParentGuardian"
					Case ContactModel.ContactCategoryEnum.Teacher
						fmtstring = "Teacher"
					Case ContactModel.ContactCategoryEnum.XperiosCustomer
						fmtstring = "XperiosCustomer"
					Case ContactModel.ContactCategoryEnum.Creditor
						fmtstring = "Creditor"
					Case ContactModel.ContactCategoryEnum.Pupil
						fmtstring = "Pupil"
					Case ContactModel.ContactCategoryEnum.Booker
						fmtstring = "Booker"
					Case ContactModel.ContactCategoryEnum.School
						fmtstring = "School"
					Case ContactModel.ContactCategoryEnum.XperiosUser
						fmtstring = "XperiosUser"
					' Integers that match no listed member land here and format as an empty
					' string.
					Case Else
						fmtstring = ""
				End Select
			End If
			Return fmtstring
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_ContactCategory", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						' None counts as empty, so in lookup view an uncategorised contact's
						' category is hidden.
						Return If(RaisedByContactID_ContactCategory = ContactModel.ContactCategoryEnum.None, False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property
	''' <summary>
	''' One flag per category value. Each defaults to shown when unspecified and, unlike the
	''' field-level _Visible properties, ignores both ViewMode and the contact's current category.
	''' Only an explicit Hide or an unhandled result removes it.
	''' </summary>
	Public ReadOnly Property RaisedByContactID_ContactCategory_None_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_None")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' No lookup-view test applies here; Notspecified always means shown.
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_User_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_User")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_XperiosTeacher_Visible As Boolean
		Get
			' The key joins the field key and the member name with an underscore, matching the
			' text used in the _Formatted mapping.
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_XperiosTeacher")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Prospect_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Prospect")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Centre_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Centre")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Repairer_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Repairer")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Debtor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Debtor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	''' <summary>
	''' Follows the same default-shown rule as every other category flag.
	''' </summary>
	Public ReadOnly Property RaisedByContactID_ContactCategory_ParentGuardian_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_ParentGuardian")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Teacher_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Teacher")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_XperiosCustomer_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_XperiosCustomer")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Creditor_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Creditor")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Pupil_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Pupil")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_Booker_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_Booker")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ContactCategory_School_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_School")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property
	''' <summary>
	''' Last of the per-category flags. A member added to ContactCategoryEnum needs a flag here and
	''' a Case in the _Formatted mapping, or the new value formats as an empty string.
	''' </summary>
	Public ReadOnly Property RaisedByContactID_ContactCategory_XperiosUser_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ContactCategory_XperiosUser")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' Notes allow up to 10000 characters, far more than the address fields.
	''' </summary>
	<VSEditor("tblContact", "Notes", MaxLength:=10000)>
	Public ReadOnly Property RaisedByContactID_Notes As String
		Get
			If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
			Return RaisedByContactID_ContactLK?.Notes
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Notes_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_Notes", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Notes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_Notes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						' As with the other strings, Nothing and "" both count as empty, so blank
						' notes are hidden in lookup view.
						Return If(RaisedByContactID_Notes = "", False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property RaisedByContactID_ZendevioContactID As Guid?
		Get
			' Design mode returns a fixed placeholder Guid. Because it has a value, the field
			' stays visible under lookup view while designing.
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return RaisedByContactID_ContactLK?.ZendevioContactID
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ZendevioContactID_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_ZendevioContactID", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						' For this nullable Guid, emptiness is just the absence of a value; any
						' Guid present shows the field.
						Return If(RaisedByContactID_ZendevioContactID.HasValue = False, False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "BusinessType")>
	Public ReadOnly Property RaisedByContactID_BusinessType As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' BusinessType is exposed as a raw Guid? with no _Formatted property here, so any
			' readable name must come from elsewhere.
			Return RaisedByContactID_ContactLK?.BusinessType
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_BusinessType_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_BusinessType", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_BusinessType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_BusinessType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						Return If(RaisedByContactID_BusinessType.HasValue = False, False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "Longitude")>
	Public ReadOnly Property RaisedByContactID_Longitude As Single
		Get
			' Design mode returns 1, which is non-zero and so keeps the field visible in lookup
			' view.
			If Bootstrapper.IsDesignMode = True Then Return 1
			Return RaisedByContactID_ContactLK?.Longitude
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Longitude_Formatted As String
		Get
			Dim fmtstring As String = ""
			If UserGetFormattedValue("RaisedByContactID_Longitude", fmtstring) = False Then
				' No format provider is passed, so the current culture decides the decimal
				' separator. Unlike the dates, this does not use the UI culture, so under a
				' comma-decimal culture 1.5 shows as 1,5.
				fmtstring = String.Format("{0}", RaisedByContactID_Longitude)
			End If
			Return fmtstring
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Longitude_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_Longitude", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Longitude_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_Longitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						' Zero counts as empty. A contact whose longitude is exactly 0 is hidden
						' in lookup view just like one with no value.
						Return If(RaisedByContactID_Longitude = 0, False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "Latitude")>
	Public ReadOnly Property RaisedByContactID_Latitude As Single
		Get
			If Bootstrapper.IsDesignMode = True Then Return 1
			Return RaisedByContactID_ContactLK?.Latitude
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Latitude_Formatted As String
		Get
			Dim fmtstring As String = ""
			If UserGetFormattedValue("RaisedByContactID_Latitude", fmtstring) = False Then
				' Formatted the same way as longitude, with the current culture rather than the UI
				' culture.
				fmtstring = String.Format("{0}", RaisedByContactID_Latitude)
			End If
			Return fmtstring
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Latitude_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_Latitude", lblDsc) = False Then
				lblDsc = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
			End If
			Return lblDsc
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_Latitude_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("RaisedByContactID_Latitude")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.LookupView Then
						' The same zero test applies, so a latitude of exactly 0 is also hidden in
						' lookup view.
						Return If(RaisedByContactID_Latitude = 0, False, True)
					Else
						Return True
					End If
			End Select

			Return False
		End Get
	End Property

	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property RaisedByContactID_BlockAllCommunication As Boolean
		Get
			' Design mode reports False, the same as a contact with communication not blocked.
			If Bootstrapper.IsDesignMode = True Then Return False
			Return RaisedByContactID_ContactLK?.BlockAllCommunication
		End Get
	End Property
	Public ReadOnly Property RaisedByContactID_BlockAllCommunication_Label As String
		Get
			Dim lblDsc As String = ""
			If UserGetLabelDsc("RaisedByContactID_BlockAllCommunication", lblDsc) = False Then
				' The label follows the same hook-then-language-table order as every other label.
				lblDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			End If
			Return lblDsc
		End Get
	End Property

End Class
