' Exposes read-only display properties for the contact reached through Contact2ID_ContactLK, with
' one group of properties per tblContact column. Each column gets a value getter and a caption
' getter, most also get a visibility getter, and the two date columns also get a formatted-text
' getter. Values are read with the null-conditional operator, so a missing contact gives Nothing
' or a typed default, while design mode returns fixed sample values instead. Captions, formatting
' and visibility each ask a per-field user hook first, keyed by strings such as
' "Contact2ID_Email". Only when the hook declines do they fall back to text lookup, a fixed format
' or ViewMode rules, and nothing is cached, so every read runs these calls again.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports System.ComponentModel.DataAnnotations

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Table: tblContact"

#Region "Field: 'MiddleName'"
    ''' <summary>
    ''' Visibility is resolved in two steps: the user hook can force Hide or Show, and only
    ''' UseDefault applies the built-in rule. Any other enum value hides the field. The key string
    ''' is written out by hand, so renaming the property does not change the key the hook receives.
    ''' </summary>
    Public ReadOnly Property Contact2ID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Default rule: outside View mode the field always shows, whatever it holds.
                    ' In View mode it shows only when it has text. In VB a Nothing string compares
                    ' equal to "", so a null column counts as empty here.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_MiddleName <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'LastName'"
    ''' <summary>
    ''' The VSEditor attribute carries the table, the column and its MaxLength of 30 as metadata.
    ''' The getter neither checks nor truncates the length, and with no setter the property is
    ''' display-only.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property Contact2ID_LastName As String
        Get
            ' Design mode returns a fixed placeholder so a designer has text to lay out. Otherwise
            ' ?. yields Nothing when Contact2ID_ContactLK is Nothing, instead of throwing.
            Return If(Bootstrapper.isDesignMode, "(LastName Value)", Contact2ID_ContactLK?.LastName)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_LastName_Label As String
        Get
            ' strValue starts empty and is passed to UserGetLabelDsc. When that hook returns True,
            ' whatever strValue then holds becomes the caption.
            Dim strValue As String = ""
            ' When the hook returns False, GetTextString is asked with the bare column name as key
            ' and an English caption as fallback, e.g. key "LastName" with "Last Name". The hook
            ' key carries the Contact2ID_ prefix, but the text key does not.
            If Not UserGetLabelDsc("Contact2ID_LastName", strValue) Then strValue = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Same two-step decision as the other visibility getters. The hook result is fetched once per
    ''' read and drives a single Select Case.
    ''' </summary>
    Public ReadOnly Property Contact2ID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Worked example: with ViewMode = View and no linked contact, the first test
                    ' is False and Nothing <> "" is also False, so the result is False. In any
                    ' other ViewMode the first test alone makes it True.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_LastName <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'KnownAs'"
    ''' <summary>
    ''' The limit here is 100 characters, and it is carried only as attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)> _
    Public ReadOnly Property Contact2ID_KnownAs As String
        Get
            ' The placeholder embeds the column name, so each field shows distinct design-time
            ' text.
            Return If(Bootstrapper.isDesignMode, "(KnownAs Value)", Contact2ID_ContactLK?.KnownAs)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_KnownAs_Label As String
        Get
            Dim strValue As String = ""
            ' The fallback caption differs from the key only by spacing ("KnownAs" becomes "Known
            ' As"), so the text lookup can supply another wording.
            If Not UserGetLabelDsc("Contact2ID_KnownAs", strValue) Then strValue = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_KnownAs <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'Email'"
    ''' <summary>
    ''' Email and WorkEmail read separate columns of the same contact.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property Contact2ID_Email As String
        Get
            ' The address is returned exactly as the contact holds it; nothing here checks its
            ' form.
            Return If(Bootstrapper.isDesignMode, "(Email Value)", Contact2ID_ContactLK?.Email)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Email_Label As String
        Get
            Dim strValue As String = ""
            ' Key and fallback text are both "Email", so a failed lookup still gives a sensible
            ' caption.
            If Not UserGetLabelDsc("Contact2ID_Email", strValue) Then strValue = EnsembleViewModel.GetTextString("Email", "Email")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' With a blank email in View mode the field hides, but it stays visible in any
                    ' other mode so it can be filled in.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_Email <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'WorkEmail'"
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> _
    Public ReadOnly Property Contact2ID_WorkEmail As String
        Get
            ' Reads WorkEmail from the same looked-up contact as Email, so both become Nothing
            ' together when no contact is linked.
            Return If(Bootstrapper.isDesignMode, "(WorkEmail Value)", Contact2ID_ContactLK?.WorkEmail)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_WorkEmail_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_WorkEmail", strValue) Then strValue = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_WorkEmail <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'WebSiteURL'"
    ''' <summary>
    ''' MaxLength is 256, the largest single-line limit in this group.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)> _
    Public ReadOnly Property Contact2ID_WebSiteURL As String
        Get
            ' The URL is passed through as a plain string, with no parsing or link handling.
            Return If(Bootstrapper.isDesignMode, "(WebSiteURL Value)", Contact2ID_ContactLK?.WebSiteURL)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_WebSiteURL_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_WebSiteURL", strValue) Then strValue = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_WebSiteURL <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'LandLine1'"
    ''' <summary>
    ''' The four phone columns each allow 20 characters in their metadata.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
    Public ReadOnly Property Contact2ID_LandLine1 As String
        Get
            ' Phone values are returned as stored, with no formatting step like the one the date
            ' columns have.
            Return If(Bootstrapper.isDesignMode, "(LandLine1 Value)", Contact2ID_ContactLK?.LandLine1)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_LandLine1_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_LandLine1", strValue) Then strValue = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' An empty phone number hides the row in View mode, so a contact with only a
                    ' mobile shows no empty land-line rows.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_LandLine1 <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'LandLine2'"
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)> _
    Public ReadOnly Property Contact2ID_LandLine2 As String
        Get
            ' Second land line, read independently of the first; either can be Nothing while the
            ' other has a value.
            Return If(Bootstrapper.isDesignMode, "(LandLine2 Value)", Contact2ID_ContactLK?.LandLine2)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_LandLine2_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_LandLine2", strValue) Then strValue = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_LandLine2 <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'Mobile1'"
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public ReadOnly Property Contact2ID_Mobile1 As String
        Get
            ' Returns Nothing both when no contact is linked and when the column itself is null;
            ' callers cannot tell these cases apart.
            Return If(Bootstrapper.isDesignMode, "(Mobile1 Value)", Contact2ID_ContactLK?.Mobile1)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Mobile1_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_Mobile1", strValue) Then strValue = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_Mobile1 <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'Mobile2'"
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)> _
    Public ReadOnly Property Contact2ID_Mobile2 As String
        Get
            ' Same lookup as Mobile1, against its own column.
            Return If(Bootstrapper.isDesignMode, "(Mobile2 Value)", Contact2ID_ContactLK?.Mobile2)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Mobile2_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_Mobile2", strValue) Then strValue = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_Mobile2 <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'AddressLine1'"
    ''' <summary>
    ''' The address columns (lines, town and county) share a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
    Public ReadOnly Property Contact2ID_AddressLine1 As String
        Get
            ' Each address part is a separate property, so the parts are never joined into one
            ' address string here.
            Return If(Bootstrapper.isDesignMode, "(AddressLine1 Value)", Contact2ID_ContactLK?.AddressLine1)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_AddressLine1_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_AddressLine1", strValue) Then strValue = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_AddressLine1 <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'AddressLine2'"
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
    Public ReadOnly Property Contact2ID_AddressLine2 As String
        Get
            ' When no contact is linked, every address getter returns Nothing together.
            Return If(Bootstrapper.isDesignMode, "(AddressLine2 Value)", Contact2ID_ContactLK?.AddressLine2)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_AddressLine2_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_AddressLine2", strValue) Then strValue = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_AddressLine2 <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'Town'"
    <VSEditor("tblContact", "Town", MaxLength:=50)> _
    Public ReadOnly Property Contact2ID_Town As String
        Get
            ' The town value comes from the same contact as the address lines, read fresh on each
            ' access.
            Return If(Bootstrapper.isDesignMode, "(Town Value)", Contact2ID_ContactLK?.Town)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Town_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_Town", strValue) Then strValue = EnsembleViewModel.GetTextString("Town", "Town")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_Town <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'County'"
    <VSEditor("tblContact", "County", MaxLength:=50)> _
    Public ReadOnly Property Contact2ID_County As String
        Get
            ' County follows the same pass-through pattern, with no lookup against a list of
            ' counties.
            Return If(Bootstrapper.isDesignMode, "(County Value)", Contact2ID_ContactLK?.County)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_County_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_County", strValue) Then strValue = EnsembleViewModel.GetTextString("County", "County")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_County <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'PostCode'"
    ''' <summary>
    ''' PostCode allows 10 characters in its metadata.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
    Public ReadOnly Property Contact2ID_PostCode As String
        Get
            ' The postcode is returned unnormalised; spacing and case stay as stored.
            Return If(Bootstrapper.isDesignMode, "(PostCode Value)", Contact2ID_ContactLK?.PostCode)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_PostCode_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_PostCode", strValue) Then strValue = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_PostCode <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'CountryCode'"
    ''' <summary>
    ''' CountryCode is limited to 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)> _
    Public ReadOnly Property Contact2ID_CountryCode As String
        Get
            ' The code is shown as raw text and is not turned into a country name here.
            Return If(Bootstrapper.isDesignMode, "(CountryCode Value)", Contact2ID_ContactLK?.CountryCode)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_CountryCode_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_CountryCode", strValue) Then strValue = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A blank code in View mode hides the field, the same as for the other text
                    ' columns.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_CountryCode <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'CreatedDate'"
    ''' <summary>
    ''' Unlike ActiveToDate, this property is a plain Date, so a missing value cannot be told apart
    ''' from Date.MinValue.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")> _
    Public ReadOnly Property Contact2ID_CreatedDate As Date
        Get
            ' If(x, Date.MinValue) turns the Nothing from a missing contact into Date.MinValue,
            ' because the property type cannot hold Nothing. In design mode, CDate parses a fixed
            ' text under the current culture.
            Return If(Bootstrapper.isDesignMode, CDate("01-Jan-2000"), If(Contact2ID_ContactLK?.CreatedDate, Date.MinValue))
        End Get
    End Property
    ''' <summary>
    ''' The hook can supply the whole text. Only when it returns False is the fixed pattern used.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CreatedDate_Formatted As String
        Get
            Dim strValue As String = ""
            ' The fallback pattern is a two-digit day, an abbreviated month name and a two-digit
            ' year, formatted with the UI culture so the month name follows the user's language.
            ' Date.MinValue is formatted like any other date rather than left blank.
            If Not UserGetFormattedValue("Contact2ID_CreatedDate", strValue) Then strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_CreatedDate)
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_CreatedDate_Label As String
        Get
            Dim strValue As String = ""
            ' Same hook-then-lookup caption scheme, keyed "Contact2ID_CreatedDate" for the hook
            ' and "CreatedDate" for the text lookup.
            If Not UserGetLabelDsc("Contact2ID_CreatedDate", strValue) Then strValue = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Nothing for a Date is its default, Date.MinValue, which is exactly what the
                    ' getter returns for a missing contact. So in View mode, a contact with no
                    ' created date hides the field.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_CreatedDate <> Nothing)
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'ActiveToDate'"
    ''' <summary>
    ''' Typed Date?, so "no date" survives as Nothing instead of becoming a placeholder date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")> _
    Public ReadOnly Property Contact2ID_ActiveToDate As Date?
        Get
            ' A missing contact or a null column stays Nothing, while design mode supplies a
            ' parsed sample date.
            Return If(Bootstrapper.isDesignMode, CDate("01-Jan-2000"), Contact2ID_ContactLK?.ActiveToDate)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ActiveToDate_Formatted As String
        Get
            Dim strValue As String = ""
            ' The hook gets the first say here too; the nested test runs only when it returns
            ' False.
            If Not UserGetFormattedValue("Contact2ID_ActiveToDate", strValue) Then
                ' Only a date that is present is formatted. Otherwise the empty starting strValue
                ' is returned, so no placeholder date ever appears as text.
                If Contact2ID_ActiveToDate.HasValue Then
                    ' Same day, month and year pattern and UI culture as CreatedDate, so both
                    ' dates look alike on screen.
                    strValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_ActiveToDate)
                End If
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ActiveToDate_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_ActiveToDate", strValue) Then strValue = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' HasValue replaces the empty-text test, so in View mode the field shows
                    ' exactly when a date is present.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse Contact2ID_ActiveToDate.HasValue
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'ContactCategory'"
    ''' <summary>
    ''' Integer column with no MaxLength in its metadata.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")> _
    Public ReadOnly Property Contact2ID_ContactCategory As Integer
        Get
            ' A missing contact becomes 0 through If(..., 0), and design mode shows 1.
            Return If(Bootstrapper.isDesignMode, CInt(1), If(Contact2ID_ContactLK?.ContactCategory, 0))
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Label As String
        Get
            Dim strValue As String = ""
            ' Caption key "ContactCategory", with fallback "Contact Category".
            If Not UserGetLabelDsc("Contact2ID_ContactCategory", strValue) Then strValue = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Zero stands for "no category" in this rule. In View mode, category 3 shows,
                    ' while category 0 and a missing contact are both hidden.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_ContactCategory <> 0)
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'Notes'"
    ''' <summary>
    ''' MaxLength is 10000, far above the other text columns, and it is carried only as attribute
    ''' metadata.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)> _
    Public ReadOnly Property Contact2ID_Notes As String
        Get
            ' The full notes text is returned unchanged, with no truncation for display.
            Return If(Bootstrapper.isDesignMode, "(Notes Value)", Contact2ID_ContactLK?.Notes)
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Notes_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Contact2ID_Notes", strValue) Then strValue = EnsembleViewModel.GetTextString("Notes", "Notes")
            Return strValue
        End Get
    End Property
    Public ReadOnly Property Contact2ID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Empty or Nothing notes hide the field in View mode, as with the other text
                    ' columns.
                    Return (ViewMode <> TortenixCoreEnums.ViewModeEnum.View) OrElse (Contact2ID_Notes <> "")
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Field: 'ZendevioContactID'"
    ''' <summary>
    ''' The only Guid-typed column in this group.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> _
    Public ReadOnly Property Contact2ID_ZendevioContactID As Guid?
        Get
            ' The contact's ZendevioContactID is passed through as a nullable Guid. When no
            ' contact is linked or the column is null, the result is Nothing.
            Return If(Bootstrapper.isDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Contact2ID_ContactLK?.ZendevioContactID)
        End Get
    End Property
    ''' <summary>
    ''' Only a caption getter is paired with this value here; no visibility or formatted getter is
    ''' defined for it in this group.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ZendevioContactID_Label As String
        Get
            Dim strValue As String = ""
            ' Caption fallback is "Zendevio Contact ID", looked up under the key
            ' "ZendevioContactID".
            If Not UserGetLabelDsc("Contact2ID_ZendevioContactID", strValue) Then strValue = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return strValue
        End Get
    End Property
#End Region

#End Region

End Class
