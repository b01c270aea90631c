' Exposes the fields of the booker's contact record as read-only properties that a view can bind
' to, reading each value through Booker_ContactLK. For each field there is usually a value getter,
' a Label getter, a Visible getter and, for dates and coordinates, a Formatted getter. Labels and
' formatted text first ask the user-code hooks UserGetLabelDsc or UserGetFormattedValue and fall
' back to the language table or a default format. Visibility first asks UserCodeCheckVisibility
' and, only when that gives no answer, applies a read-only rule that calls the matching value
' getter. The getters keep no state of their own; each call reads Booker_ContactLK, ViewMode and
' Bootstrapper.IsDesignMode afresh.
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel

#Region "Booker_Mobile1"

    ''' <summary>
    ''' Every Label getter in this file follows this shape: start from an empty string, let the
    ''' user-code hook supply a caption, and replace it with a language-table lookup only when the
    ''' hook returns False. When the hook returns True, whatever it left in lblString is returned as
    ''' it stands.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim lblString = ""
            ' The hook is keyed by the full property-style name with the Booker_ prefix, so a user
            ' override can target this field on this view model only. The language lookup below
            ' uses the bare field name, so its caption can be shared by any view that shows a
            ' Mobile1 field.
            If Not UserGetLabelDsc("Booker_Mobile1", lblString) Then
                ' The lookup gets the bare key and an English default text, and its result becomes
                ' the caption.
                lblString = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return lblString
        End Get
    End Property

    ''' <summary>
    ''' Every Visible getter here uses the same decision table. Hide gives False and Show gives
    ''' True, whatever the data. Notspecified defers to the view mode and the value, and any other
    ''' enum value gives False.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            ' The user-code check comes first, so an explicit Hide or Show always wins over the
            ' read-only emptiness rule below. With Hide, an empty Booker_Mobile1 is never even
            ' read.
            Select Case MyBase.UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in read-only mode does an empty value hide the field, so a read-only
                    ' form does not show captions with blank values next to them.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_Mobile1 = "" Then
                            ' In VB, a string that is Nothing compares equal to "", so the field
                            ' is hidden here both when the stored mobile number is blank and when
                            ' there is no contact at all.
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Outside read-only mode the field is shown whether or not it holds a value.
                    Return True
                ' Reached for any CheckVisibilityEnum value other than the three handled above. It
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_Mobile2"

    ''' <summary>
    ''' Value getters in this file return a fixed sample in design mode, and at run time they read
    ''' the matching member of Booker_ContactLK.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile2 As String
        Get
            ' The design-mode sample is a non-empty string, so in design mode the read-only rule
            ' in Booker_Mobile2_Visible sees a value and shows the field.
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)" 'No Design mode value set in Table tblContact for field Mobile2
            End If
            ' The null-conditional read returns Nothing when Booker_ContactLK is Nothing, rather
            ' than throwing. Booker_Mobile2_Visible then treats that the same as an empty string.
            Return Me.Booker_ContactLK?.Mobile2
        End Get
    End Property


    ''' <summary>
    ''' Same override-then-language lookup as the other Label getters. The language key is "Mobile2"
    ''' with the default text "Mobile 2".
    ''' </summary>
    Public ReadOnly Property Booker_Mobile2_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_Mobile2", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile2_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read-only mode this calls the Booker_Mobile2 getter, so the answer
                    ' depends on Booker_ContactLK at the moment of the call.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_Mobile2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_AddressLine1"

    ''' <summary>
    ''' The string value getters from here on repeat the Mobile2 pattern. Only the field name and
    ''' the declared MaxLength differ; here it is 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)" 'No Design mode value set in Table tblContact for field AddressLine1
            End If
            ' A missing contact gives Nothing here, which the Visible getter below counts as
            ' empty.
            Return Me.Booker_ContactLK?.AddressLine1
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_AddressLine1", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified and a read-only view, an address line of "" or Nothing
                    ' hides the field. Any non-empty text, even a single space, keeps it shown,
                    ' because the comparison is with "" only.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_AddressLine2"

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)" 'No Design mode value set in Table tblContact for field AddressLine2
            End If
            ' Returns Nothing when there is no contact, so a read-only view hides the second
            ' address line in that case.
            Return Me.Booker_ContactLK?.AddressLine2
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_AddressLine2", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same read-only emptiness rule as AddressLine1.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_Town"

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)" 'No Design mode value set in Table tblContact for field Town
            End If
            ' Town is read straight from the contact with no trimming or other processing.
            Return Me.Booker_ContactLK?.Town
        End Get
    End Property


    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_Town", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Read-only rule as for the other strings: a blank or missing town hides the
                    ' field when user code leaves visibility unspecified.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_County"

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)" 'No Design mode value set in Table tblContact for field County
            End If
            ' County follows the same null-conditional read. A missing contact yields Nothing.
            Return Me.Booker_ContactLK?.County
        End Get
    End Property


    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_County", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or missing county hides the field in a read-only view.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_PostCode"

    ''' <summary>
    ''' PostCode declares MaxLength 10. Like the other strings, the getter returns the stored text
    ''' without checking its length.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)" 'No Design mode value set in Table tblContact for field PostCode
            End If
            ' Nothing when there is no contact, which hides the field in read-only mode.
            Return Me.Booker_ContactLK?.PostCode
        End Get
    End Property


    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_PostCode", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_CountryCode"

    ''' <summary>
    ''' CountryCode declares MaxLength 3.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Booker_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)" 'No Design mode value set in Table tblContact for field CountryCode
            End If
            ' The code is returned as stored, with no lookup of a country name.
            Return Me.Booker_ContactLK?.CountryCode
        End Get
    End Property


    Public ReadOnly Property Booker_CountryCode_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_CountryCode", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_CountryCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Read-only rule as for the other strings: no country code means the field is
                    ' hidden.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_CreatedDate"

    ''' <summary>
    ''' Unlike the string fields, this getter returns a non-nullable Date, so an absent value has to
    ''' be mapped to a concrete date.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Booker_CreatedDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' VB converts this string literal to a Date when it is returned. The design-mode
                ' sample is therefore a real, non-default date, and the field shows in the
                ' designer.
                Return "01-Jan-2000" 'No Design mode value set in Table tblContact for field CreatedDate
            End If
            ' When the contact or its CreatedDate is Nothing, Date.MinValue is returned instead.
            ' That is the same value as a Date compared with Nothing, which is what the Visible
            ' getter checks.
            Return If(Me.Booker_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property
    ''' <summary>
    ''' Returns the user-code formatted text if the hook supplies it, and otherwise a day-month-year
    ''' rendering of Booker_CreatedDate.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Formatted As String
        Get
            Dim formatString = ""
            If Not UserGetFormattedValue("Booker_CreatedDate", formatString) Then
                ' The format uses the UI culture, so the month abbreviation follows the user's
                ' interface language. In an English culture the design sample gives "01-Jan-00".
                ' Because the value never has a null state, a missing date is rendered as
                ' Date.MinValue, which gives "01-Jan-01".
                formatString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_CreatedDate)
            End If
            Return formatString
        End Get
    End Property


    Public ReadOnly Property Booker_CreatedDate_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_CreatedDate", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return lblString
        End Get
    End Property

    ''' <summary>
    ''' The read-only check compares with Nothing, and for a Date that means Date.MinValue. So a
    ''' missing creation date, which the getter has already turned into MinValue, hides the field.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_CreatedDate = Nothing Then
                            ' Reached when the date equals Date.MinValue, either because none was
                            ' stored or because there is no contact.
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_ActiveToDate"

    ''' <summary>
    ''' ActiveToDate is a nullable Date, so here a missing value stays Nothing instead of being
    ''' turned into a sentinel date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Booker_ActiveToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string is converted to a Date and then wrapped as a Date? with HasValue
                ' True, so the field shows in design mode.
                Return "01-Jan-2000" 'No Design mode value set in Table tblContact for field ActiveToDate
            End If
            ' Gives Nothing both when the contact is missing and when the contact has no
            ' ActiveToDate. Callers cannot tell these two cases apart.
            Return Me.Booker_ContactLK?.ActiveToDate
        End Get
    End Property
    ''' <summary>
    ''' Unlike CreatedDate, this formatter returns an empty string when there is no date, so nothing
    ''' like "01-Jan-01" appears for a missing value.
    ''' </summary>
    Public ReadOnly Property Booker_ActiveToDate_Formatted As String
        Get
            Dim formatString = ""
            If Not UserGetFormattedValue("Booker_ActiveToDate", formatString) Then
                ' Guards the format call. Without it, an empty nullable would be formatted as an
                ' empty string anyway, but this makes the empty case explicit.
                If Booker_ActiveToDate.HasValue Then
                    ' A Date? that has a value is boxed as its underlying Date, so the dd-MMM-yy
                    ' pattern applies just as it does for CreatedDate, using the UI culture.
                    formatString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ActiveToDate)
                End If
            End If
            Return formatString
        End Get
    End Property


    Public ReadOnly Property Booker_ActiveToDate_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_ActiveToDate", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility here tests HasValue rather than comparing with a sentinel, so any
                    ' stored date counts as set, including Date.MinValue.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Not Booker_ActiveToDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_ContactCategory"

    ''' <summary>
    ''' ContactCategory is a plain Int32, so absence is mapped to 0, as the getter shows.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample is 1, which is non-zero, so the read-only rule shows the field
                ' in design mode.
                Return 1 'No Design mode value set in Table tblContact for field ContactCategory
            End If
            ' A missing contact or a missing category both come back as 0. A stored category of 0
            ' looks the same to callers.
            Return If(Me.Booker_ContactLK?.ContactCategory, 0)
        End Get
    End Property


    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_ContactCategory", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Int32, comparing with Nothing means comparing with 0. A category of 0
                    ' is hidden in read-only mode, and 1 or any other non-zero value is shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_ContactCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_Notes"

    ''' <summary>
    ''' Notes declares the largest MaxLength in this file, 10000. The getter still returns the whole
    ''' stored text unchanged.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Booker_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)" 'No Design mode value set in Table tblContact for field Notes
            End If
            ' Nothing when there is no contact.
            Return Me.Booker_ContactLK?.Notes
        End Get
    End Property


    Public ReadOnly Property Booker_Notes_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_Notes", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank or missing note hides the field in a read-only view, under the same
                    ' rule as the other strings.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_ZendevioContactID"

    ''' <summary>
    ''' A nullable Guid. Absence stays Nothing here, so visibility can use HasValue.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No Design mode value set in Table tblContact for field ZendevioContactID
            End If
            ' Gives Nothing when the contact is missing or holds no value for this field.
            Return Me.Booker_ContactLK?.ZendevioContactID
        End Get
    End Property


    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_ZendevioContactID", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only HasValue is checked. Any stored Guid, whatever its value, keeps the
                    ' field visible in read-only mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Not Booker_ZendevioContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_BusinessType"

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Booker_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with ZendevioContactID, the sample makes HasValue True, so the field shows in
                ' design view.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'No Design mode value set in Table tblContact for field BusinessType
            End If
            ' Nothing when there is no contact or no business type. Booker_BusinessType_Visible
            ' relies on this through HasValue.
            Return Me.Booker_ContactLK?.BusinessType
        End Get
    End Property


    Public ReadOnly Property Booker_BusinessType_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_BusinessType", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same HasValue rule as ZendevioContactID: the field is hidden in read-only
                    ' mode only when no Guid is present.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Not Booker_BusinessType.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_Longitude"

    ''' <summary>
    ''' Longitude is a Single, and absence is mapped to 0, as the getter shows.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Booker_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample of 1 is non-zero, so the read-only rule shows the field in the
                ' designer.
                Return 1 'No Design mode value set in Table tblContact for field Longitude
            End If
            ' 0F is used when the contact or its Longitude is missing, so a missing value and a
            ' stored 0 cannot be told apart.
            Return If(Me.Booker_ContactLK?.Longitude, 0F)
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the plain text of the number when user code supplies no formatted value.
    ''' </summary>
    Public ReadOnly Property Booker_Longitude_Formatted As String
        Get
            Dim formatString = ""
            If Not UserGetFormattedValue("Booker_Longitude", formatString) Then
                ' An interpolated string formats with the current culture, not the UI culture that
                ' the date formatters use. So 1.5 becomes "1.5" under an English culture and "1,5"
                ' under a culture that uses a decimal comma.
                formatString = $"{Booker_Longitude}"
            End If
            Return formatString
        End Get
    End Property


    Public ReadOnly Property Booker_Longitude_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_Longitude", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Single with Nothing means comparing with 0. A longitude of
                    ' exactly 0 is hidden in read-only mode, while a value such as 0.1 or -0.1 is
                    ' shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_Longitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_Latitude"

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Booker_Latitude As Single
        Get
            ' Design sample of 1, so the field shows in design mode.
            If Bootstrapper.IsDesignMode Then
                Return 1 'No Design mode value set in Table tblContact for field Latitude
            End If
            ' The same 0F fallback as Longitude. A missing latitude reads as 0.
            Return If(Me.Booker_ContactLK?.Latitude, 0F)
        End Get
    End Property
    Public ReadOnly Property Booker_Latitude_Formatted As String
        Get
            Dim formatString = ""
            If Not UserGetFormattedValue("Booker_Latitude", formatString) Then
                ' The same culture-dependent plain rendering as Booker_Longitude_Formatted.
                formatString = $"{Booker_Latitude}"
            End If
            Return formatString
        End Get
    End Property


    Public ReadOnly Property Booker_Latitude_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_Latitude", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A latitude of exactly 0, whether stored or produced by the fallback, hides
                    ' the field in read-only mode. Any non-zero value shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_Latitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_BlockAllCommunication"

    ''' <summary>
    ''' A Boolean has no "not set" value, so False stands in for a missing contact or missing flag.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' False is returned in design mode. Unlike the other fields, this does not affect
                ' visibility, because the Visible getter never reads the value.
                Return False 'No Design mode value set in Table tblContact for field BlockAllCommunication
            End If
            ' A missing contact or missing flag reads as False.
            Return If(Me.Booker_ContactLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_BlockAllCommunication", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return lblString
        End Get
    End Property

    ''' <summary>
    ''' The decision table has no emptiness rule here, because False is a real answer for this flag
    ''' and is shown like True.
    ''' </summary>
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True: with Notspecified the field is shown whatever the
                    ' view mode and whatever the flag's value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_Tags"

    ''' <summary>
    ''' Tags declares MaxLength 4000. The getter returns the stored text as one string and does not
    ''' split it.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Booker_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)" 'No Design mode value set in Table tblContact for field Tags
            End If
            ' Nothing when there is no contact, which the read-only rule treats as empty.
            Return Me.Booker_ContactLK?.Tags
        End Get
    End Property


    Public ReadOnly Property Booker_Tags_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_Tags", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank or missing tag string hides the field in a read-only view.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Booker_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_Archive"


    ''' <summary>
    ''' Caption for the Archive field. It uses the same override-then-language pattern, with the key
    ''' "Archive".
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_Archive", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lblString
        End Get
    End Property

    ''' <summary>
    ''' Visibility for this field never reads a value. Hide gives False, Show gives True, and
    ''' Notspecified gives True in every view mode.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The read-only branch returns the same True as the fall-through below it, so
                    ' the view mode makes no difference here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Booker_ArchivedDate"



#End Region

End Class
