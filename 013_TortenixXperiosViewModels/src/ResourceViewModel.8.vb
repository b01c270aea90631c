' Exposes read-only fields of a linked school record and a linked teacher record to a view, so
' that a form can show them beside the resource's own data. Each field comes as a group of
' properties: a value read through SchoolID_SchoolLK or TeacherID_TeacherLK, a Label text, a
' Visible flag, and for dates a Formatted string. Every Label and Visible getter first asks a
' per-field user hook (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and only
' uses its built-in rule when the hook declines or says nothing. In designer mode every value
' getter returns a fixed placeholder instead of touching the lookups, so the getters need no
' loaded data there.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

#Region "Properties"

    ''' <summary>
    ''' Town of the linked school, read straight from the school lookup on each get with no local
    ''' copy, so it always reflects whatever SchoolID_SchoolLK currently holds. The attribute ties
    ''' it to column Town of tblContact with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property SchoolID_Town As String
        Get
            ' A designer has no loaded school, so a readable placeholder is returned and the
            ' lookup is never touched.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' The null-conditional makes a missing school lookup yield Nothing rather than throw,
            ' so the view just shows an empty field.
            Return Me.SchoolID_SchoolLK?.Town
        End Get
    End Property
    ''' <summary>
    ''' Label text for Town, resolved fresh on each read so a change of language or of user label
    ''' settings shows the next time the binding refreshes.
    ''' </summary>
    Public ReadOnly Property SchoolID_Town_Label As String
        Get
            Dim Result As String = ""
            ' The user hook gets the first chance to fill Result; only when it returns False does
            ' the localised default below replace what Result holds.
            If UserGetLabelDsc("SchoolID_Town", Result) = False Then
                ' Looks up key "Town" in the language tables, with "Town" as the text used when
                ' that key has no translation.
                Result = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Decides if the Town field is shown, in three steps: an explicit user override, then the view
    ''' mode, then whether there is a value.
    ''' </summary>
    Public ReadOnly Property SchoolID_Town_Visible As Boolean
        Get
            ' The user hook can force the field on or off; its answer wins over every rule that
            ' follows.
            Select Case UserCodeCheckVisibility("SchoolID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no override, visibility depends on ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' VB string equality treats Nothing as equal to "", so a blank town
                            ' and a missing school lookup both hide the field in search mode; a
                            ' school with town text keeps it shown.
                            If Me.SchoolID_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In every mode other than search the field is shown, even when empty, so
                        ' the user can see it has no value.
                        Case Else
                            Return True
                    End Select

                ' Any enum value not handled above hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County of the linked school, read on demand from the school lookup; the attribute maps it to
    ''' column County of tblContact with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property SchoolID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' Yields Nothing when no school lookup is loaded, which the County label and
            ' visibility rules treat as blank.
            Return Me.SchoolID_SchoolLK?.County
        End Get
    End Property
    Public ReadOnly Property SchoolID_County_Label As String
        Get
            Dim Result As String = ""
            ' Only a False from the user hook lets the language lookup for key "County" supply the
            ' label.
            If UserGetLabelDsc("SchoolID_County", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' In search mode a County that is Nothing or "" hides the field, so a
                            ' search result only shows counties that exist.
                            If Me.SchoolID_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post code of the linked school; the attribute gives MaxLength 10 for column PostCode of
    ''' tblContact, the tightest limit among these school fields.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property SchoolID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' Read live from the school lookup, Nothing when there is none.
            Return Me.SchoolID_SchoolLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property SchoolID_PostCode_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_PostCode", Result) = False Then
                ' The language key is "PostCode" with no space, while the fallback text shown when
                ' the key is not translated is "Post Code".
                Result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Same empty-value rule as the other text fields: in search mode a
                            ' PostCode of Nothing or "" hides it.
                            If Me.SchoolID_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email of the linked school, mapped to column Email of tblContact with MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property SchoolID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' Returns Nothing when the school lookup is absent, rather than raising an error.
            Return Me.SchoolID_SchoolLK?.Email
        End Get
    End Property
    Public ReadOnly Property SchoolID_Email_Label As String
        Get
            Dim Result As String = ""
            ' Label for Email comes from the user hook when it supplies one, otherwise from the
            ' language entry "Email".
            If UserGetLabelDsc("SchoolID_Email", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' A missing or blank email hides the field only in search mode; other
                            ' modes still show the empty field.
                            If Me.SchoolID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First land line number of the linked school, mapped to column LandLine1 of tblContact with
    ''' MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property SchoolID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Read through the school lookup each time; Nothing when no school is linked or
            ' loaded.
            Return Me.SchoolID_SchoolLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property SchoolID_LandLine1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_LandLine1", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' In search mode the field shows only when LandLine1 holds text;
                            ' Nothing counts as "" in this comparison.
                            If Me.SchoolID_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Web address of the linked school; MaxLength 256 is the widest limit among these school text
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property SchoolID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' Null-conditional read from the school lookup, so a missing school gives Nothing
            ' here.
            Return Me.SchoolID_SchoolLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property SchoolID_WebSiteURL_Label As String
        Get
            Dim Result As String = ""
            ' The user hook is asked first, so a site can rename this label without changing the
            ' language tables.
            If UserGetLabelDsc("SchoolID_WebSiteURL", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' A web address that is Nothing or "" hides the field in search mode;
                            ' every other mode shows it.
                            If Me.SchoolID_WebSiteURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' School type description; unlike the contact fields above, the attribute names table
    ''' tblSchoolType, yet the value still comes through the same school lookup.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_SchoolTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolTypeDsc Value)"
            ' Nothing when no school lookup is loaded.
            Return Me.SchoolID_SchoolLK?.SchoolTypeDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_SchoolTypeDsc", Result) = False Then
                ' Language key "SchoolTypeDsc" falls back to the text "School Type".
                Result = XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Search mode hides the field when the school type text is Nothing or
                            ' "".
                            If Me.SchoolID_SchoolTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' School category description; the attribute gives an empty table name with column
    ''' SchoolCategoryDsc and MaxLength 30.
    ''' </summary>
    <VSEditor("", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolCategoryDsc Value)"
            ' Comes from the school lookup like the other school fields, Nothing when there is no
            ' lookup.
            Return Me.SchoolID_SchoolLK?.SchoolCategoryDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategoryDsc", Result) = False Then
                ' Key "SchoolCategoryDsc" with fallback text "School Category".
                Result = XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' A blank or missing category hides the field in search mode only.
                            If Me.SchoolID_SchoolCategoryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Funding description of the linked school, with an empty table name in its attribute and
    ''' MaxLength 30.
    ''' </summary>
    <VSEditor("", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_FundingDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FundingDsc Value)"
            ' Read live from the school lookup; Nothing when absent.
            Return Me.SchoolID_SchoolLK?.FundingDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_FundingDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_FundingDsc", Result) = False Then
                ' Key "FundingDsc" falls back to the plain text "Funding".
                Result = XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_FundingDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_FundingDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Hidden in search mode when FundingDsc is Nothing or "", shown in
                            ' every other mode.
                            If Me.SchoolID_FundingDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Ward description of the linked school; the attribute has an empty table name and MaxLength
    ''' 100.
    ''' </summary>
    <VSEditor("", "WardDsc", MaxLength:=100)>
    Public ReadOnly Property SchoolID_WardDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WardDsc Value)"
            ' Nothing when no school lookup is loaded.
            Return Me.SchoolID_SchoolLK?.WardDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_WardDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_WardDsc", Result) = False Then
                ' Key "WardDsc" with fallback text "Ward".
                Result = XperiosLanguage.GetLanguageString("WardDsc", "Ward")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_WardDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WardDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' In search mode an empty ward hides the field, so search results show
                            ' only wards that are set.
                            If Me.SchoolID_WardDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Local authority description of the linked school; empty table name in the attribute,
    ''' MaxLength 50.
    ''' </summary>
    <VSEditor("", "LocalAuthorityDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_LocalAuthorityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityDsc Value)"
            ' Taken from the school lookup each time it is read.
            Return Me.SchoolID_SchoolLK?.LocalAuthorityDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthorityDsc", Result) = False Then
                ' Key "LocalAuthorityDsc" with fallback text "Local Authority".
                Result = XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthorityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Hidden in search mode when the local authority text is Nothing or
                            ' "".
                            If Me.SchoolID_LocalAuthorityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact identifier of the linked school as a nullable Guid, mapped to column
    ''' ZendevioContactID of tblContact; no MaxLength is given because it is not text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property SchoolID_ZendevioContactID As System.Guid?
        Get
            ' Design mode returns a fixed parsed GUID so the designer has a non-null value to
            ' bind.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional yields an empty Guid? when no school lookup is loaded, which
            ' the visibility check below relies on.
            Return Me.SchoolID_SchoolLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property SchoolID_ZendevioContactID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("SchoolID_ZendevioContactID", Result) = False Then
                ' Key "ZendevioContactID" falls back to the text "Zendevio Contact ID".
                Result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property SchoolID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Because this value is a Guid? rather than a string, emptiness is
                            ' tested with Is Nothing; a missing school lookup or an unset ID hides
                            ' the field in search mode.
                            If Me.SchoolID_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date the linked teacher started, read through TeacherID_TeacherLK as a nullable DateTime;
    ''' the attribute maps it to column DateStarted of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As System.DateTime?
        Get
            ' CDate parses the text with the current culture to give the designer a date to show.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when no teacher lookup is loaded or the teacher has no start date.
            Return Me.TeacherID_TeacherLK?.DateStarted
        End Get
    End Property
    ''' <summary>
    ''' Display string for DateStarted, kept apart from the raw value so the view can bind text
    ''' while other code keeps the DateTime.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim Result As String = ""
            ' The user hook may supply its own text; only when it returns False is the default
            ' format used.
            If UserGetFormattedValue("TeacherID_DateStarted", Result) = False Then
                ' A null date leaves Result as "", so an unset start date shows as a blank field,
                ' not as a default date.
                If Me.TeacherID_DateStarted Is Nothing Then
                Else
                    ' Renders as two-digit day, abbreviated month name from the UI culture, and
                    ' two-digit year, so day 7 prints as 07 and only the last two digits of the
                    ' year remain.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateStarted)
                End If
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_DateStarted", Result) = False Then
                ' Key "DateStarted" with fallback text "Date Started".
                Result = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Dates cannot be compared with "", so Is Nothing decides emptiness;
                            ' an unset start date hides the field in search mode.
                            If Me.TeacherID_DateStarted Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date the linked teacher finished, from column DateFinished of tblTeacher, as a nullable
    ''' DateTime.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Returns Nothing both when the teacher lookup is missing and when no finish date is
            ' recorded; callers cannot tell these apart.
            Return Me.TeacherID_TeacherLK?.DateFinished
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("TeacherID_DateFinished", Result) = False Then
                ' An empty finish date formats to "", so the field shows blank for a teacher still
                ' in post.
                If Me.TeacherID_DateFinished Is Nothing Then
                Else
                    ' Same day-month-year pattern as DateStarted, built with the current UI
                    ' culture's month names.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateFinished)
                End If
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_DateFinished", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' In search mode the field shows only when a finish date exists.
                            If Me.TeacherID_DateFinished Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pay reference of the linked teacher, column PayReference of tblTeacher with MaxLength 20.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
            ' Read through the teacher lookup; Nothing when there is none.
            Return Me.TeacherID_TeacherLK?.PayReference
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_PayReference", Result) = False Then
                ' Key "PayReference" with fallback text "Pay Reference".
                Result = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' A pay reference of Nothing or "" hides the field in search mode.
                            If Me.TeacherID_PayReference = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of birth of the linked teacher, column DOB of tblTeacher, as a nullable DateTime.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As System.DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the teacher lookup is missing or DOB is unset.
            Return Me.TeacherID_TeacherLK?.DOB
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim Result As String = ""
            ' The user hook can replace the date text, which lets a site change or blank the birth
            ' date display.
            If UserGetFormattedValue("TeacherID_DOB", Result) = False Then
                If Me.TeacherID_DOB Is Nothing Then
                Else
                    ' Formatted with the same short day-month-year pattern and UI culture as the
                    ' other teacher dates.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DOB)
                End If
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_DOB", Result) = False Then
                ' Key "DOB" with the same text "DOB" as fallback.
                Result = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Hidden in search mode when no date of birth is recorded.
                            If Me.TeacherID_DOB Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Qualified-teacher flag of the linked teacher, column QualifiedTeacher of tblTeacher; it is a
    ''' plain Boolean, so it is never Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As System.Boolean
        Get
            ' The designer sees False, matching the value used when no teacher is loaded.
            If Bootstrapper.IsDesignMode Then Return False
            ' If() supplies False when the teacher lookup is missing, turning the nullable result
            ' of the null-conditional back into a plain Boolean.
            Return If(Me.TeacherID_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_QualifiedTeacher", Result) = False Then
                ' Key "QualifiedTeacher" with fallback text "Qualified Teacher".
                Result = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state to test, so every view mode, search mode
                    ' included, shows this field when there is no user override.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Teacher number of the linked teacher, column DfEENo of tblTeacher with MaxLength 12.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            ' Nothing when no teacher lookup is loaded.
            Return Me.TeacherID_TeacherLK?.DfEENo
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_DfEENo", Result) = False Then
                ' Language key "DfEENo" with the fallback text written as it stands.
                Result = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' An empty or missing DfEENo hides the field in search mode.
                            If Me.TeacherID_DfEENo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Travel base of the linked teacher, column TravelBase of tblTeacher with MaxLength 30.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
            ' Read live from the teacher lookup each time.
            Return Me.TeacherID_TeacherLK?.TravelBase
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_TravelBase", Result) = False Then
                ' Key "TravelBase" with fallback text "Travel Base".
                Result = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.viewModeEnum.SearchMode
                            ' Search mode shows the field only when the travel base has text.
                            If Me.TeacherID_TravelBase = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area of the linked teacher as a nullable Guid, column Area of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As System.Guid?
        Get
            ' Design mode gives a fixed parsed GUID so bindings have a value.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no teacher lookup is loaded or no area is set.
            Return Me.TeacherID_TeacherLK?.Area
        End Get
    End Property
    ''' <summary>
    ''' Label for Area; the user hook is asked first, then key "Area" with fallback text "Area".
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("TeacherID_Area", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return Result
        End Get
    End Property

#End Region

End Class
