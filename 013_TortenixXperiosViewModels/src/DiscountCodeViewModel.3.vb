' Exposes read-only, display-ready values from the audition record reached through
' Audition_AuditionLK, one region per audition column. Each column has a value property that
' returns a fixed placeholder in design mode, the record's value when a record is linked, and the
' type's default otherwise. Around it sit a Label property, usually a Visible property, and for
' dates, cost and coded fields a Formatted property. Each of these first asks a User hook keyed by
' the property name and falls back to built-in behaviour only when the hook declines. The Visible
' properties read the value property rather than the record, so both share one answer for the
' empty case.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiscountCodeViewModel

#Region "LKAudition - StartDate (Date)"
    ''' <summary>
    ''' The VSEditor attribute names table tblAudition and the column this property reads. Every
    ''' value property below has the same three steps in the same order, so a change to how one
    ''' field is loaded usually belongs in all of them.
    ''' </summary>
    <VSEditor("tblAudition", "StartDate")>
    Public ReadOnly Property Audition_StartDate As Date
        Get
            ' The design-mode test comes first, so a designer surface gets sample data without
            ' touching Audition_AuditionLK, which may have nothing to load at design time.
            If Bootstrapper.IsDesignMode Then
                ' The string literal becomes a Date through Visual Basic's implicit string-to-Date
                ' conversion at run time, which depends on the current culture's date parsing.
                Return "01-Jan-2000"
            End If
            If Audition_AuditionLK Is Nothing Then
                ' Nothing returned from a Date property becomes the Date default (the minimum Date
                ' value), not a null. Audition_StartDate_Visible compares against exactly that
                ' value to decide whether a date exists.
                Return Nothing
            Else
                Return Audition_AuditionLK.StartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the start date. A user hook may supply the whole string.
    ''' Otherwise the built-in day-month-year pattern is applied.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Formatted As String
        Get
            Dim ret As String = ""
            ' The hook gets the property name and ret. When it returns True, ret is returned
            ' exactly as it stands after the call, and the built-in formatting is skipped.
            If UserGetFormattedValue("Audition_StartDate", ret) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. The month name comes from CurrentUICulture, so it follows the interface
                ' language rather than the regional format settings. With no linked audition, the
                ' minimum Date is formatted here instead of an empty string.
                ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_StartDate)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption for the start date. The user hook wins when it returns True. Otherwise
    ''' the language table is consulted.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_StartDate", ret) = False Then
                ' The language key is the bare column name, while the hook key carries the
                ' Audition_ prefix. Renaming one does not affect the other, and "Start Date" is
                ' only the fallback when the language table has no entry.
                ret = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the start date is shown. An explicit Hide or Show from the user hook is
    ''' final. Only Notspecified falls through to the built-in rule, which hides an empty date in
    ''' view mode only.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified is the only branch where the view mode matters. In any other mode
                ' the field stays visible, so empty dates can still be entered or seen.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' Equality with Nothing is true when the date is the default Date value.
                        ' That happens when no audition is linked or the stored date is the
                        ' default, so either case hides the field.
                        Return If(Audition_StartDate = Nothing, False, True)
                    End If
                    Return True
                ' Any enum value other than the three handled ones hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - EndDate (Date)"
    ''' <summary>
    ''' Mirrors the start date. No check ties the two dates together, so an end date earlier than
    ''' the start date is passed through unchanged.
    ''' </summary>
    <VSEditor("tblAudition", "EndDate")>
    Public ReadOnly Property Audition_EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.EndDate
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Audition_EndDate", ret) = False Then
                ' Uses the same pattern and culture as the start date, so both dates line up when
                ' shown side by side.
                ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_EndDate)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_EndDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' In view mode, hides the end date on the same default-value test used for
                        ' the start date.
                        Return If(Audition_EndDate = Nothing, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - AcademicYear (Guid)"
    ''' <summary>
    ''' AcademicYear is a non-nullable Guid. With no linked audition, Nothing becomes the default
    ''' Guid value rather than a missing value, so callers cannot tell "no record" from a stored
    ''' default by this property alone.
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property Audition_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AcademicYear_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_AcademicYear", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date fields, a Notspecified answer resolves to True in every mode. The academic
    ''' year is therefore shown in view mode even when no audition is linked.
    ''' </summary>
    Public ReadOnly Property Audition_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - FullDsc (String)"
    ''' <summary>
    ''' MaxLength 10000 is passed to the attribute for this long-text column, and the other
    ''' free-text columns below carry the same value.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            End If
            If Audition_AuditionLK Is Nothing Then
                ' For a String property, Nothing is a real null reference, unlike the value-type
                ' fields where it becomes a default value. Callers that use string members on the
                ' result must allow for null.
                Return Nothing
            Else
                Return Audition_AuditionLK.FullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_FullDsc_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_FullDsc", ret) = False Then
                ' The fallback caption is "Full", not the column name. Callers relying on a
                ' default label should expect that text.
                ret = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' Visual Basic's = operator treats a Nothing string as equal to "". So, in
                        ' view mode, both a missing audition and an empty description hide the
                        ' field.
                        Return If(Audition_FullDsc = "", False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - Audience (String)"
    <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
    Public ReadOnly Property Audition_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.Audience
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_Audience_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_Audience", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' Hides the audience in view mode when it is Nothing or empty, by the same
                        ' string comparison rule as the description.
                        Return If(Audition_Audience = "", False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - ActivitySection (Guid)"
    ''' <summary>
    ''' ActivitySection is a nullable Guid, so a missing audition produces a value with HasValue
    ''' False rather than a default Guid. The design-mode placeholder does carry a value, so the
    ''' field appears in designers.
    ''' </summary>
    <VSEditor("tblAudition", "ActivitySection")>
    Public ReadOnly Property Audition_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                ' The record's value is returned as is, so a linked audition without an activity
                ' section also yields no value.
                Return Audition_AuditionLK.ActivitySection
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_ActivitySection_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_ActivitySection", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' In view mode, visibility tracks HasValue. It is hidden both when no
                        ' audition is linked and when the linked audition has no section.
                        Return If(Audition_ActivitySection.HasValue = False, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - ActivityLevel (Guid)"
    <VSEditor("tblAudition", "ActivityLevel")>
    Public ReadOnly Property Audition_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                ' Reads the nullable activity level in the same way as the activity section, so
                ' both share the same empty handling.
                Return Audition_AuditionLK.ActivityLevel
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_ActivityLevel_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_ActivityLevel", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' Hides the activity level in view mode when the nullable value is empty.
                        Return If(Audition_ActivityLevel.HasValue = False, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - MinimumRequirements (String)"
    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property Audition_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.MinimumRequirements
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_MinimumRequirements_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_MinimumRequirements", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' Hides the minimum requirements in view mode when the text is Nothing or
                        ' empty.
                        Return If(Audition_MinimumRequirements = "", False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - Instructions (String)"
    <VSEditor("tblAudition", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property Audition_Instructions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.Instructions
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_Instructions_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_Instructions", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' Hides the instructions in view mode when the text is Nothing or empty.
                        Return If(Audition_Instructions = "", False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - AgeFrom (Byte)"
    ''' <summary>
    ''' AgeFrom is a Byte, so it only holds 0 to 255. With no linked audition, Nothing yields 0.
    ''' </summary>
    <VSEditor("tblAudition", "AgeFrom")>
    Public ReadOnly Property Audition_AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is 1, not 0, so designers show a visible number in
                ' the field.
                Return 1
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.AgeFrom
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AgeFrom_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_AgeFrom", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Notspecified answer resolves to True in every mode, so an age of 0 is
                    ' still shown in view mode.
                    If Me.ViewMode = ModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - AgeTo (Byte)"
    <VSEditor("tblAudition", "AgeTo")>
    Public ReadOnly Property Audition_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.AgeTo
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AgeTo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_AgeTo", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with AgeFrom, AgeTo stays visible in every mode unless the hook hides it.
                    ' No rule compares the two ages.
                    If Me.ViewMode = ModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - Cost (Decimal)"
    ''' <summary>
    ''' Cost is a Decimal. With no linked audition, Nothing yields 0, the same as a free audition.
    ''' </summary>
    <VSEditor("tblAudition", "Cost")>
    Public ReadOnly Property Audition_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.Cost
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_Cost_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Audition_Cost", ret) = False Then
                ' The "c" currency format has no provider here, so it uses CurrentCulture rather
                ' than the CurrentUICulture used for the dates. For example, 12.5 under en-US
                ' gives "$12.50".
                ret = String.Format("{0:c}", Audition_Cost)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_Cost_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_Cost", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' In view mode, a cost of exactly 0 hides the field. A free audition and a
                        ' missing audition are therefore both hidden.
                        Return If(Audition_Cost = 0, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - LedgerCode (Guid)"
    <VSEditor("tblAudition", "LedgerCode")>
    Public ReadOnly Property Audition_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                ' Returns the linked record's ledger code. With no linked audition, Nothing yields
                ' the default Guid rather than an empty value.
                Return Audition_AuditionLK.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_LedgerCode_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_LedgerCode", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Notspecified answer resolves to True in every mode, so the ledger code
                    ' stays visible even without a linked audition.
                    If Me.ViewMode = ModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - AuditionStatus (String)"
    ''' <summary>
    ''' MaxLength 1 matches the single-letter status codes that Audition_AuditionStatus_Formatted
    ''' translates.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
    Public ReadOnly Property Audition_AuditionStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder "L" lets designers show the formatted text "Live" rather than an
                ' empty string.
                Return "L"
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.AuditionStatus
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionStatus_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Audition_AuditionStatus", ret) = False Then
                ' Returns an empty string early when there is no status, for example when no
                ' audition is linked.
                If Audition_AuditionStatus Is Nothing Then Return ""
                ' Each branch returns directly, so the literal English text never passes through
                ' the language table. ret is only returned when the hook has handled the value.
                ' For example, "P" gives "Pending", and an unknown code such as "X" gives "".
                Select Case Audition_AuditionStatus
                    Case "L" : Return "Live"
                    Case "P" : Return "Pending"
                    Case Else : Return ""
                End Select
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionStatus_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_AuditionStatus", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AuditionStatus", "Audition Status")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' In view mode, a Nothing or empty status hides the field. The
                        ' single-letter code is tested, not the formatted text, so an unknown code
                        ' stays visible even though it formats to "".
                        Return If(Audition_AuditionStatus = "", False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls one status option on its own, using a suffixed hook key. With no hook answer it is
    ''' shown in every mode, regardless of the current status value.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the same per-option rule for the Pending choice, keyed separately so a hook can hide
    ''' one option and keep the other.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - VATCode (Guid)"
    <VSEditor("tblAudition", "VATCode")>
    Public ReadOnly Property Audition_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.VATCode
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_VATCode_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_VATCode", ret) = False Then
                ' The fallback caption is "VATCode" with no space, unlike the spaced defaults of
                ' the other fields.
                ret = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Notspecified answer resolves to True in every mode, so the VAT code is
                    ' shown even without a linked audition.
                    If Me.ViewMode = ModeEnum.View Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - AdditionalInformationForm (Guid)"
    ''' <summary>
    ''' AdditionalInformationForm is a nullable Guid, handled like ActivitySection. No form and no
    ''' linked audition both give a value with HasValue False.
    ''' </summary>
    <VSEditor("tblAudition", "AdditionalInformationForm")>
    Public ReadOnly Property Audition_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AdditionalInformationForm_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_AdditionalInformationForm", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' In view mode, the field is hidden when the nullable form reference has
                        ' no value.
                        Return If(Audition_AdditionalInformationForm.HasValue = False, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - EvidenceRequired (Integer)"
    ''' <summary>
    ''' EvidenceRequired is stored as an Integer but compared against
    ''' AuditionModel.EvidenceRequiredEnum members. Those comparisons rely on the enum converting to
    ''' Integer.
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceRequired")>
    Public ReadOnly Property Audition_EvidenceRequired As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.EvidenceRequired
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceRequired_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Audition_EvidenceRequired", ret) = False Then
                ' Only the No and WithApplication members are given text. Any other integer,
                ' including one with no matching enum member, formats to "". As with the status,
                ' the text is literal English returned directly.
                Select Case Audition_EvidenceRequired
                    Case AuditionModel.EvidenceRequiredEnum.No : Return "Not Required"
                    Case AuditionModel.EvidenceRequiredEnum.WithApplication : Return "With Application"
                    Case Else : Return ""
                End Select
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceRequired_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_EvidenceRequired", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' In view mode, the field is hidden when the value equals the No member,
                        ' so "Not Required" is never displayed in view mode unless a hook forces
                        ' Show.
                        Return If(Audition_EvidenceRequired = AuditionModel.EvidenceRequiredEnum.No, False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Controls the No option on its own under its own hook key. It defaults to shown in every
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same per-option rule applies to the WithApplication choice, independent of the current
    ''' EvidenceRequired value.
    ''' </summary>
    Public ReadOnly Property Audition_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - EvidenceDsc (String)"
    <VSEditor("tblAudition", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_EvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.EvidenceDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceDsc_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_EvidenceDsc", ret) = False Then
                ' The fallback caption is "Evidence", dropping the Dsc suffix used in the key.
                ret = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Audition_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.View Then
                        ' Hides the evidence description in view mode when it is Nothing or empty.
                        Return If(Audition_EvidenceDsc = "", False, True)
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "LKAudition - RequestExperience (Boolean)"
    ''' <summary>
    ''' RequestExperience is a Boolean. With no linked audition, Nothing yields False, which cannot
    ''' be told apart from a linked audition that has it switched off.
    ''' </summary>
    <VSEditor("tblAudition", "RequestExperience")>
    Public ReadOnly Property Audition_RequestExperience As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If Audition_AuditionLK Is Nothing Then
                Return Nothing
            Else
                Return Audition_AuditionLK.RequestExperience
            End If
        End Get
    End Property

    ''' <summary>
    ''' This field has only a value and a label here. No Visible property is defined for it in this
    ''' region.
    ''' </summary>
    Public ReadOnly Property Audition_RequestExperience_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Audition_RequestExperience", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return ret
        End Get
    End Property
#End Region

End Class
