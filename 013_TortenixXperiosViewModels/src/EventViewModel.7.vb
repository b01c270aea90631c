' Exposes read-only display properties for an event's related lookups: activity cancel reason,
' activity level, activity section, centre and ledger code. Each field comes as a value, a label
' and a visibility flag. Values are read through the null-conditional operator from lookup objects
' such as ActivityLevel_ActivityLevelLK, so a missing lookup gives Nothing (or 0 for the ledger
' code type) rather than an error, and design mode returns fixed placeholders instead. Labels
' first ask UserGetLabelDsc for an override and otherwise fall back to
' XperiosLanguage.GetLanguageString with a key and an English default. Visibility first asks
' UserCodeCheckVisibility, where an explicit Show or Hide wins; only when nothing is specified
' does the property decide, hiding empty values in Form view mode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region " Properties "
#Region " Activity Cancel Reason Fields "
    ''' <summary>
    ''' Decides whether the cancel reason description is shown. The same four-way Select Case
    ''' pattern is repeated in every _Visible property of this class part, so a change to the rule
    ''' must be made in each copy.
    ''' </summary>
    Public ReadOnly Property ActivityCancelReason_ActivityCancelReasonDsc_Visible As Boolean
        Get
            ' Any value UserCodeCheckVisibility returns other than Show, Hide or Notspecified
            ' falls to Case Else and hides the field, so an unrecognised rule result never shows
            ' it.
            Select Case UserCodeCheckVisibility("ActivityCancelReason_ActivityCancelReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' With no explicit rule, only Form view mode can hide the description, and only
                ' when it is empty. Every other view mode skips the inner If and reaches the final
                ' Return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' VB's = operator treats a Nothing string as equal to "", so a description
                        ' that is Nothing hides the field in Form mode exactly as an empty one
                        ' does.
                        If Me.ActivityCancelReason_ActivityCancelReasonDsc = "" Then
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
    ''' <summary>
    ''' Label for the cancel reason's Archive field. All four Archive labels in this part fall back
    ''' to the same "Archive" language key, so one translation covers them all unless a per-field
    ''' override exists.
    ''' </summary>
    Public ReadOnly Property ActivityCancelReason_Archive_Label As String
        Get
            Dim sLabel = ""
            ' If UserGetLabelDsc returns True, whatever sLabel holds after the call is returned
            ' unchanged, even if that is empty. Only a False result triggers the language lookup.
            If Not UserGetLabelDsc("ActivityCancelReason_Archive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Archive visibility has no emptiness test, unlike the description fields that come before it
    ''' in this region.
    ''' </summary>
    Public ReadOnly Property ActivityCancelReason_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' When no rule is set, the Archive field is shown whatever ViewMode returns. Only
                ' an explicit Hide, or an unrecognised rule result, removes it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode = Me.ViewMode()
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' Activity Cancel Reason Fields

#Region " Activity Level Fields "
    ''' <summary>
    ''' The VSEditor attribute ties this property to column ActivityLevelDsc of tblActivityLevel
    ''' with a 100-character limit. The getter itself neither checks nor trims the length.
    ''' </summary>
    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc As String
        Get
            ' Design mode returns a fixed, non-empty placeholder, so
            ' ActivityLevel_ActivityLevelDsc_Visible shows the field in Form mode while designing,
            ' even though no lookup is loaded.
            If Bootstrapper.IsDesignMode Then Return "(ActivityLevelDsc Value)"

            ' The ?. operator gives Nothing when ActivityLevel_ActivityLevelLK is Nothing instead
            ' of throwing. Callers such as the _Visible property below treat that Nothing as an
            ' empty description.
            Return Me.ActivityLevel_ActivityLevelLK?.ActivityLevelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label As String
        Get
            Dim sLabel = ""
            ' The override key matches the property name minus its _Label suffix, the same key
            ' used for visibility of this field.
            If Not UserGetLabelDsc("ActivityLevel_ActivityLevelDsc", sLabel) Then
                ' Falls back to the key "ActivityLevelDsc" with "Activity Level" as the default
                ' text handed to GetLanguageString.
                sLabel = XperiosLanguage.GetLanguageString("ActivityLevelDsc", "Activity Level")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_ActivityLevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in Form mode with ActivityLevel_ActivityLevelLK set to Nothing, the
                    ' description is Nothing, compares equal to "", and the field is hidden. The
                    ' same state in any other view mode returns True at the end.
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        If Me.ActivityLevel_ActivityLevelDsc = "" Then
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
    Public ReadOnly Property ActivityLevel_Archive_Label As String
        Get
            Dim sLabel = ""
            ' The key "ActivityLevel_Archive" is distinct from the other Archive keys, so an
            ' override can relabel this one Archive field alone.
            If Not UserGetLabelDsc("ActivityLevel_Archive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
        Get
            ' Only a rule from UserCodeCheckVisibility can hide this Archive field; the view mode
            ' never does.
            Select Case UserCodeCheckVisibility("ActivityLevel_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode = Me.ViewMode()
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' Activity Level Fields

#Region " Activity Section Fields "
    ''' <summary>
    ''' Mapped to column ActivitySectionDsc of tblActivitySection with a 200-character limit that
    ''' this getter does not enforce.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=200)>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
        Get
            ' The placeholder is non-empty, so the section description stays visible in Form mode
            ' at design time.
            If Bootstrapper.IsDesignMode Then Return "(ActivitySectionDsc Value)"

            ' Reads from ActivitySection_ActivitySectionLK; a missing lookup gives Nothing, which
            ' the Visible check below counts as empty.
            Return Me.ActivitySection_ActivitySectionLK?.ActivitySectionDsc
        End Get
    End Property
    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionDsc", sLabel) Then
                ' Default English text is "Activity Section"; the key "ActivitySectionDsc" is what
                ' the language tables are searched by.
                sLabel = XperiosLanguage.GetLanguageString("ActivitySectionDsc", "Activity Section")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Nothing or "" both hide the description in Form mode, because VB string
                        ' equality treats them alike.
                        If Me.ActivitySection_ActivitySectionDsc = "" Then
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
    ''' <summary>
    ''' The narrative shares the section lookup with the description but allows up to 2000
    ''' characters, as the attribute records.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=2000)>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
        Get
            ' Returns a placeholder in design mode so the narrative area has visible text while
            ' designing.
            If Bootstrapper.IsDesignMode Then Return "(ActivitySectionNarrative Value)"

            ' Null-safe read from the same ActivitySection_ActivitySectionLK as the description,
            ' so both become Nothing together when the lookup is missing.
            Return Me.ActivitySection_ActivitySectionLK?.ActivitySectionNarrative
        End Get
    End Property
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", sLabel) Then
                ' Default label text "Activity Section Narrative" is used only when no user label
                ' override applies.
                sLabel = XperiosLanguage.GetLanguageString("ActivitySectionNarrative", "Activity Section Narrative")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a section with a description but an empty narrative shows the
                    ' description and hides the narrative in Form mode, because each field tests
                    ' only its own value.
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        If Me.ActivitySection_ActivitySectionNarrative = "" Then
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
    ''' <summary>
    ''' Label for the section's Archive field, following the same override-then-language fallback as
    ''' the other labels.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Archive_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("ActivitySection_Archive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
        Get
            ' No view-mode or emptiness test applies here; without a rule the field is shown.
            Select Case UserCodeCheckVisibility("ActivitySection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode = Me.ViewMode()
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' Activity Section Fields

#Region " Centre ID Fields "
    ''' <summary>
    ''' Centre contact values all come from CentreID_CentreLK, although the VSEditor attributes name
    ''' tblContact for the text fields and tblCentre for Area and Manager.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CentreID_ContactName As String
        Get
            ' Non-empty placeholder in design mode keeps the contact name visible in Form mode
            ' while designing.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"

            ' Nothing when CentreID_CentreLK is Nothing, so every centre field below goes empty
            ' together when no centre is loaded.
            Return Me.CentreID_CentreLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property CentreID_ContactName_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_ContactName", sLabel) Then
                ' Falls back to key "ContactName" with default text "Contact Name".
                sLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' A Nothing or empty contact name hides the field in Form mode only.
                        If Me.CentreID_ContactName = "" Then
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
    ''' <summary>
    ''' Area is a nullable Guid, so its visibility test below uses Is Nothing rather than comparing
    ''' with "".
    ''' </summary>
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property CentreID_Area As Guid?
        Get
            ' Design mode returns a parsed fixed Guid rather than Nothing, so
            ' CentreID_Area_Visible reports True in Form mode while designing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The ?. lifts the result to a Guid? with no value when CentreID_CentreLK is Nothing.
            Return Me.CentreID_CentreLK?.Area
        End Get
    End Property
    Public ReadOnly Property CentreID_Area_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_Area", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Example: Form mode with CentreID_CentreLK set to Nothing gives an Area
                        ' with no value, so the field is hidden. Any Area value shows it.
                        If Me.CentreID_Area Is Nothing Then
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
    ''' <summary>
    ''' Manager follows the same nullable Guid pattern as Area and is mapped to the Manager column
    ''' of tblCentre.
    ''' </summary>
    <VSEditor("tblCentre", "Manager")>
    Public ReadOnly Property CentreID_Manager As Guid?
        Get
            ' A fixed Guid in design mode keeps the Manager field visible in Form mode while
            ' designing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when there is no centre lookup, which CentreID_Manager_Visible treats as
            ' absent.
            Return Me.CentreID_CentreLK?.Manager
        End Get
    End Property
    Public ReadOnly Property CentreID_Manager_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_Manager", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Is Nothing is the emptiness test for a Guid?, because a nullable value
                        ' cannot be compared with "".
                        If Me.CentreID_Manager Is Nothing Then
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
    ''' <summary>
    ''' Email is mapped to tblContact with a 100-character limit that this getter does not check.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CentreID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"

            ' Null-safe read; a missing centre gives Nothing.
            Return Me.CentreID_CentreLK?.Email
        End Get
    End Property
    Public ReadOnly Property CentreID_Email_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_Email", sLabel) Then
                ' The default text is "Email" for both the key and the fallback label.
                sLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' A missing or empty email hides the field in Form mode; other view modes
                        ' still show it.
                        If Me.CentreID_Email = "" Then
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
    ''' <summary>
    ''' Work email is a separate tblContact column from Email, with the same 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CentreID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"

            ' Nothing when CentreID_CentreLK is Nothing.
            Return Me.CentreID_CentreLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property CentreID_WorkEmail_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_WorkEmail", sLabel) Then
                ' Default label "Work Email" for key "WorkEmail".
                sLabel = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Hidden in Form mode only when empty or Nothing, regardless of whether
                        ' Email is filled.
                        If Me.CentreID_WorkEmail = "" Then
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
    ''' <summary>
    ''' Mobile1 is limited to 20 characters by its VSEditor mapping; the getter does not check this.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CentreID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"

            ' Null-safe read from the centre lookup.
            Return Me.CentreID_CentreLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property CentreID_Mobile1_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_Mobile1", sLabel) Then
                ' The key "Mobile1" falls back to the spaced text "Mobile 1".
                sLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Empty or Nothing hides the number in Form mode.
                        If Me.CentreID_Mobile1 = "" Then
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
    ''' <summary>
    ''' Address lines are each capped at 50 characters by their VSEditor mapping.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"

            ' Nothing when no centre lookup is set.
            Return Me.CentreID_CentreLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine1_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_AddressLine1", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Each address line is tested on its own, so a centre with only
                        ' AddressLine1 shows that line and hides AddressLine2 in Form mode.
                        If Me.CentreID_AddressLine1 = "" Then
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
    ''' <summary>
    ''' Second address line, mapped to AddressLine2 of tblContact with a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"

            ' Null-safe read; missing centre gives Nothing.
            Return Me.CentreID_CentreLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine2_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_AddressLine2", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' An empty second line is hidden in Form mode.
                        If Me.CentreID_AddressLine2 = "" Then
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
    ''' <summary>
    ''' Town is mapped to tblContact with a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CentreID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"

            ' Nothing without a centre lookup.
            Return Me.CentreID_CentreLK?.Town
        End Get
    End Property
    Public ReadOnly Property CentreID_Town_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_Town", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' An empty town hides the field in Form mode.
                        If Me.CentreID_Town = "" Then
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
    ''' <summary>
    ''' County is mapped to tblContact with a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CentreID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"

            ' Null-safe read from CentreID_CentreLK.
            Return Me.CentreID_CentreLK?.County
        End Get
    End Property
    Public ReadOnly Property CentreID_County_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_County", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' An empty county hides the field in Form mode.
                        If Me.CentreID_County = "" Then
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
    ''' <summary>
    ''' Post code has the shortest limit in this part, 10 characters, as recorded by its attribute.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CentreID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"

            ' Nothing when no centre is loaded.
            Return Me.CentreID_CentreLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property CentreID_PostCode_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_PostCode", sLabel) Then
                ' Key "PostCode" falls back to the spaced text "Post Code".
                sLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' An empty or Nothing post code hides the field in Form mode.
                        If Me.CentreID_PostCode = "" Then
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
    ''' <summary>
    ''' Centre Archive label, sharing the "Archive" language key with the other Archive labels.
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("CentreID_Archive", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property CentreID_Archive_Visible As Boolean
        Get
            ' Without a rule this Archive field is always shown; the view mode does not change the
            ' outcome.
            Select Case UserCodeCheckVisibility("CentreID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode = Me.ViewMode()
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' Centre ID Fields

#Region " Ledger Code Fields "
    ''' <summary>
    ''' Ledger code description is mapped to tblLedgerCode with a 50-character limit.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            ' The non-empty placeholder keeps the field visible in Form mode at design time.
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"

            ' Nothing when LedgerCode_LedgerCodeLK is Nothing.
            Return Me.LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeDsc", sLabel) Then
                ' Default label is "Ledger Code", not "Ledger Code Description", for key
                ' "LedgerCodeDsc".
                sLabel = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Empty or Nothing hides the description in Form mode.
                        If Me.LedgerCode_LedgerCodeDsc = "" Then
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
    ''' <summary>
    ''' Ledger code reference, a separate 50-character column of tblLedgerCode.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"

            ' Null-safe read; missing lookup gives Nothing.
            Return Me.LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeRef", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Hidden in Form mode when empty, independently of the description.
                        If Me.LedgerCode_LedgerCodeRef = "" Then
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
    ''' <summary>
    ''' The type is a plain Integer, not nullable, so the getter must supply a value even without a
    ''' lookup.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            ' Design mode returns 10. LedgerCode_LedgerCodeType_Formatted turns that into "Asset",
            ' and because it is non-zero it keeps the type visible in Form mode.
            If Bootstrapper.IsDesignMode Then Return 10

            ' If(x, 0) turns a missing lookup into 0, so no ledger code and a stored type of 0 are
            ' indistinguishable to the properties below.
            Return If(Me.LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
        End Get
    End Property
    ''' <summary>
    ''' Text shown for the numeric ledger code type, preferring a user-supplied format over the
    ''' built-in names.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            Dim Result = ""
            ' When UserGetFormattedValue returns True, Result after the call is returned as is,
            ' even if empty, and the built-in mapping is skipped.
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", Result) Then
                Return Result
            End If

            ' Only codes 10 and 60 have names here. For example, 60 gives "Income", while 0 (no
            ' lookup) or any other code gives "".
            Select Case Me.LedgerCode_LedgerCodeType
                Case 10
                    Return "Asset"
                Case 60
                    Return "Income"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim sLabel = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeType", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode() = ViewModeEnum.Form Then
                        ' Zero counts as empty, so in Form mode a missing ledger code lookup hides
                        ' the type field, just as an empty string hides a text field.
                        If Me.LedgerCode_LedgerCodeType = 0 Then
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
    ''' <summary>
    ''' The Asset choice has its own rule key, "LedgerCode_LedgerCodeType_Asset". Without a rule it
    ''' is shown in every view mode, whatever the current type value is.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' Ledger Code Fields

#End Region ' Properties
End Class
