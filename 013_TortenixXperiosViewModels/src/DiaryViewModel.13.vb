' Exposes read-only display fields of the diary entry referred to as OriginalDiaryID, each paired
' with a label and a visibility flag, and some with a formatted text. Value getters return fixed
' sample values while Bootstrapper reports design mode. Otherwise they read the field from
' OriginalDiaryID_DiaryLK through null-conditional access, so a missing record gives Nothing, 0 or
' False rather than an exception. Label, visibility and formatted getters first give the
' UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue hooks a chance to decide,
' keyed by the property name, before applying their own default. Visibility getters call the
' matching value getter, so each binding refresh reads OriginalDiaryID_DiaryLK again.
Imports System.ComponentModel
Imports Tortenix.Xperios.ViewModels.Commands
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Partial Public Class DiaryViewModel
#Region " DiaryID "
    ''' <summary>
    ''' The attribute pairs this property with the AcademicYear column of tblDiary; the key string
    ''' passed to the hooks below is this property's own name, so renaming the property means
    ''' changing those literals too.
    ''' </summary>
    <VSEditor("tblDiary", "AcademicYear")>
    Public ReadOnly Property OriginalDiaryID_AcademicYear As Nullable(Of Guid)
        Get
            ' In design mode no diary record is loaded, so a fixed Guid is returned and the bound
            ' control has a non-empty value to render.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. operator gives Nothing when OriginalDiaryID_DiaryLK is Nothing, so an
                ' unset or unresolved original diary appears as an empty Guid? instead of
                ' throwing.
                Return OriginalDiaryID_DiaryLK?.AcademicYear
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the AcademicYear field; every *_Label getter in this region follows the same
    ''' two-step lookup, differing only in the keys and default text.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_AcademicYear_Label As String
        Get
            Dim sLabel As String = ""
            ' The hook receives sLabel and returns True when it has supplied a caption; in that
            ' case sLabel is returned as the hook left it, which stays empty unless the hook
            ' writes to it.
            If UserGetLabelDsc("OriginalDiaryID_AcademicYear", sLabel) = False Then
                ' The fallback is looked up by the bare column name, not the OriginalDiaryID_
                ' prefixed name, so this caption is shared with any other field that uses the
                ' "AcademicYear" language key; the second argument is the text used when no
                ' translation exists.
                sLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the AcademicYear field is shown; the same three-way rule is used by every
    ''' *_Visible getter here that has a value to test.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_AcademicYear_Visible As Boolean
        Get
            ' The hook's answer takes priority: an explicit Hide or Show ends the decision
            ' regardless of view mode or value.
            Select Case UserCodeCheckVisibility("OriginalDiaryID_AcademicYear")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no explicit rule, visibility depends on view mode and, in Display mode, on
                ' whether the field holds a value.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode an empty field is hidden; for example, when no original
                        ' diary is loaded the value getter returns Nothing and the field
                        ' disappears.
                        If OriginalDiaryID_AcademicYear Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any mode other than Display the field is shown even when empty.
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read from the same OriginalDiaryID_DiaryLK record as AcademicYear, so both become Nothing
    ''' together when that record is absent.
    ''' </summary>
    <VSEditor("tblDiary", "AcademicYearTerm")>
    Public ReadOnly Property OriginalDiaryID_AcademicYearTerm As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when no original diary record is available, which the visibility getter
                ' below treats as empty in Display mode.
                Return OriginalDiaryID_DiaryLK?.AcademicYearTerm
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_AcademicYearTerm_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_AcademicYearTerm", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_AcademicYearTerm_Visible As Boolean
        Get
            ' Same Hide/Show/Notspecified rule as AcademicYear, keyed by this property's name.
            Select Case UserCodeCheckVisibility("OriginalDiaryID_AcademicYearTerm")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If OriginalDiaryID_AcademicYearTerm Is Nothing Then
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
    ''' Column ActivityPlanYear of tblDiary, exposed as a nullable Guid in the same way as the
    ''' academic year fields.
    ''' </summary>
    <VSEditor("tblDiary", "ActivityPlanYear")>
    Public ReadOnly Property OriginalDiaryID_ActivityPlanYear As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return OriginalDiaryID_DiaryLK?.ActivityPlanYear
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ActivityPlanYear_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_ActivityPlanYear", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Display mode when the value is Nothing, including when no original diary record is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ActivityPlanYear")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If OriginalDiaryID_ActivityPlanYear Is Nothing Then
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
    ''' Column Assessment of tblDiary; design mode returns the same fixed Guid as the other Guid
    ''' fields.
    ''' </summary>
    <VSEditor("tblDiary", "Assessment")>
    Public ReadOnly Property OriginalDiaryID_Assessment As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return OriginalDiaryID_DiaryLK?.Assessment
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_Assessment_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_Assessment", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Follows the shared rule: explicit hook result first, then hide-if-Nothing in Display mode
    ''' only.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_Assessment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_Assessment")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If OriginalDiaryID_Assessment Is Nothing Then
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
    ''' ContactCategory has label and visibility getters with the same pattern, using the language
    ''' key "ContactCategory".
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_ContactCategory_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_ContactCategory", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ContactCategory")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Uses = Nothing instead of Is Nothing: for a value type this matches the
                        ' type's default value, and for a String it matches both Nothing and an
                        ' empty string, so either counts as empty here.
                        If OriginalDiaryID_ContactCategory = Nothing Then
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
    ''' Column RegisterKey of tblDiary, returned as a nullable Guid from the original diary record.
    ''' </summary>
    <VSEditor("tblDiary", "RegisterKey")>
    Public ReadOnly Property OriginalDiaryID_RegisterKey As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return OriginalDiaryID_DiaryLK?.RegisterKey
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_RegisterKey_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_RegisterKey", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_RegisterKey_Visible As Boolean
        Get
            ' Hidden in Display mode only when the key is Nothing; Edit-type modes always show it
            ' unless the hook says Hide.
            Select Case UserCodeCheckVisibility("OriginalDiaryID_RegisterKey")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If OriginalDiaryID_RegisterKey Is Nothing Then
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
    ''' Integer column, so unlike the Guid fields it cannot be Nothing; design mode returns 1 so the
    ''' field is non-zero while designing.
    ''' </summary>
    <VSEditor("tblDiary", "SessionNo")>
    Public ReadOnly Property OriginalDiaryID_SessionNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If() coalesces the nullable result of ?. to 0, so both a missing record and a
                ' stored zero come back as 0.
                Return If(OriginalDiaryID_DiaryLK?.SessionNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_SessionNo_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_SessionNo", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_SessionNo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' On an Integer, = Nothing compares with 0; e.g. SessionNo 0, or no record
                        ' at all, hides the field in Display mode, while SessionNo 3 shows it.
                        If OriginalDiaryID_SessionNo = Nothing Then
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
    ''' Integer column coalesced to 0 the same way as SessionNo, so a missing record and a zero
    ''' duration look identical.
    ''' </summary>
    <VSEditor("tblDiary", "Duration")>
    Public ReadOnly Property OriginalDiaryID_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(OriginalDiaryID_DiaryLK?.Duration, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_Duration_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_Duration", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_Duration")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A Duration of 0 hides the field in Display mode; any non-zero value,
                        ' negative included, shows it.
                        If OriginalDiaryID_Duration = Nothing Then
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
    ''' Nullable date; design mode returns a fixed date parsed with CDate, otherwise Nothing when no
    ''' original diary record is loaded.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public ReadOnly Property OriginalDiaryID_StartDateTime As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return OriginalDiaryID_DiaryLK?.StartDateTime
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text for displaying StartDateTime; UserGetFormattedValue may supply it, otherwise a short
    ''' date format is applied.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_StartDateTime_Formatted As String
        Get
            Dim sFormattedValue As String = ""
            ' When the hook returns True, its text is used as-is and the built-in date format is
            ' skipped.
            If UserGetFormattedValue("OriginalDiaryID_StartDateTime", sFormattedValue) = False Then
                ' A missing date leaves the text empty rather than formatting Nothing.
                If OriginalDiaryID_StartDateTime IsNot Nothing Then
                    ' The pattern gives two-digit day, abbreviated month and two-digit year, with
                    ' the month name taken from the current UI culture; for example the
                    ' design-mode value formats as "01-Jan-00" under an English UI culture.
                    sFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OriginalDiaryID_StartDateTime)
                End If
            End If
            Return sFormattedValue
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_StartDateTime_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_StartDateTime", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_StartDateTime")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' The visibility test checks the raw nullable date, not the formatted
                        ' text, so a hook-supplied format does not change when the field is
                        ' hidden.
                        If OriginalDiaryID_StartDateTime Is Nothing Then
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
    ''' Integer column coalesced to 0 when no record is loaded; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDiary", "PupilOffset")>
    Public ReadOnly Property OriginalDiaryID_PupilOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(OriginalDiaryID_DiaryLK?.PupilOffset, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_PupilOffset_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_PupilOffset", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_PupilOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_PupilOffset")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' = Nothing means 0 here, so a PupilOffset of 0 is hidden in Display mode
                        ' while negative or positive offsets are shown.
                        If OriginalDiaryID_PupilOffset = Nothing Then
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
    ''' Column VenueRoom of tblDiary, exposed as a nullable Guid read from the original diary
    ''' record.
    ''' </summary>
    <VSEditor("tblDiary", "VenueRoom")>
    Public ReadOnly Property OriginalDiaryID_VenueRoom As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return OriginalDiaryID_DiaryLK?.VenueRoom
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_VenueRoom_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_VenueRoom", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_VenueRoom")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Hidden in Display mode when no venue room is set or no record is loaded.
                        If OriginalDiaryID_VenueRoom Is Nothing Then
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
    ''' Column TaskResult of tblDiary, read from the original diary record as a nullable Guid.
    ''' </summary>
    <VSEditor("tblDiary", "TaskResult")>
    Public ReadOnly Property OriginalDiaryID_TaskResult As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return OriginalDiaryID_DiaryLK?.TaskResult
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_TaskResult_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_TaskResult", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_TaskResult")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Same empty test as the other Guid fields: Is Nothing hides the field
                        ' only in Display mode.
                        If OriginalDiaryID_TaskResult Is Nothing Then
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
    ''' One-character code column; design mode returns "C", which the formatted getter maps to
    ''' "Consultations".
    ''' </summary>
    <VSEditor("tblDiary", "DiaryEntryType", MaxLength:=1)>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                ' Returns Nothing, not an empty string, when no original diary record is loaded.
                Return OriginalDiaryID_DiaryLK?.DiaryEntryType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-character entry type code into display text unless UserGetFormattedValue
    ''' supplies its own.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_Formatted As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("OriginalDiaryID_DiaryEntryType", sFormattedValue) = False Then
                ' A Nothing code yields empty text before the Select Case is reached.
                If OriginalDiaryID_DiaryEntryType Is Nothing Then
                    sFormattedValue = ""
                Else
                    ' Each known code maps to one fixed string; e.g. "G" gives
                    ' "ScheduledGroupMember" and "O" gives "Other Entries".
                    Select Case OriginalDiaryID_DiaryEntryType
                        Case "C"
                            sFormattedValue = "Consultations"
                        Case "E"
                            sFormattedValue = "ScheduledEventDelegate"
                        Case "G"
                            sFormattedValue = "ScheduledGroupMember"
                        Case "O"
                            sFormattedValue = "Other Entries"
                        Case "S"
                            sFormattedValue = "ScheduledTuitionApplicant"
                        ' Any other code, including an empty string, produces empty text rather
                        ' than the raw code.
                        Case Else
                            sFormattedValue = ""
                    End Select
                End If
            End If
            Return sFormattedValue
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_DiaryEntryType", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the entry type field itself, separate from the per-option flags below.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_DiaryEntryType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB string comparison treats Nothing and "" as equal, so both a missing
                        ' record and an empty code hide the field in Display mode.
                        If OriginalDiaryID_DiaryEntryType = "" Then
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
    ''' Visibility of the "C" option of the entry type; when the hook gives no rule the option is
    ''' shown in every view mode, with no check of the current value.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_Consultations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_DiaryEntryType_Consultations")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the "E" option, following the same rule: shown unless the hook returns Hide or an
    ''' unhandled enum value.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_ScheduledEventDelegate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_DiaryEntryType_ScheduledEventDelegate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the "G" option; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_ScheduledGroupMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_DiaryEntryType_ScheduledGroupMember")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the "O" option; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_OtherEntries_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_DiaryEntryType_OtherEntries")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the "S" option; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_DiaryEntryType_ScheduledTuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_DiaryEntryType_ScheduledTuitionApplicant")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column; a missing record is coalesced to False, the same value as a stored False.
    ''' </summary>
    <VSEditor("tblDiary", "AllDayEvent")>
    Public ReadOnly Property OriginalDiaryID_AllDayEvent As Boolean
        Get
            ' Design mode also returns False, so the designer shows the unchecked state.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(OriginalDiaryID_DiaryLK?.AllDayEvent, False)
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_AllDayEvent_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_AllDayEvent", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_AllDayEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_AllDayEvent")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook rule the field is shown in every view mode, Display included,
                    ' so a False value is still displayed.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean column coalesced to False when no original diary record is loaded.
    ''' </summary>
    <VSEditor("tblDiary", "Reminder")>
    Public ReadOnly Property OriginalDiaryID_Reminder As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(OriginalDiaryID_DiaryLK?.Reminder, False)
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_Reminder_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_Reminder", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_Reminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_Reminder")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with AllDayEvent, Notspecified shows the field in every view mode
                    ' whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Integer column coalesced to 0 when no record is loaded; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDiary", "ReminderMinutesBeforeStart")>
    Public ReadOnly Property OriginalDiaryID_ReminderMinutesBeforeStart As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(OriginalDiaryID_DiaryLK?.ReminderMinutesBeforeStart, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ReminderMinutesBeforeStart_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_ReminderMinutesBeforeStart", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_ReminderMinutesBeforeStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ReminderMinutesBeforeStart")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' = Nothing compares with 0, so a reminder set 0 minutes before start is
                        ' hidden in Display mode just like a missing record, while 15 would be
                        ' shown.
                        If OriginalDiaryID_ReminderMinutesBeforeStart = Nothing Then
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
    ''' Text column limited to 20 characters by the attribute; design mode returns a descriptive
    ''' sample string instead of data.
    ''' </summary>
    <VSEditor("tblDiary", "TeachingGroup", MaxLength:=20)>
    Public ReadOnly Property OriginalDiaryID_TeachingGroup As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeachingGroup Value)"
            Else
                ' Nothing when no original diary record is loaded.
                Return OriginalDiaryID_DiaryLK?.TeachingGroup
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_TeachingGroup_Label As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OriginalDiaryID_TeachingGroup", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TeachingGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_TeachingGroup")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Comparing with "" also matches Nothing in VB, so both a missing record
                        ' and an empty group name hide the field in Display mode.
                        If OriginalDiaryID_TeachingGroup = "" Then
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

#End Region
End Class
