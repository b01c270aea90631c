' Exposes fields of the linked contact record, read through Contact1ID_ContactLK, as read-only
' bindable properties. Most fields also have companion _Label and _Visible properties, and some
' have a _Formatted one. Every value getter checks Bootstrapper.IsDesignMode first and returns a
' fixed value, so the designer never reads the contact object. At runtime the getter reads the
' contact through a null-conditional access and falls back to a default. Formatted and label
' getters consult the user hooks UserGetFormattedValue and UserGetLabelDsc before using built-in
' formatting or XperiosLanguage text. Visible getters pass the same string key, which repeats the
' base property name, to UserCodeCheckVisibility and apply a view-mode rule when that returns
' Notspecified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Contact - Start"
#Region "Contact ID_CreatedDate"

    ''' <summary>
    ''' The fallback format gives a two-digit day, the abbreviated month name and a two-digit year.
    ''' It uses the current UI culture, so the month text follows the interface language rather than
    ''' the regional formatting culture.
    ''' </summary>
    Public ReadOnly Property Contact1ID_CreatedDate_Formatted As String
        Get
            Dim retValue As String = ""
            ' UserGetFormattedValue gets the first say for this key. When it returns True, the
            ' built-in format is skipped and retValue is returned as it stands after the call.
            If Not UserGetFormattedValue("Contact1ID_CreatedDate", retValue) Then
                retValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_CreatedDate)
            End If
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label for the key takes priority. Otherwise the language text for
    ''' "CreatedDate" is used, with "Created Date" as the default wording.
    ''' </summary>
    Public ReadOnly Property Contact1ID_CreatedDate_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_CreatedDate", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule used by most fields here: a Hide or Show result from UserCodeCheckVisibility
    ''' is final. With Notspecified, the field always shows outside the Design view mode, and in
    ''' Design view mode it shows only when it holds a value. Any other result hides it.
    ''' </summary>
    Public ReadOnly Property Contact1ID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_CreatedDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside Design view mode the emptiness test below is never reached, so live
                    ' views show the field even when the contact has no value for it.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    If Contact1ID_CreatedDate = Nothing Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_ActiveToDate"

    ''' <summary>
    ''' .Contact ID_ActiveToDate
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Contact1ID_ActiveToDate As Date?
        Get
            ' In the designer a fixed text literal is returned and converted by VB to the nullable
            ' Date, so bound controls get a value without touching Contact1ID_ContactLK.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional access yields Nothing when no linked contact is loaded. The
            ' result is then a Date? with no value, and no exception is thrown.
            Return Contact1ID_ContactLK?.ActiveToDate
        End Get
    End Property

    ''' <summary>
    ''' Stays an empty string when the date has no value, so a missing active-to date shows as blank
    ''' rather than being passed to String.Format.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ActiveToDate_Formatted As String
        Get
            Dim retValue As String = ""
            ' Only when the user hook declines does the HasValue guard below decide between blank
            ' text and the culture-formatted date.
            If Not UserGetFormattedValue("Contact1ID_ActiveToDate", retValue) Then
                If Contact1ID_ActiveToDate.HasValue Then
                    retValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ActiveToDate)
                End If
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ActiveToDate_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_ActiveToDate", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the created-date rule: Hide and Show are final, and Notspecified shows the field
    ''' everywhere except Design view mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ActiveToDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' Is Nothing on the Date? tests for a missing value. Any set date, however
                    ' early, keeps the field visible in Design view mode.
                    If Contact1ID_ActiveToDate Is Nothing Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_ContactCategory"

    ''' <summary>
    ''' Personalise ID_ContactCategory
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Contact1ID_ContactCategory As Integer
        Get
            ' The designer gets 0 here, and the null-conditional access falls back to 0 through If
            ' when no contact is loaded.
            If Bootstrapper.IsDesignMode Then Return 0
            ' Callers therefore cannot tell a missing contact from a stored category of 0.
            Return If(Contact1ID_ContactLK?.ContactCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' The fallback maps each listed category to its enumeration member name as fixed English text,
    ''' not a translated string. A number matching none of the listed members yields an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_Formatted As String
        Get
            Dim retValue As String = ""
            If Not UserGetFormattedValue("Contact1ID_ContactCategory", retValue) Then
                ' Each Case returns directly out of the property, so on this path retValue is
                ' never assigned. Only the user-hook path reaches the final Return.
                Select Case Contact1ID_ContactCategory
                    Case XperiosEnums.ContactCategoryEnum.None : Return "None"
                    Case XperiosEnums.ContactCategoryEnum.User : Return "User"
                    Case XperiosEnums.ContactCategoryEnum.XperiosTeacher : Return "XperiosTeacher"
                    Case XperiosEnums.ContactCategoryEnum.Prospect : Return "Prospect"
                    Case XperiosEnums.ContactCategoryEnum.Centre : Return "Centre"
                    Case XperiosEnums.ContactCategoryEnum.Repairer : Return "Repairer"
                    Case XperiosEnums.ContactCategoryEnum.Debtor : Return "Debtor"
                    Case XperiosEnums.ContactCategoryEnum.ParentGuardian : Return "ParentGuardian"
                    Case XperiosEnums.ContactCategoryEnum.Teacher : Return "Teacher"
                    Case XperiosEnums.ContactCategoryEnum.XperiosCustomer : Return "XperiosCustomer"
                    Case XperiosEnums.ContactCategoryEnum.Creditor : Return "Creditor"
                    Case XperiosEnums.ContactCategoryEnum.Pupil : Return "Pupil"
                    Case XperiosEnums.ContactCategoryEnum.Booker : Return "Booker"
                    Case XperiosEnums.ContactCategoryEnum.School : Return "School"
                    Case XperiosEnums.ContactCategoryEnum.XperiosUser : Return "XperiosUser"
                    ' Any category value outside the listed members, including combinations if the
                    ' enumeration allows them, falls here and shows as blank.
                    Case Else : Return ""
                End Select
            End If
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' The label key uses the same "Contact1ID_ContactCategory" string as the format and visibility
    ''' hooks, so one override name covers all three.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_ContactCategory", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' In Design view mode the emptiness test is a numeric 0, the same value produced when no
    ''' contact is loaded.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' A category of 0 hides the field in Design view mode even if 0 corresponds to
                    ' a listed member, because the test compares the number, not a member.
                    If Contact1ID_ContactCategory = 0 Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each per-category visibility below uses the key "Contact1ID_ContactCategory_" plus the
    ''' member name. With Notspecified it shows in every view mode, so only a Hide result or an
    ''' unrecognised result hides it.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_None")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                ' There is no value test here, because these flags describe an option of the
                ' category field rather than a stored value of their own.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern: the key suffix "User" matches the text the formatted category returns for that
    ''' member.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_User_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_User")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix is the enumeration member name, not a translated label, so it stays the same
    ''' across UI languages.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_XperiosTeacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Prospect")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Show result makes this option visible even when the category field itself is hidden, since
    ''' the two keys are checked independently.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Centre")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Repairer")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The string key must stay in step with the member name by hand, because the compiler does not
    ''' link the literal to the enumeration.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the value-bearing fields, the outcome does not depend on ViewMode, so the designer
    ''' and live views behave alike for this option.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_ParentGuardian")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Teacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_XperiosCustomer")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Creditor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Pupil option follows the same rule; only an explicit Hide from UserCodeCheckVisibility,
    ''' or an unrecognised result, removes it.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Pupil")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_Booker")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_School")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the last per-category flag, and it covers the final member in the formatted-category
    ''' list, XperiosUser.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ContactCategory_XperiosUser")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_Notes"

    ''' <summary>
    ''' .Contact ID_Notes
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Contact1ID_Notes As String
        Get
            ' The designer sees fixed text. At runtime the value is Nothing when no contact is
            ' loaded, not an empty string.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return Contact1ID_ContactLK?.Notes
        End Get
    End Property

    ''' <summary>
    ''' The label comes from a user override first and otherwise from language text under the
    ''' "Notes" key, with "Notes" as the default wording.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Notes_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_Notes", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Notes")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' In VB, = "" treats Nothing as equal to an empty string. In Design view mode
                    ' this hides the field both for blank notes and when no contact is loaded.
                    If Contact1ID_Notes = "" Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_ZendevioContactID"

    ''' <summary>
    ''' .Contact ID_ZendevioContactID
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Contact1ID_ZendevioContactID As Guid?
        Get
            ' In the designer a Guid is parsed from a fixed literal, which gives the nullable
            ' result a value without reading Contact1ID_ContactLK.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when no linked contact is loaded, and otherwise whatever nullable
            ' Guid the contact holds.
            Return Contact1ID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ZendevioContactID_Label As String
        Get
            Dim retValue As String = ""
            ' A user label for this key replaces the translated text, which falls back to
            ' "Zendevio Contact ID".
            If Not UserGetLabelDsc("Contact1ID_ZendevioContactID", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ZendevioContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' Is Nothing tests only for a missing Guid. Any Guid that is present counts as
                    ' a value, whatever its digits.
                    If Contact1ID_ZendevioContactID Is Nothing Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_BusinessType"

    ''' <summary>
    ''' .Contact ID_BusinessType
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Contact1ID_BusinessType As Guid?
        Get
            ' Design-mode value and null handling match the Zendevio identifier above; only the
            ' contact field read differs.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Contact1ID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BusinessType_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_BusinessType", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show are final. With Notspecified, only Design view mode tests for a missing value.
    ''' </summary>
    Public ReadOnly Property Contact1ID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_BusinessType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' Only a missing business type hides the field, and only in Design view mode.
                    If Contact1ID_BusinessType Is Nothing Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_Longitude"

    ''' <summary>
    ''' .Contact ID_Longitude
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Contact1ID_Longitude As Single
        Get
            ' The designer gets 1, which VB widens from the integer literal to Single.
            If Bootstrapper.IsDesignMode Then Return 1
            ' When no contact is loaded the result is 0.0F, so a missing contact and a stored zero
            ' coordinate are indistinguishable.
            Return If(Contact1ID_ContactLK?.Longitude, 0.0F)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Longitude_Formatted As String
        Get
            Dim retValue As String = ""
            If Not UserGetFormattedValue("Contact1ID_Longitude", retValue) Then
                ' String.Format without a provider uses the current formatting culture, not the UI
                ' culture used by the date fields. For example, 1.5 prints as "1.5" or "1,5"
                ' depending on that culture's decimal separator.
                retValue = String.Format("{0}", Contact1ID_Longitude)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Longitude_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_Longitude", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Longitude")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' An exact 0 counts as empty. In Design view mode a contact on the zero
                    ' meridian is hidden just like one with no contact loaded.
                    If Contact1ID_Longitude = 0 Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_Latitude"

    ''' <summary>
    ''' .Contact ID_Latitude
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Contact1ID_Latitude As Single
        Get
            ' Like longitude, the designer gets 1 and a missing contact falls back to 0.0F.
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Contact1ID_ContactLK?.Latitude, 0.0F)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Formatted As String
        Get
            Dim retValue As String = ""
            If Not UserGetFormattedValue("Contact1ID_Latitude", retValue) Then
                ' Same culture-dependent formatting as longitude, with no fixed number of decimal
                ' places.
                retValue = String.Format("{0}", Contact1ID_Latitude)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_Latitude", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Latitude")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' A latitude of exactly 0 (the equator) hides the field in Design view mode,
                    ' the same as a missing contact.
                    If Contact1ID_Latitude = 0 Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_BlockAllCommunication"

    ''' <summary>
    ''' .Contact ID_BlockAllCommunication
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Contact1ID_BlockAllCommunication As Boolean
        Get
            ' Both the designer and a missing contact read as False, so no loaded contact looks
            ' the same as communication not being blocked.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Contact1ID_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BlockAllCommunication_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_BlockAllCommunication", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_BlockAllCommunication")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified both paths return True, so the field shows in every view
                    ' mode. A Boolean has no empty state for a Design-mode value test.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then Return True

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_Tags"

    ''' <summary>
    ''' Personalise ID_Tags
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Contact1ID_Tags As String
        Get
            ' The designer sees fixed text. At runtime a missing contact gives Nothing.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return Contact1ID_ContactLK?.Tags

        End Get
    End Property

    Public ReadOnly Property Contact1ID_Tags_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_Tags", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Tags")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' As with notes, = "" also matches Nothing, so untagged contacts and a missing
                    ' contact both hide the field in Design view mode.
                    If Contact1ID_Tags = "" Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_Archive"

    ''' <summary>
    ''' Supplies only a label and a visibility flag for the "Contact1ID_Archive" key; the label
    ''' follows the same user-first, language-fallback order.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Archive_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_Archive", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the Boolean fields, Notspecified shows the field in every view mode
                    ' because both paths return True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then Return True

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_AnonymisedDate"

    ''' <summary>
    ''' Personalise ID_AnonymisedDate
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Contact1ID_AnonymisedDate As Date?
        Get
            ' The designer gets a fixed text literal converted to Date, as with the active-to
            ' date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The result has no value when the contact is missing or was never anonymised; the
            ' getter does not distinguish the two.
            Return Contact1ID_ContactLK?.AnonymisedDate
        End Get
    End Property

    ''' <summary>
    ''' A date with no value leaves the text blank. Otherwise the UI-culture day-month-year format
    ''' is used, unless the user hook supplies its own text.
    ''' </summary>
    Public ReadOnly Property Contact1ID_AnonymisedDate_Formatted As String
        Get
            Dim retValue As String = ""
            If Not UserGetFormattedValue("Contact1ID_AnonymisedDate", retValue) Then
                If Contact1ID_AnonymisedDate.HasValue Then
                    retValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_AnonymisedDate)
                End If
            End If

            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AnonymisedDate_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_AnonymisedDate", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_AnonymisedDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then Return True
                    ' In Design view mode, a contact never anonymised (or not loaded) hides the
                    ' field.
                    If Contact1ID_AnonymisedDate Is Nothing Then Return False

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_UserArchive"

    ''' <summary>
    ''' Personalise ID_UserArchive
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Contact1ID_UserArchive As Boolean
        Get
            ' Unlike the tblContact fields, the VSEditor table argument here is an empty string.
            ' The value still comes from the linked contact, with False as the default.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Contact1ID_ContactLK?.UserArchive, False)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_UserArchive_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_UserArchive", retValue) Then
                ' Language key "UserArchive", with "User Archive" as the default wording when no
                ' user label is set.
                retValue = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_UserArchive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode under Notspecified, matching the other Boolean
                    ' flags in this file.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then Return True

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_DebtorArchive"

    ''' <summary>
    ''' Personalise ID_DebtorArchive
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Contact1ID_DebtorArchive As Boolean
        Get
            ' The designer and a missing contact both give False, the same default as the other
            ' archive flags.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Contact1ID_ContactLK?.DebtorArchive, False)
        End Get
    End Property

    Public ReadOnly Property Contact1ID_DebtorArchive_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc("Contact1ID_DebtorArchive", retValue) Then
                retValue = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property Contact1ID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_DebtorArchive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility follows the same always-shown rule under Notspecified. Only Hide
                    ' or an unrecognised result hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then Return True

                    Return True

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact ID_SchoolArchive"

    ''' <summary>
    ''' Personalise ID_SchoolArchive
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Contact1ID_SchoolArchive As Boolean
        Get
            ' Follows the same pattern as the other archive flags: the designer and a missing
            ' contact both read as False.
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Contact1ID_ContactLK?.SchoolArchive, False)
        End Get
    End Property
#End Region

#End Region
End Class
