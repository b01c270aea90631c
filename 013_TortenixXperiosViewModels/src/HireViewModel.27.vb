' Exposes fields of the pupil linked through PupilID as read-only properties of the hire view
' model, each reading its value from PupilID_PupilLK with null-conditional access. Each field
' forms a small group of a value, sometimes a _Formatted string for dates, a _Label and a _Visible
' flag, all keyed by the same "PupilID_<Field>" string passed to the hooks
' UserCodeCheckVisibility, UserGetLabelDsc and UserGetFormattedValue. A hook is always asked
' first, and the built-in rule (language lookup, dd-MMM-yy format, or the ViewMode check) runs
' only when the hook declines. In design mode the value properties return fixed sample values
' without reading PupilID_PupilLK.
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


''' <summary>Generic Class specifically for Hire ViewModel, so that code completion have properties for Pupil, Contact for PupilID and Contact1 - Contact4 for Contact1ID.. </summary>
Public Partial Class HireViewModel


#Region "PupilID : Pupil (Pupil object linked through [PupilID])"

#Region "PupilID_EducationEstablishment"
    ''' <summary>
    ''' PupilID_EducationEstablishment is read but not declared in this region, so its value comes
    ''' from elsewhere in the partial class; the visibility rule here is the same text rule used by
    ''' the other string fields below.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            ' The user hook wins outright: Hide or Show ends the decision, and only Notspecified
            ' falls through to the default rule based on ViewMode and the field's content.
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In insert and update modes the field is shown even when empty, so the
                        ' user has somewhere to type a value.
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' VB string comparison treats Nothing as equal to "", so a missing pupil
                        ' record or a null column both give False here and hide the field in read
                        ' modes.
                        Case Else : Return (PupilID_EducationEstablishment <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            ' Reached only when the hook returns a value other than the three handled cases; the
            ' field is then hidden.
            Return False
        End Get
    End Property

#End Region

#Region "PupilID_ContactShareInfoQuestionDate"
    ''' <summary>
    ''' Ties the property to the ContactShareInfoQuestionDate column of tblPupil; the value itself
    ''' is read from PupilID_PupilLK, not from this attribute.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' In design mode a fixed date is returned, so the designer shows a value and the
            ' _Formatted and _Visible properties built on it have something to work with.
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#

            ' The null-conditional gives Nothing when no pupil is linked, which the _Formatted and
            ' _Visible properties then treat as "no date".
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim r As String = ""
            ' The hook may fill r itself and return True; in that case its text is returned
            ' unchanged and the built-in date format is never applied.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", r) = False Then
                ' Without a date r stays "", so a missing value shows as blank instead of a
                ' formatted default.
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name of the current
                    ' UI culture and a two-digit year; the design-mode date, for example, becomes
                    ' "01-Jan-00" under an English UI culture.
                    r = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim l As String = ""
            ' When the hook does not supply a label, the language lookup is tried with the key
            ' "ContactShareInfoQuestionDate", and the English text is the fallback if no
            ' translation exists.
            If Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", l) = False Then l = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' In view modes the date is shown only when one is stored; a null date
                        ' hides the field.
                        Case Else : Return (PupilID_ContactShareInfoQuestionDate.HasValue) 'Go default Action, show if there is a Date.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_Contact1ShareInfoAllowed"
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            ' In design mode the flag is reported as False without reading the pupil record.
            If Bootstrapper.IsDesignMode Then Return False

            Return PupilID_PupilLK?.Contact1ShareInfoAllowed
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim l As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", l) = False Then l = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Unlike the text and date fields, this default returns True whatever the
                        ' flag holds, so an unticked flag is still shown in read modes.
                        Case Else : Return True 'Go default Action, show if  True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_Contact2ShareInfoAllowed"
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return PupilID_PupilLK?.Contact2ShareInfoAllowed
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim l As String = ""
            ' Uses the language key "Contact2ShareInfoAllowed", so it can be translated separately
            ' from the Contact 1 label.
            If Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", l) = False Then l = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Same rule as the Contact 1 flag: visible in every mode unless the hook
                        ' hides it.
                        Case Else : Return True 'Go default Action, show if  True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_NationalityCode"
    ''' <summary>
    ''' MaxLength 3 on the attribute limits the nationality code to three characters for the
    ''' tblPupil column.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            ' The design-mode sample text is non-empty, so in a read-only ViewMode the _Visible
            ' property below evaluates to True when the designer runs.
            If Bootstrapper.IsDesignMode Then Return ("(NationalityCode Value)")
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", l) = False Then l = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' A code stored as "" and a missing pupil both count as empty here, so
                        ' either hides the field in read modes.
                        Case Else : Return (PupilID_NationalityCode <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region


#Region "PupilID_EthnicGroup"
    ''' <summary>
    ''' Ethnic group is held as a nullable Guid, so visibility depends on HasValue rather than on
    ''' text.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' Design mode parses a fixed Guid string; because the result has a value, HasValue in
            ' the visibility rule is True.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", l) = False Then l = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Visibility uses HasValue only, so any stored Guid counts as present.
                        Case Else : Return (PupilID_EthnicGroup.HasValue) 'Go default Action, show if there is a value.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region


#Region "PupilID_DOB"
    ''' <summary>
    ''' DOB follows the same value, formatted, label and visible pattern as the share-info question
    ''' date above.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#
            Return PupilID_PupilLK?.DOB
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim r As String = ""
            If UserGetFormattedValue("PupilID_DOB", r) = False Then
                If PupilID_DOB.HasValue Then
                    ' Uses the same dd-MMM-yy pattern and current UI culture as the other date, so
                    ' both dates display alike.
                    r = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return r
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim l As String = ""
            ' Key and English fallback are both "DOB", so an untranslated label shows the
            ' abbreviation as it is.
            If Me.UserGetLabelDsc("PupilID_DOB", l) = False Then l = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' A pupil without a date of birth has the field hidden in read modes;
                        ' insert and update still show it.
                        Case Else : Return (PupilID_DOB.HasValue) 'Go default Action, show if there is a Date.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_Gender"
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            ' As with EthnicGroup, design mode returns a parsed Guid so HasValue is True.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Gender
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Gender", l) = False Then l = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Any stored gender Guid counts as present here; only a null hides the
                        ' field in read modes.
                        Case Else : Return (PupilID_Gender.HasValue) 'Go default Action, show if there is a value.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_FirstName"
    ''' <summary>
    ''' The attribute names tblContact with MaxLength 30, although the value is read from the same
    ''' PupilID_PupilLK object as the tblPupil fields.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(FirstName Value)")
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_FirstName", l) = False Then l = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Empty or missing first name hides the field outside insert and update
                        ' modes.
                        Case Else : Return (PupilID_FirstName <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_AddressLine1"
    ''' <summary>
    ''' The address lines, town and county each carry MaxLength 50 for their tblContact columns.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(AddressLine1 Value)")
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", l) = False Then l = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' The same text rule holds for each address part, so any one of them can
                        ' be hidden on its own while the others still show.
                        Case Else : Return (PupilID_AddressLine1 <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_AddressLine2"
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(AddressLine2 Value)")
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", l) = False Then l = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        Case Else : Return (PupilID_AddressLine2 <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_Town"
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(Town Value)")
            Return PupilID_PupilLK?.Town
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Town", l) = False Then l = XperiosLanguage.GetLanguageString("Town", "Town")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        Case Else : Return (PupilID_Town <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_County"
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(County Value)")
            Return PupilID_PupilLK?.County
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_County", l) = False Then l = XperiosLanguage.GetLanguageString("County", "County")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        Case Else : Return (PupilID_County <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_PostCode"
    ''' <summary>
    ''' MaxLength 10 limits the post code column.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(PostCode Value)")
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_PostCode", l) = False Then l = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' A post code of "" or Nothing hides the field in read modes.
                        Case Else : Return (PupilID_PostCode <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_CountryCode"
    ''' <summary>
    ''' MaxLength 3 limits the country code, as with the nationality code on tblPupil.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(CountryCode Value)")
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", l) = False Then l = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        Case Else : Return (PupilID_CountryCode <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_Email"
    ''' <summary>
    ''' MaxLength 100 is the widest limit among these contact fields.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(Email Value)")
            Return PupilID_PupilLK?.Email
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Email", l) = False Then l = XperiosLanguage.GetLanguageString("Email", "Email")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' No address format check is made here; any non-empty text makes the field
                        ' visible in read modes.
                        Case Else : Return (PupilID_Email <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_Mobile1"
    ''' <summary>
    ''' Phone numbers are plain strings with MaxLength 20, so no number format is applied by this
    ''' property.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(Mobile1 Value)")
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", l) = False Then l = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Visibility depends only on the text being non-empty, not on its content.
                        Case Else : Return (PupilID_Mobile1 <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_LandLine1"
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(LandLine1 Value)")
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", l) = False Then l = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' As with Mobile1, the landline field hides in read modes when the text is
                        ' empty or missing.
                        Case Else : Return (PupilID_LandLine1 <> "") 'Go default Action, show if there is text.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_ZendevioContactID"
    ''' <summary>
    ''' Held as a nullable Guid read from PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", l) = False Then l = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Compares against Guid.Empty instead of using HasValue, so a stored empty
                        ' Guid is treated as no value in read modes.
                        Case Else : Return (PupilID_ZendevioContactID <> Guid.Empty) 'Go default Action, show if there is a value.
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_BlockAllCommunication"
    ''' <summary>
    ''' BlockAllCommunication is a plain Boolean on tblContact; design mode reports it as False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", l) = False Then l = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Returns True in every mode when the hook is silent, so the flag shows
                        ' whether it is set or not.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_Archive"
    ''' <summary>
    ''' The Archive region has a label and a visibility flag only; this region declares no value
    ''' property for it.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("PupilID_Archive", l) = False Then l = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert_Mode, ViewModeEnum.Update_Mode : Return True
                        ' Archive is visible in all modes unless the hook hides it, the same rule
                        ' as the Boolean flags above.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "PupilID_Contact2IncludeInCorrespondence"
    ''' <summary>
    ''' This region exposes the value alone, with no label, formatted or visibility property of its
    ''' own here.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads the flag from the linked pupil record through the same null-conditional access
            ' as the other fields.
            Return PupilID_PupilLK?.Contact2IncludeInCorrespondence

        End Get
    End Property

#End Region

#End Region


End Class
