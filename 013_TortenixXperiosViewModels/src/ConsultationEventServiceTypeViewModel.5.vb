' Exposes the fields of the audition linked to this consultation event service type as read-only,
' display-ready properties of the view model. Every value property reads through
' Audition_AuditionLK on each access, returns a fixed placeholder in design mode, and falls back
' to the type's default or Nothing when no audition is linked. Each value has companion
' properties. _Label asks UserGetLabelDsc first and then XperiosLanguage, _Formatted asks
' UserGetFormattedValue first and then applies a built-in format, and _Visible asks
' UserCodeCheckVisibility first and then, for most fields, hides empty values in View mode. No
' state is kept here, so each companion recomputes the value it tests on every get.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel

#Region "Audition Properties"

    ''' <summary>
    ''' Visibility is resolved in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the value test below.
    ''' Audition_StartDate comes from elsewhere in the class; comparing it to Nothing compares it
    ''' against the default Date, so an unset date hides the field in View mode while every other
    ''' mode keeps it shown.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Visible As Boolean
        Get
            ' The key passed is the property name without its _Visible suffix, the same naming the
            ' label and formatting hooks use for their keys.
            Select Case UserCodeCheckVisibility("Audition_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        If Audition_StartDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached for any CheckVisibilityEnum value other than the three handled cases, so an
            ' unexpected result hides the field instead of showing it.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each value property carries a VSEditor attribute with two identifiers and, for long text, a
    ''' MaxLength; the getter itself only reads the linked audition.
    ''' </summary>
    <VSEditor("tblAudition", "EndDate")>
    Public ReadOnly Property Audition_EndDate As Date
        Get
            ' Design mode has no linked audition to read, so a fixed placeholder date is returned
            ' to give the designer something to render.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Audition_AuditionLK is read once into a local so the null test and the field
                ' read use the same instance; the code allows it to be Nothing when no audition is
                ' linked.
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    ' Nothing in a Date-returning property yields the default Date (midnight on 1
                    ' January of year 1), not a null, so callers cannot tell a missing audition
                    ' from an unset date.
                    Return Nothing
                Else
                    Return lkVM.EndDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting uses the UI culture rather than CurrentCulture, with a fixed day-month-year
    ''' pattern: 5 March 2024 under an English UI culture gives "05-Mar-24", and with no linked
    ''' audition the default Date gives "01-Jan-01".
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' UserGetFormattedValue gets first say; when it returns True, whatever it left in
            ' formattedValue is returned as is and the built-in format is skipped.
            If Not UserGetFormattedValue("Audition_EndDate", formattedValue) Then
                formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_EndDate)
            End If
            Return formattedValue
        End Get
    End Property
    ''' <summary>
    ''' Labels follow one pattern throughout: a user-supplied description via UserGetLabelDsc wins,
    ''' otherwise XperiosLanguage is asked using the bare field key together with a display text.
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_EndDate", uDsc) Then
                ' Runs only when the hook returned False; the key is the same bare name given as
                ' the second identifier on the field's VSEditor attribute.
                uDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' Uses the same two-stage rule as the start date: in View mode with no explicit override, a
    ''' missing audition or an unset end date hides the field.
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        ' Nothing here means the default Date, which is also exactly what the
                        ' getter returns when no audition is linked, so both cases hide the field.
                        If Audition_EndDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as a non-nullable Guid, so the Return Nothing branch below gives the Guid default
    ''' value rather than a null.
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property Audition_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.AcademicYear
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AcademicYear_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_AcademicYear", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' Unlike the date and text fields, this visibility never looks at the value. With no override
    ''' the field is shown in every view mode, even when no audition is linked, and Case Else hides
    ''' it for any other enum result.
    ''' </summary>
    Public ReadOnly Property Audition_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AcademicYear")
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
    ''' Long text fields declare MaxLength 10000 on the attribute; the getter passes the linked
    ''' audition's text through unchanged, Nothing included.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.FullDsc
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_FullDsc_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_FullDsc", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' In View mode with no override, the field is hidden when the text is empty.
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        ' VB string equality treats Nothing and "" as equal, so this one test
                        ' hides the field both when no audition is linked and when its text is
                        ' blank.
                        If Audition_FullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read-through and design-mode pattern as Audition_FullDsc, returning Nothing
    ''' when no audition is linked.
    ''' </summary>
    <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
    Public ReadOnly Property Audition_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.Audience
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_Audience_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_Audience", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        ' As with FullDsc, Nothing and an empty string both count as empty here.
                        If Audition_Audience = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid. Here Return Nothing does produce a null, which the matching visibility check
    ''' relies on, while design mode always returns a non-null value.
    ''' </summary>
    <VSEditor("tblAudition", "ActivitySection")>
    Public ReadOnly Property Audition_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.ActivitySection
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ActivitySection_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_ActivitySection", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        ' Is Nothing is used instead of = because the value is a nullable Guid; it
                        ' is true when no audition is linked or when the audition's own
                        ' ActivitySection is null.
                        If Audition_ActivitySection Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same nullable pattern as Audition_ActivitySection; a null here is what lets the matching
    ''' visibility property hide the field.
    ''' </summary>
    <VSEditor("tblAudition", "ActivityLevel")>
    Public ReadOnly Property Audition_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.ActivityLevel
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ActivityLevel_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_ActivityLevel", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' Hides in View mode only when the level is null; any non-null Guid keeps the field shown.
    ''' </summary>
    Public ReadOnly Property Audition_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        If Audition_ActivityLevel Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read-through text property; when no audition is linked it returns Nothing.
    ''' </summary>
    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property Audition_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.MinimumRequirements
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_MinimumRequirements_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_MinimumRequirements", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        ' Nothing and "" are equal under VB string comparison, so a missing
                        ' audition and blank requirements both hide the field in View mode.
                        If Audition_MinimumRequirements = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAudition", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property Audition_Instructions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.Instructions
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_Instructions_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_Instructions", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' Text fields share one visibility rule: the explicit override comes first, then empty text is
    ''' hidden in View mode, and everything else is shown.
    ''' </summary>
    Public ReadOnly Property Audition_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        If Audition_Instructions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte limits ages to 0 through 255. With no linked audition the Return Nothing branch yields
    ''' 0, and design mode returns 1.
    ''' </summary>
    <VSEditor("tblAudition", "AgeFrom")>
    Public ReadOnly Property Audition_AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.AgeFrom
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AgeFrom_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_AgeFrom", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' Age visibility never tests the value, so an age of 0 is still shown when nothing is
    ''' specified, including the 0 produced when no audition is linked.
    ''' </summary>
    Public ReadOnly Property Audition_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeFrom")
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
    ''' Mirrors Audition_AgeFrom: 1 in design mode, the linked value otherwise, and 0 when no
    ''' audition is linked.
    ''' </summary>
    <VSEditor("tblAudition", "AgeTo")>
    Public ReadOnly Property Audition_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.AgeTo
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AgeTo_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_AgeTo", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeTo")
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
    ''' Decimal cost. With no linked audition, Return Nothing yields 0, the same value as a free
    ''' audition.
    ''' </summary>
    <VSEditor("tblAudition", "Cost")>
    Public ReadOnly Property Audition_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.Cost
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The "c" format takes its currency symbol and decimals from the current culture, not the UI
    ''' culture used for dates: 12.5 gives "£12.50" under en-GB and "$12.50" under en-US.
    ''' </summary>
    Public ReadOnly Property Audition_Cost_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_Cost", formattedValue) Then
                formattedValue = String.Format("{0:c}", Audition_Cost)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_Cost_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_Cost", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' A zero cost is hidden in View mode, so a free audition and one with no link both show no
    ''' cost there; 0.00 also counts as zero because Decimal equality ignores scale.
    ''' </summary>
    Public ReadOnly Property Audition_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        If Audition_Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, like AcademicYear: no linked audition gives the Guid default, not null.
    ''' </summary>
    <VSEditor("tblAudition", "LedgerCode")>
    Public ReadOnly Property Audition_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.LedgerCode
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_LedgerCode_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_LedgerCode", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' No value test: when nothing is specified, the ledger code stays visible even without a
    ''' linked audition.
    ''' </summary>
    Public ReadOnly Property Audition_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_LedgerCode")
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
    ''' A one-character status code (MaxLength 1); design mode returns "L" so the designer renders
    ''' the Live case.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
    Public ReadOnly Property Audition_AuditionStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "L"
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.AuditionStatus
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the raw code to display text: "L" gives "Live", "P" gives "Pending", and Nothing or any
    ''' other code gives an empty string.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_AuditionStatus", formattedValue) Then
                ' Nothing is handled before the Select Case, so a missing audition goes straight
                ' to the empty result.
                If Audition_AuditionStatus Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case Audition_AuditionStatus
                        Case "L"
                            formattedValue = "Live"
                        Case "P"
                            formattedValue = "Pending"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionStatus_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_AuditionStatus", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("AuditionStatus", "Audition Status")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' Tests the raw code, not the formatted text, so in View mode an unrecognised code such as "X"
    ''' keeps the field visible even though Audition_AuditionStatus_Formatted shows it as empty.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        If Audition_AuditionStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Live option alone, keyed "Audition_AuditionStatus_Live". It never depends
    ''' on the current status, so only a Hide override or an unexpected enum result hides it.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Live")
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
    ''' Same rule for the Pending option, keyed separately so each option can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Pending")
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
    ''' Non-nullable Guid: no linked audition gives the Guid default, and the visibility below never
    ''' tests the value.
    ''' </summary>
    <VSEditor("tblAudition", "VATCode")>
    Public ReadOnly Property Audition_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.VATCode
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_VATCode_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_VATCode", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_VATCode")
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
    ''' Nullable Guid, so a missing audition or an audition with no form gives null, which hides the
    ''' field in View mode.
    ''' </summary>
    <VSEditor("tblAudition", "AdditionalInformationForm")>
    Public ReadOnly Property Audition_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.AdditionalInformationForm
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AdditionalInformationForm_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_AdditionalInformationForm", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        If Audition_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer code read from the linked audition; both design mode and a missing audition give 0
    ''' through Return Nothing.
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceRequired")>
    Public ReadOnly Property Audition_EvidenceRequired As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.EvidenceRequired
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the code to text: 0 gives "Not Required", 1 gives "With Application", and any other
    ''' number, for example 2, gives an empty string.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_EvidenceRequired", formattedValue) Then
                Select Case Audition_EvidenceRequired
                    Case 0
                        formattedValue = "Not Required"
                    Case 1
                        formattedValue = "With Application"
                    Case Else
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_EvidenceRequired", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        ' This zero test hides the field in View mode whenever the code is 0. A
                        ' "Not Required" audition, and one with no link, therefore show no
                        ' evidence field there, even though the formatted text for 0 is not empty.
                        If Audition_EvidenceRequired = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for code 0, keyed with the suffix No; it does not depend on the
    ''' current value.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_No")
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
    ''' Per-option visibility for code 1, keyed with the suffix WithApplication; like the No option,
    ''' it ignores the current value.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_WithApplication")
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
    ''' Evidence text read through from the linked audition, or Nothing when none is linked.
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_EvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return lkVM.EvidenceDsc
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceDsc_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_EvidenceDsc", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return uDsc
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModeEnum.View Then
                        ' Nothing and "" compare equal, so missing and blank evidence text both
                        ' hide the field in View mode.
                        If Audition_EvidenceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag; design mode's Return Nothing and the no-audition branch both give False.
    ''' </summary>
    <VSEditor("tblAudition", "RequestExperience")>
    Public ReadOnly Property Audition_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return False
                Else
                    Return lkVM.RequestExperience
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_RequestExperience_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_RequestExperience", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return uDsc
        End Get
    End Property
    ''' <summary>
    ''' When nothing is specified, the flag is shown whether it is True or False; the value is never
    ''' tested.
    ''' </summary>
    Public ReadOnly Property Audition_RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any enum result other than Hide, Show or Notspecified falls through to here and
            ' hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Audition_RequestExperience: False in design mode and when no audition is
    ''' linked, otherwise the linked audition's flag.
    ''' </summary>
    <VSEditor("tblAudition", "RequestReason")>
    Public ReadOnly Property Audition_RequestReason As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim lkVM = Audition_AuditionLK
                If lkVM Is Nothing Then
                    Return False
                Else
                    Return lkVM.RequestReason
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label lookup: the user description comes first, then XperiosLanguage with the RequestReason
    ''' key.
    ''' </summary>
    Public ReadOnly Property Audition_RequestReason_Label As String
        Get
            Dim uDsc As String = ""
            If Not UserGetLabelDsc("Audition_RequestReason", uDsc) Then
                uDsc = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return uDsc
        End Get
    End Property

#End Region

End Class
