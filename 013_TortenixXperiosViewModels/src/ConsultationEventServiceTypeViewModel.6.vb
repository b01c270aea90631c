' Exposes read-only display properties on the consultation event service type view model that
' surface fields of three related lookup records: an audition, a centre and an event. Each field
' has a value property that reads the matching lookup view model, plus a label property and a
' visibility property, and date fields also get a formatted text property. Label, formatting and
' visibility each ask a user-code hook first, keyed by the prefixed field name, and use built-in
' defaults only when the hook declines. The built-in visibility rule depends on ViewMode and, for
' most fields, on whether the value property comes back empty, so every visibility read goes
' through the lookup again.
Imports System.ComponentModel.Composition
Imports Tortenix.Xperios.ApiResponses
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Framework
Imports Tortenix.Xperios.Models


#Region "auto generated"
Partial Public Class ConsultationEventServiceTypeViewModel

#Region "View Variables"


#Enable Warning BC30289

    ''' <summary>
    ''' Visibility for a field that has no value property here. Hide and Show from
    ''' UserCodeCheckVisibility decide outright; when the hook answers Notspecified the field is
    ''' shown in every view mode, so no value is ever consulted.
    ''' </summary>
    Public ReadOnly Property Audition_RequestReason_Visible As Boolean
        Get
            ' The key passed to the hook is the prefixed field name, so user code can target this
            ' audition field without affecting a RequestReason field shown elsewhere.
            Select Case UserCodeCheckVisibility("Audition_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads OpenDate from the audition lookup. The type is a non-nullable Date, so when no lookup
    ''' is loaded Nothing converts to Date.MinValue, and the formatted and visibility properties
    ''' below see that minimum date rather than an absent value.
    ''' </summary>
    <VSEditor("tblAudition", "OpenDate")>
    Public ReadOnly Property Audition_OpenDate As Date
        Get
            ' In design mode the getter returns a fixed date literal and never reads
            ' Audition_AuditionLK, so no lookup has to be loaded for the property to produce a
            ' value.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The lookup is read once into a local so the null test and the member read use the
            ' same instance instead of calling Audition_AuditionLK twice.
            Dim value As LKAuditionViewModel = Audition_AuditionLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.OpenDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for OpenDate. UserGetFormattedValue gets the first chance and, when it returns
    ''' True, its text in result is returned as is. Otherwise the date is formatted with the current
    ''' UI culture.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Audition_OpenDate", result) = True Then
                Return result
            End If

            ' The pattern gives a two-digit day, the culture's abbreviated month name and a
            ' two-digit year, joined by hyphens. There is no null test here: with no lookup the
            ' value is Date.MinValue, so that minimum date is formatted rather than an empty
            ' string.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_OpenDate)
        End Get
    End Property


    ''' <summary>
    ''' Label text. UserGetLabelDsc is keyed by the prefixed name Audition_OpenDate, while the
    ''' language lookup uses only the bare column name, so an override set through the hook applies
    ''' only to this field.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audition_OpenDate", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for OpenDate. Hide and Show from the hook win. With Notspecified, Display mode
    ''' hides the field when the date is the default Date, and every other view mode shows it even
    ''' when it is empty.
    ''' </summary>
    Public ReadOnly Property Audition_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        ' Comparing with Nothing compares with Date.MinValue. Example: no audition
                        ' lookup, so Audition_OpenDate returns Date.MinValue, this test is true,
                        ' and in Display mode the property returns False.
                        If Audition_OpenDate = (Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Audition_OpenDate, but it reads CloseDate. A missing audition lookup again
    ''' yields Date.MinValue rather than an empty value, because the property type is not nullable.
    ''' </summary>
    <VSEditor("tblAudition", "CloseDate")>
    Public ReadOnly Property Audition_CloseDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim value As LKAuditionViewModel = Audition_AuditionLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.CloseDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for CloseDate, using the same hook-then-format order as OpenDate. The hook key
    ''' Audition_CloseDate lets user code replace only this field's text.
    ''' </summary>
    Public ReadOnly Property Audition_CloseDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Audition_CloseDate", result) = True Then
                Return result
            End If

            ' No emptiness test: when no lookup is loaded, the minimum Date is formatted with the
            ' same day, abbreviated month and two-digit year pattern.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CloseDate)
        End Get
    End Property


    ''' <summary>
    ''' The user-code label wins when UserGetLabelDsc returns True. Otherwise the language lookup is
    ''' keyed by the bare column name CloseDate.
    ''' </summary>
    Public ReadOnly Property Audition_CloseDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audition_CloseDate", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CloseDate. With no hook decision, Display mode hides the field only when
    ''' Audition_CloseDate equals the default Date, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property Audition_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If Audition_CloseDate = (Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CourseStartDate is a nullable Date. Unlike OpenDate and CloseDate, a missing lookup yields a
    ''' Date? with no value, and the design-mode Date literal is widened to Date? on return.
    ''' </summary>
    <VSEditor("tblAudition", "CourseStartDate")>
    Public ReadOnly Property Audition_CourseStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim value As LKAuditionViewModel = Audition_AuditionLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.CourseStartDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for CourseStartDate. After the hook declines, a present date is formatted with
    ''' the same pattern as the other dates. When HasValue is False, the local result is returned as
    ''' it stands after the hook call, so an absent date produces no date text.
    ''' </summary>
    Public ReadOnly Property Audition_CourseStartDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("Audition_CourseStartDate", result) = True Then
                Return result
            End If
            ' Audition_CourseStartDate is read twice, once for the test and once for formatting,
            ' and each read goes through the lookup. The boxed nullable formats as its underlying
            ' Date.
            If Audition_CourseStartDate.HasValue = True Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CourseStartDate)
            End If

            Return result
        End Get
    End Property


    ''' <summary>
    ''' The label comes from the user-code hook when it answers True. Otherwise the language lookup
    ''' is keyed by CourseStartDate.
    ''' </summary>
    Public ReadOnly Property Audition_CourseStartDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audition_CourseStartDate", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("CourseStartDate", "Course Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CourseStartDate. HasValue is the emptiness test, so a missing audition lookup
    ''' and a lookup with no course start date both hide the field in Display mode when the hook
    ''' gives Notspecified.
    ''' </summary>
    Public ReadOnly Property Audition_CourseStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CourseStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If Audition_CourseStartDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AuditionResultForm is a nullable Guid read from the audition lookup. A missing lookup gives
    ''' a Guid? without a value, which is what the HasValue test in the visibility property below
    ''' reacts to.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionResultForm")>
    Public ReadOnly Property Audition_AuditionResultForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim value As LKAuditionViewModel = Audition_AuditionLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.AuditionResultForm
        End Get
    End Property


    ''' <summary>
    ''' The label uses the prefixed hook key first, then the language lookup keyed by
    ''' AuditionResultForm.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionResultForm_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audition_AuditionResultForm", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("AuditionResultForm", "Audition Result Form")
        End Get
    End Property

    ''' <summary>
    ''' In Display mode with no hook decision, the field is hidden when Audition_AuditionResultForm
    ''' has no value, which covers a missing lookup as well as an empty column. Other modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionResultForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionResultForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If Audition_AuditionResultForm.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ImageExists is a Boolean, so both the design-mode branch and the missing-lookup branch
    ''' return Nothing, which VB converts to False. A missing lookup therefore reads the same as an
    ''' audition whose flag is False.
    ''' </summary>
    <VSEditor("tblAudition", "ImageExists")>
    Public ReadOnly Property Audition_ImageExists As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim value As LKAuditionViewModel = Audition_AuditionLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.ImageExists
        End Get
    End Property


    ''' <summary>
    ''' The user-code label wins when the hook returns True. Otherwise the language lookup is keyed
    ''' by ImageExists.
    ''' </summary>
    Public ReadOnly Property Audition_ImageExists_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audition_ImageExists", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores the flag's value. With no hook decision the field is shown in every view
    ''' mode, so a False flag, or a missing lookup, still displays.
    ''' </summary>
    Public ReadOnly Property Audition_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags text read from the audition lookup. A missing lookup returns Nothing, which the
    ''' visibility check treats like empty text. The attribute declares MaxLength 4000 for the
    ''' column, and this read-only getter does no length check.
    ''' </summary>
    <VSEditor("tblAudition", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Audition_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            Dim value As LKAuditionViewModel = Audition_AuditionLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.Tags
        End Get
    End Property


    ''' <summary>
    ''' Label for Tags. The hook key is prefixed, while the language key equals the column name.
    ''' </summary>
    Public ReadOnly Property Audition_Tags_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audition_Tags", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Tags. With no hook decision, Display mode hides the field when the text is
    ''' empty, and other modes show it.
    ''' </summary>
    Public ReadOnly Property Audition_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        ' VB's string = treats Nothing as equal to "". Example: no audition
                        ' lookup, so Audition_Tags returns Nothing, Nothing = "" is True, and in
                        ' Display mode the field is hidden. Blank tags give the same result.
                        If Audition_Tags = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive has only label and visibility properties here. Its language key Archive is the same
    ''' one CentreID_Archive_Label uses, so both resolve to the same language text unless
    ''' UserGetLabelDsc overrides one of them by its prefixed key.
    ''' </summary>
    Public ReadOnly Property Audition_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audition_Archive", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision, the Archive field is shown in every view mode, and no value is read.
    ''' </summary>
    Public ReadOnly Property Audition_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Contact name read from the centre lookup CentreID_CentreLK, although the attribute names
    ''' tblContact. The contact fields below follow the same pairing. A missing lookup returns
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CentreID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' The centre lookup is read once into a local, so the null test and the member access
            ' use one instance.
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.ContactName
        End Get
    End Property


    ''' <summary>
    ''' Label for the centre's contact name. The prefixed hook key is tried first, then the language
    ''' key ContactName.
    ''' </summary>
    Public ReadOnly Property CentreID_ContactName_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_ContactName", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ContactName. With no hook decision, Display mode hides the field when the
    ''' name is Nothing or "", since VB string equality treats the two alike. Other modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property CentreID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_ContactName = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area is a nullable Guid from the centre lookup, and its attribute names tblCentre rather
    ''' than tblContact. A missing lookup gives a Guid? with no value.
    ''' </summary>
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property CentreID_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.Area
        End Get
    End Property


    Public ReadOnly Property CentreID_Area_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_Area", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Area. With no hook decision, Display mode hides the field when CentreID_Area
    ''' has no value, whether the centre lookup is missing or its Area is empty.
    ''' </summary>
    Public ReadOnly Property CentreID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_Area.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Manager is a nullable Guid read from the centre lookup, like Area. Nothing on a missing
    ''' lookup becomes a Guid? without a value.
    ''' </summary>
    <VSEditor("tblCentre", "Manager")>
    Public ReadOnly Property CentreID_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.Manager
        End Get
    End Property


    Public ReadOnly Property CentreID_Manager_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_Manager", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Manager", "Manager")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Manager uses the HasValue test, so in Display mode an unset manager or a
    ''' missing centre lookup hides the field when the hook gives Notspecified.
    ''' </summary>
    Public ReadOnly Property CentreID_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_Manager.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Email is read from the centre lookup, with a declared MaxLength of 100. The getter returns
    ''' the stored text as is, and a missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CentreID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.Email
        End Get
    End Property


    Public ReadOnly Property CentreID_Email_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_Email", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Email. In Display mode with no hook decision, Nothing and "" both hide the
    ''' field. Other modes always show it.
    ''' </summary>
    Public ReadOnly Property CentreID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_Email = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Work email from the centre lookup. Design mode returns fixed text, and a missing lookup
    ''' returns Nothing, which the visibility check treats as empty.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CentreID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.WorkEmail
        End Get
    End Property


    Public ReadOnly Property CentreID_WorkEmail_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_WorkEmail", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for WorkEmail uses the same string emptiness rule, keyed by CentreID_WorkEmail
    ''' for the hook.
    ''' </summary>
    Public ReadOnly Property CentreID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_WorkEmail = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First mobile number from the centre lookup. The attribute declares MaxLength 20, and the
    ''' getter applies no check of its own.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CentreID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.Mobile1
        End Get
    End Property


    Public ReadOnly Property CentreID_Mobile1_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_Mobile1", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Mobile1. Example: the centre lookup is loaded but Mobile1 is "", and the hook
    ''' gives Notspecified. Display mode then returns False, while any other mode returns True.
    ''' </summary>
    Public ReadOnly Property CentreID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_Mobile1 = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First address line from the centre lookup, declared with MaxLength 50. A missing lookup
    ''' returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.AddressLine1
        End Get
    End Property


    Public ReadOnly Property CentreID_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_AddressLine1", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AddressLine1 hides an empty line only in Display mode, and only when the hook
    ''' leaves the decision unspecified.
    ''' </summary>
    Public ReadOnly Property CentreID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_AddressLine1 = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second address line from the centre lookup. It uses the same null handling as AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.AddressLine2
        End Get
    End Property


    Public ReadOnly Property CentreID_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_AddressLine2", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for AddressLine2. Each address line is tested on its own, so an empty second line
    ''' can be hidden while the first stays visible.
    ''' </summary>
    Public ReadOnly Property CentreID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_AddressLine2 = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Town from the centre lookup. Design mode returns fixed text without reading
    ''' CentreID_CentreLK.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CentreID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.Town
        End Get
    End Property


    Public ReadOnly Property CentreID_Town_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_Town", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Town uses the hook first and then the Display-mode emptiness rule.
    ''' </summary>
    Public ReadOnly Property CentreID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_Town = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' County from the centre lookup, declared with MaxLength 50. A missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CentreID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.County
        End Get
    End Property


    Public ReadOnly Property CentreID_County_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_County", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for County. Nothing and "" are treated alike by the comparison, so a missing
    ''' centre hides it in Display mode.
    ''' </summary>
    Public ReadOnly Property CentreID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_County = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Post code from the centre lookup, declared with MaxLength 10. The value is returned without
    ''' reformatting.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CentreID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            Dim value As LKCentreViewModel = CentreID_CentreLK
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.PostCode
        End Get
    End Property


    Public ReadOnly Property CentreID_PostCode_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_PostCode", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for PostCode follows the same emptiness rule, keyed by CentreID_PostCode for the
    ''' hook.
    ''' </summary>
    Public ReadOnly Property CentreID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If CentreID_PostCode = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shares the language key Archive with Audition_Archive_Label. Only the hook key
    ''' CentreID_Archive lets the two labels differ.
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CentreID_Archive", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision, the centre's Archive field is shown in every view mode, and no value
    ''' is read.
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Event fields read from EventID_EventLK. The local is named result here, but the flow matches
    ''' the other getters: design-mode text, then Nothing for a missing lookup, otherwise the
    ''' lookup's EventDsc.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EventDsc Value)"
            End If
            Dim result As LKEventViewModel = EventID_EventLK
            If result Is Nothing Then
                Return Nothing
            End If
            Return result.EventDsc
        End Get
    End Property

    ''' <summary>
    ''' Label for the event description. Unlike the other labels, the text passed with the language
    ''' key EventDsc is not a spaced copy of the column name.
    ''' </summary>
    Public ReadOnly Property EventID_EventDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EventID_EventDsc", result) = True Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("EventDsc", "Event")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for EventDsc. In Display mode with no hook decision, a missing event lookup or a
    ''' blank description hides the field.
    ''' </summary>
    Public ReadOnly Property EventID_EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        If EventID_EventDsc = ("") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EventID_CentreID is a non-nullable Guid, so Nothing on a missing lookup converts to the Guid
    ''' type's default value instead of an absent value. The visibility property below never
    ''' inspects it.
    ''' </summary>
    <VSEditor("tblEvent", "CentreID")>
    Public ReadOnly Property EventID_CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim result As LKEventViewModel = EventID_EventLK
            If result Is Nothing Then
                Return Nothing
            End If
            Return result.CentreID
        End Get
    End Property

    ''' <summary>
    ''' Label for the event's centre identifier. The hook key is prefixed with EventID, and the
    ''' language key is CentreID.
    ''' </summary>
    Public ReadOnly Property EventID_CentreID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EventID_CentreID", result) = True Then
                Return result
            End If

            Return XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision, the event's CentreID field is shown in every view mode, whatever
    ''' value EventID_CentreID returns.
    ''' </summary>
    Public ReadOnly Property EventID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    'will not ever get here
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
#End Region
