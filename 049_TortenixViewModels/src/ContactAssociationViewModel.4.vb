' Exposes the fields of the contact reached through ChildContactID_ContactLK as read-only
' properties on the association view model, ready for display. Each field has a value getter, a
' label getter and a visibility getter, and the two dates also have a formatted-string getter.
' Value getters return placeholder data in design mode; otherwise they read the contact object and
' return Nothing when there is none. Label and formatted getters first let UserGetLabelDsc or
' UserGetFormattedValue supply the text, then fall back to GetTextString or a fixed date pattern.
' Visibility getters ask UserCodeCheckVisibility and, on its Default answer, hide empty values
' only in Display view mode.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports System.Threading

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Contact Properties "

    ''' <summary>
    ''' Label for the known-as field. When UserGetLabelDsc returns False, GetTextString is called
    ''' with the key "KnownAs" and the default text "Known As", and its result becomes the label.
    ''' When UserGetLabelDsc returns True, the fallback is skipped entirely.
    ''' </summary>
    Public ReadOnly Property ChildContactID_KnownAs_Label As String
        Get
            ' Starts as an empty string and is only overwritten by the fallback on a False result.
            ' On True, whatever the variable holds after the UserGetLabelDsc call is what the
            ' getter returns.
            Dim strDescription As String = ""
            If Not UserGetLabelDsc("ChildContactID_KnownAs", strDescription) Then strDescription = GetTextString("KnownAs", "Known As")
            Return strDescription
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows a three-way rule that every field below repeats. An explicit Hide or Show
    ''' answer wins outright. A Default answer hides the field only when the view is in Display mode
    ''' and the value is empty.
    ''' </summary>
    Public ReadOnly Property ChildContactID_KnownAs_Visible As Boolean
        Get
            ' The answer is keyed by the property's own name, "ChildContactID_KnownAs", so each
            ' field can be overridden separately from the others.
            Select Case UserCodeCheckVisibility("ChildContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' Show is honoured even for an empty value, so an explicit Show displays a blank
                ' known-as field in Display mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Only Display mode hides empty values. Every other ViewMode reaches the Else
                    ' branch and returns True, whatever the value is.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In VB a Nothing string compares equal to "". This test therefore also
                        ' hides the field when there is no linked contact, because the value
                        ' getter then returns Nothing.
                        If ChildContactID_KnownAs = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value not matched above hides the field. An unexpected
                ' answer is never shown by default.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the Email column of tblContact and a maximum length of 100, as its
    ''' arguments state.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ChildContactID_Email As String
        Get
            ' In design mode a fixed placeholder string is returned before
            ' ChildContactID_ContactLK is read at all.
            If Bootstrapper.isDesignMode Then Return "(Email Value)"

            ' ChildContactID_ContactLK is read once into a local, so the null check and the field
            ' read below use the same object.
            Dim obj = Me.ChildContactID_ContactLK
            ' With no linked contact the getter returns Nothing, and the Visible getter then
            ' treats it as empty.
            If obj Is Nothing Then Return Nothing
            Return obj.Email
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Email_Label As String
        Get
            Dim strDescription As String = ""
            ' Same fallback as the other labels, except that the key and the default text are both
            ' "Email".
            If Not UserGetLabelDsc("ChildContactID_Email", strDescription) Then strDescription = GetTextString("Email", "Email")
            Return strDescription
        End Get
    End Property
    ''' <summary>
    ''' Example: in Display mode, with a Default answer, a contact whose Email is "" or Nothing
    ''' gives False. The same contact in any other view mode gives True.
    ''' </summary>
    Public ReadOnly Property ChildContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' This calls the Email getter again, which reads ChildContactID_ContactLK
                        ' afresh rather than reusing an earlier value.
                        If ChildContactID_Email = "" Then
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

    ''' <summary>
    ''' Work email column of tblContact, with the same 100-character limit as Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ChildContactID_WorkEmail As String
        Get
            ' Design-mode placeholder, returned before any contact is looked up.
            If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' No contact gives Nothing, which compares equal to "" in the visibility check.
            If obj Is Nothing Then Return Nothing
            Return obj.WorkEmail
        End Get
    End Property
    Public ReadOnly Property ChildContactID_WorkEmail_Label As String
        Get
            Dim strDescription As String = ""
            ' Falls back to the key "WorkEmail" with the default text "Work Email" when
            ' UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("ChildContactID_WorkEmail", strDescription) Then strDescription = GetTextString("WorkEmail", "Work Email")
            Return strDescription
        End Get
    End Property
    ''' <summary>
    ''' Default answer in Display mode: an empty or missing work email hides the field. Explicit
    ''' Hide or Show answers ignore the value.
    ''' </summary>
    Public ReadOnly Property ChildContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Re-reads the value through the WorkEmail getter, so a missing contact
                        ' counts as empty here.
                        If ChildContactID_WorkEmail = "" Then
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

    ''' <summary>
    ''' The attribute allows up to 256 characters for the web site URL, more than either email
    ''' field.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ChildContactID_WebSiteURL As String
        Get
            ' Placeholder in design mode; the contact lookup is skipped.
            If Bootstrapper.isDesignMode Then Return "(WebSiteURL Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' Returns Nothing rather than an empty string when no contact is linked.
            If obj Is Nothing Then Return Nothing
            Return obj.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property ChildContactID_WebSiteURL_Label As String
        Get
            Dim strDescription As String = ""
            ' The default label text "Web Site URL" is used only when UserGetLabelDsc returns
            ' False.
            If Not UserGetLabelDsc("ChildContactID_WebSiteURL", strDescription) Then strDescription = GetTextString("WebSiteURL", "Web Site URL")
            Return strDescription
        End Get
    End Property
    ''' <summary>
    ''' Same visibility rule as the other text fields, keyed by "ChildContactID_WebSiteURL".
    ''' </summary>
    Public ReadOnly Property ChildContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing and "" both count as empty here. A URL of only spaces is not
                        ' empty and keeps the field visible.
                        If ChildContactID_WebSiteURL = "" Then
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

    ''' <summary>
    ''' The attribute gives the first land line a maximum length of 20; both land lines and both
    ''' mobiles share this limit.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_LandLine1 As String
        Get
            ' Design-mode placeholder text.
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' No contact yields Nothing, which the Visible getter treats as empty.
            If obj Is Nothing Then Return Nothing
            Return obj.LandLine1
        End Get
    End Property
    Public ReadOnly Property ChildContactID_LandLine1_Label As String
        Get
            Dim strDescription As String = ""
            If Not UserGetLabelDsc("ChildContactID_LandLine1", strDescription) Then strDescription = GetTextString("LandLine1", "Land Line 1")
            Return strDescription
        End Get
    End Property
    ''' <summary>
    ''' Example: a Default answer, Display mode and a contact with LandLine1 "" gives False.
    ''' Switching to any other view mode with the same contact gives True.
    ''' </summary>
    Public ReadOnly Property ChildContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If ChildContactID_LandLine1 = "" Then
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

    ''' <summary>
    ''' Second land line, with the same 20-character limit as the first.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_LandLine2 As String
        Get
            ' Placeholder returned in design mode without reading ChildContactID_ContactLK.
            If Bootstrapper.isDesignMode Then Return "(LandLine2 Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' Nothing when no contact is linked.
            If obj Is Nothing Then Return Nothing
            Return obj.LandLine2
        End Get
    End Property
    Public ReadOnly Property ChildContactID_LandLine2_Label As String
        Get
            Dim strDescription As String = ""
            If Not UserGetLabelDsc("ChildContactID_LandLine2", strDescription) Then strDescription = GetTextString("LandLine2", "Land Line 2")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An absent contact and an empty number both hide the field in Display
                        ' mode under a Default answer.
                        If ChildContactID_LandLine2 = "" Then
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

    ''' <summary>
    ''' First mobile number column, limited to 20 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_Mobile1 As String
        Get
            ' Design-mode placeholder.
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' No contact gives Nothing, which counts as empty below.
            If obj Is Nothing Then Return Nothing
            Return obj.Mobile1
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Mobile1_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "Mobile1" with the default text "Mobile 1".
            If Not UserGetLabelDsc("ChildContactID_Mobile1", strDescription) Then strDescription = GetTextString("Mobile1", "Mobile 1")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Mobile1_Visible As Boolean
        Get
            ' An explicit Hide from UserCodeCheckVisibility hides the field even when a number is
            ' present.
            Select Case UserCodeCheckVisibility("ChildContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If ChildContactID_Mobile1 = "" Then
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

    ''' <summary>
    ''' Second mobile number column, with the same 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_Mobile2 As String
        Get
            ' Placeholder returned in design mode.
            If Bootstrapper.isDesignMode Then Return "(Mobile2 Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' Returns Nothing with no linked contact.
            If obj Is Nothing Then Return Nothing
            Return obj.Mobile2
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Mobile2_Label As String
        Get
            Dim strDescription As String = ""
            ' The default label "Mobile 2" is used only when UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("ChildContactID_Mobile2", strDescription) Then strDescription = GetTextString("Mobile2", "Mobile 2")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Empty or missing values hide the field only in Display mode with a
                        ' Default answer.
                        If ChildContactID_Mobile2 = "" Then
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

    ''' <summary>
    ''' Both address lines and the town and county share a 50-character limit in their attributes.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_AddressLine1 As String
        Get
            ' Design-mode placeholder; no contact lookup takes place.
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' Nothing when no contact is linked.
            If obj Is Nothing Then Return Nothing
            Return obj.AddressLine1
        End Get
    End Property
    Public ReadOnly Property ChildContactID_AddressLine1_Label As String
        Get
            Dim strDescription As String = ""
            If Not UserGetLabelDsc("ChildContactID_AddressLine1", strDescription) Then strDescription = GetTextString("AddressLine1", "Address Line 1")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' "" and Nothing both hide the field here.
                        If ChildContactID_AddressLine1 = "" Then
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

    ''' <summary>
    ''' Second address line, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_AddressLine2 As String
        Get
            ' Placeholder in design mode.
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' No contact gives Nothing.
            If obj Is Nothing Then Return Nothing
            Return obj.AddressLine2
        End Get
    End Property
    Public ReadOnly Property ChildContactID_AddressLine2_Label As String
        Get
            Dim strDescription As String = ""
            If Not UserGetLabelDsc("ChildContactID_AddressLine2", strDescription) Then strDescription = GetTextString("AddressLine2", "Address Line 2")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode with a Default answer, an empty second address line is
                        ' hidden while a filled first line can still show. Each field is decided
                        ' on its own.
                        If ChildContactID_AddressLine2 = "" Then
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

    ''' <summary>
    ''' Town column, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_Town As String
        Get
            ' Design-mode placeholder.
            If Bootstrapper.isDesignMode Then Return "(Town Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' Returns Nothing with no linked contact.
            If obj Is Nothing Then Return Nothing
            Return obj.Town
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Town_Label As String
        Get
            Dim strDescription As String = ""
            ' Key and default text are both "Town".
            If Not UserGetLabelDsc("ChildContactID_Town", strDescription) Then strDescription = GetTextString("Town", "Town")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty town hides the field only in Display mode.
                        If ChildContactID_Town = "" Then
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

    ''' <summary>
    ''' County column, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_County As String
        Get
            ' Placeholder in design mode.
            If Bootstrapper.isDesignMode Then Return "(County Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' Nothing when there is no contact.
            If obj Is Nothing Then Return Nothing
            Return obj.County
        End Get
    End Property
    Public ReadOnly Property ChildContactID_County_Label As String
        Get
            Dim strDescription As String = ""
            ' Key and default text are both "County".
            If Not UserGetLabelDsc("ChildContactID_County", strDescription) Then strDescription = GetTextString("County", "County")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty or missing county hides the field in Display mode under a
                        ' Default answer.
                        If ChildContactID_County = "" Then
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

    ''' <summary>
    ''' Post code column, limited to 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ChildContactID_PostCode As String
        Get
            ' Design-mode placeholder, returned before the contact lookup.
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' No contact gives Nothing.
            If obj Is Nothing Then Return Nothing
            Return obj.PostCode
        End Get
    End Property
    Public ReadOnly Property ChildContactID_PostCode_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "PostCode" with the default text "Post Code".
            If Not UserGetLabelDsc("ChildContactID_PostCode", strDescription) Then strDescription = GetTextString("PostCode", "Post Code")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing and "" both hide the field here.
                        If ChildContactID_PostCode = "" Then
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

    ''' <summary>
    ''' Country code column, limited to 3 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ChildContactID_CountryCode As String
        Get
            ' Design-mode placeholder text.
            If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' Returns Nothing with no contact.
            If obj Is Nothing Then Return Nothing
            Return obj.CountryCode
        End Get
    End Property
    Public ReadOnly Property ChildContactID_CountryCode_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "CountryCode" with the default text "Country Code".
            If Not UserGetLabelDsc("ChildContactID_CountryCode", strDescription) Then strDescription = GetTextString("CountryCode", "Country Code")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty or missing country code hides the field in Display mode.
                        If ChildContactID_CountryCode = "" Then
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

    ''' <summary>
    ''' Created date column of tblContact; no length is given because the value is a Date, not text.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ChildContactID_CreatedDate As Date
        Get
            ' The placeholder is a String returned from a Date property, so VB's implicit
            ' conversion turns it into a Date on return.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

            Dim obj = Me.ChildContactID_ContactLK
            ' Date is a value type, so Return Nothing here yields the default Date value, not a
            ' null.
            If obj Is Nothing Then Return Nothing
            Return obj.CreatedDate
        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue returns False, the date is formatted in the current UI culture as
    ''' a two-digit day, the culture's abbreviated month name and a two-digit year, joined by
    ''' hyphens.
    ''' </summary>
    Public ReadOnly Property ChildContactID_CreatedDate_Formatted As String
        Get
            Dim strValue As String = ""
            ' There is no null check because a Date cannot be Nothing. With no linked contact, the
            ' default Date value is the one that gets formatted.
            If Not UserGetFormattedValue("ChildContactID_CreatedDate", strValue) Then strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChildContactID_CreatedDate)
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ChildContactID_CreatedDate_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "CreatedDate" with the default text "Created Date".
            If Not UserGetLabelDsc("ChildContactID_CreatedDate", strDescription) Then strDescription = GetTextString("CreatedDate", "Created Date")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Comparing a Date with Nothing compares it with the default Date value. A
                        ' missing contact, which returns that default, therefore hides the field
                        ' in Display mode, and so does a stored value equal to the default.
                        If ChildContactID_CreatedDate = Nothing Then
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

    ''' <summary>
    ''' Active-to date column; unlike the created date it is a Nullable, so "no date" is a distinct
    ''' state.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ChildContactID_ActiveToDate As Nullable(Of Date)
        Get
            ' The placeholder string is converted to a Date and wrapped, so in design mode the
            ' Nullable has a value.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

            Dim obj = Me.ChildContactID_ContactLK
            ' Return Nothing here gives a Nullable without a value, unlike the default date that
            ' CreatedDate returns.
            If obj Is Nothing Then Return Nothing
            Return obj.ActiveToDate
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ActiveToDate_Formatted As String
        Get
            Dim strValue As String = ""
            ' An override from UserGetFormattedValue wins. Without one, the date is formatted as
            ' dd-MMM-yy only when present, so a missing date leaves the empty string the variable
            ' started with.
            If Not UserGetFormattedValue("ChildContactID_ActiveToDate", strValue) Then If ChildContactID_ActiveToDate IsNot Nothing Then strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChildContactID_ActiveToDate)
            Return strValue
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ActiveToDate_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "ActiveToDate" with the default text "Active To Date".
            If Not UserGetLabelDsc("ChildContactID_ActiveToDate", strDescription) Then strDescription = GetTextString("ActiveToDate", "Active To Date")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Is Nothing tests whether the Nullable has a value. Only a missing date
                        ' hides the field, never any particular date.
                        If ChildContactID_ActiveToDate Is Nothing Then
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

    ''' <summary>
    ''' Contact category column, held as an Integer.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ChildContactID_ContactCategory As Integer
        Get
            ' The design-mode placeholder is 1. Because the visibility check treats 0 as empty,
            ' the placeholder keeps the field shown.
            If Bootstrapper.isDesignMode Then Return 1

            Dim obj = Me.ChildContactID_ContactLK
            ' In an Integer getter, Return Nothing returns 0.
            If obj Is Nothing Then Return Nothing
            Return obj.ContactCategory
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ContactCategory_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "ContactCategory" with the default text "Contact Category".
            If Not UserGetLabelDsc("ChildContactID_ContactCategory", strDescription) Then strDescription = GetTextString("ContactCategory", "Contact Category")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' For an Integer, = Nothing compares with 0. A category of 0 and a missing
                        ' contact both hide the field in Display mode and cannot be told apart
                        ' here.
                        If ChildContactID_ContactCategory = Nothing Then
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

    ''' <summary>
    ''' Notes column, with the largest limit in this set at 10000 characters.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ChildContactID_Notes As String
        Get
            ' Design-mode placeholder.
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"

            Dim obj = Me.ChildContactID_ContactLK
            ' No contact gives Nothing, which counts as empty below.
            If obj Is Nothing Then Return Nothing
            Return obj.Notes
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Notes_Label As String
        Get
            Dim strDescription As String = ""
            ' Key and default text are both "Notes".
            If Not UserGetLabelDsc("ChildContactID_Notes", strDescription) Then strDescription = GetTextString("Notes", "Notes")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Empty or missing notes hide the field only in Display mode with a
                        ' Default answer.
                        If ChildContactID_Notes = "" Then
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

    ''' <summary>
    ''' Nullable Guid column of tblContact.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ChildContactID_ZendevioContactID As Nullable(Of Guid)
        Get
            ' Guid.Parse is given well-formed text here, so this design-mode branch does not
            ' throw.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim obj = Me.ChildContactID_ContactLK
            ' Nothing gives a Nullable(Of Guid) without a value, which the Visible getter's Is
            ' Nothing test detects.
            If obj Is Nothing Then Return Nothing
            Return obj.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ZendevioContactID_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "ZendevioContactID" with the default text "Zendevio Contact ID".
            If Not UserGetLabelDsc("ChildContactID_ZendevioContactID", strDescription) Then strDescription = GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Only a Nullable without a value hides the field. Any Guid that is
                        ' present, whatever its value, keeps it visible.
                        If ChildContactID_ZendevioContactID Is Nothing Then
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

    ''' <summary>
    ''' Business type is stored as a Nullable Guid, not as text.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ChildContactID_BusinessType As Nullable(Of Guid)
        Get
            ' As with ZendevioContactID, the parsed Guid gives the Nullable a value in design
            ' mode.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Read once into a local, like every other value getter here.
            Dim obj = Me.ChildContactID_ContactLK
            ' With no linked contact, the Nullable is returned without a value.
            If obj Is Nothing Then Return Nothing
            Return obj.BusinessType
        End Get
    End Property
    Public ReadOnly Property ChildContactID_BusinessType_Label As String
        Get
            Dim strDescription As String = ""
            ' Fallback key "BusinessType" with the default text "Business Type".
            If Not UserGetLabelDsc("ChildContactID_BusinessType", strDescription) Then strDescription = GetTextString("BusinessType", "Business Type")
            Return strDescription
        End Get
    End Property
    Public ReadOnly Property ChildContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A missing business type hides the field in Display mode under a Default
                        ' answer; any value present shows it.
                        If ChildContactID_BusinessType Is Nothing Then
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

    ''' <summary>
    ''' Longitude column, held as a Single.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ChildContactID_Longitude As Single
        Get
            ' The integer placeholder 1 is widened to Single on return.
            If Bootstrapper.isDesignMode Then Return 1

            Dim obj = Me.ChildContactID_ContactLK
            ' In a Single getter, Return Nothing gives 0, so callers see a missing contact and a
            ' longitude of 0 as the same value.
            If obj Is Nothing Then Return Nothing
            Return obj.Longitude
        End Get
    End Property

#End Region

End Class
