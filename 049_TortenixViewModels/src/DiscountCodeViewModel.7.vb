' Shows fields of a linked exam session and a linked event on the record card for a
' DiscountCodeModel, next to the record's own fields. Each field is a group of read-only
' properties: a value getter that reads through a lookup object, a _Label getter that asks a user
' hook before the shared text table, a _Formatted getter for dates, and a _Visible getter where
' user code decides first, then view mode and emptiness. Exam-session values come from
' ExamSession_ExamSessionLK. Event values come from EventID_EventLK, which resolves EventID
' against the EventLK list and caches the match in m_EventID_EventLK. Every value getter checks
' design mode before it touches a lookup. The EventID_EventLK setter is the only member here that
' changes record state, by writing EventID and Modified.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class DiscountCodeViewModel 
    Inherits RecordCardBaseViewModel(Of DiscountCodeModel)


#Region "Record Properties Overrides"
    ''' <summary>
    ''' Each ExamSession_* field passes a value through from ExamSession_ExamSessionLK and comes
    ''' with a label and a visibility rule. The string key passed to the user hooks must match the
    ''' property name, or the overrides are never found.
    ''' </summary>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm As Guid?
        Get
            ' Design mode returns a fixed sample value, so the designer can render without a
            ' loaded record or lookup.
            If Bootstrapper.isDesignMode() Then
                ' Guid.Parse returns a Guid that widens to Guid?, so this sample always has
                ' HasValue True and the read-only rule below shows the row in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The property is Guid?, so a missing lookup yields a null value here, and the
            ' visibility check below can detect it with HasValue.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' The getter keeps no copy of its own, so each read reflects whatever
            ' ExamSession_ExamSessionLK returns at that moment, and swapping the lookup changes
            ' this value and its visibility on the next read.
            Return ExamSession_ExamSessionLK.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
        Get
            ' When UserGetLabelDsc returns True, m_Label is returned as it stands after that call,
            ' with no fallback to the text table.
            Dim m_Label As String = ""
            ' A user override of the label wins when UserGetLabelDsc returns True. Otherwise the
            ' text table is queried by column name, with the English text as the default.
            If Not UserGetLabelDsc("ExamSession_AdditionalInformationForm", m_Label) = True Then
                ' The text key is the bare column name while the hook key carries the ExamSession_
                ' prefix, so a rename has to keep each key in step with its own side.
                m_Label = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible As Boolean
        Get
            ' IsVisible is never assigned after this line. Each handled case returns directly, and
            ' the variable only supplies the result when no case matches.
            Dim IsVisible As Boolean = False
            ' ForceHide and ForceShow from user code always beat the mode-based rule below.
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
            ' The hook is consulted before the value is read, so ForceHide and ForceShow decide
            ' the result without evaluating ExamSession_AdditionalInformationForm or touching the
            ' lookup.
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    ' In read-only mode an empty value is hidden so the card shows no blank rows.
                    ' In edit mode the field is always shown.
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' Example: in read-only mode with no exam session loaded, the value getter
                        ' returns Nothing, HasValue is False and the row is hidden. Once the
                        ' session supplies a value, the same read returns True.
                        If ExamSession_AdditionalInformationForm.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    ' In edit mode the row stays even for a null value, so the field appears blank
                    ' rather than disappearing while the record is being edited.
                    Return True
            End Select
            ' This is reached only for a CheckVisibilityEnum value other than the three handled
            ' above, and such a value hides the field.
            Return IsVisible
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments name the table and column of the linked value. This getter never
    ''' reads them, so they have to be kept in line with the property by hand when either changes.
    ''' </summary>
    <VSEditor("tblExamSession", "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate As Date
        Get
            If Bootstrapper.isDesignMode() Then
                ' The string is converted to Date implicitly. This needs Option Strict Off, and
                ' the text is parsed under the current culture.
                Return "01-Jan-2000"
            End If
            ' Date is not nullable, so Nothing becomes Date.MinValue. The visibility check relies
            ' on that value to mean "no date".
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' Any time part held by the returned Date is kept here. The dd-MMM-yy pattern in
            ' ExamSession_OpenDate_Formatted only leaves it out of the displayed text.
            Return ExamSession_ExamSessionLK.OpenDate
        End Get
    End Property
    Public ReadOnly Property ExamSession_OpenDate_Formatted As String
        Get
            ' CurrentUICulture supplies the month abbreviation, so the month name follows the
            ' display language, while the design-mode string above is converted under the current
            ' culture, which may differ.
            Dim m_Value As String = ""
            ' A user formatter takes precedence. The fallback gives a two-digit day, the month
            ' abbreviation from the UI culture and a two-digit year.
            If Not UserGetFormattedValue("ExamSession_OpenDate", m_Value) = True Then
                ' With no lookup this formats Date.MinValue rather than an empty string. Callers
                ' that need a blank should check the _Visible property first.
                m_Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_OpenDate)
            End If
            Return m_Value
        End Get
    End Property
    Public ReadOnly Property ExamSession_OpenDate_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_OpenDate", m_Label) = True Then
                ' Nothing caches the label, so the text table is queried again on every read and a
                ' changed entry shows on the next read.
                m_Label = EnsembleViewModel.GetTextString("OpenDate", "Open Date")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_OpenDate_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            ' Each field passes its own property name to the hook, so user code can hide or force
            ' the open date without affecting the close date or any other field.
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_OpenDate")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' Comparing with Nothing tests against Date.MinValue. A missing lookup
                        ' therefore hides the date in read-only mode.
                        If ExamSession_OpenDate = Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    ' Example: with no exam session in edit mode this returns True, and
                    ' ExamSession_OpenDate_Formatted then shows Date.MinValue, which reads
                    ' "01-Jan-01" under an English UI culture.
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate As Date
        Get
            If Bootstrapper.isDesignMode() Then
                ' The close date uses the same sample as the open date, so the two always render
                ' identically in design mode.
                Return "01-Jan-2000"
            End If
            ' A missing exam session gives Date.MinValue for the close date too, which the
            ' read-only rule hides but the formatted text still renders.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.CloseDate
        End Get
    End Property
    Public ReadOnly Property ExamSession_CloseDate_Formatted As String
        Get
            Dim m_Value As String = ""
            If Not UserGetFormattedValue("ExamSession_CloseDate", m_Value) = True Then
                ' Only the displayed text is formatted. ExamSession_CloseDate_Visible tests the
                ' raw Date, so a user formatter returning an empty string does not hide the row.
                m_Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_CloseDate)
            End If
            Return m_Value
        End Get
    End Property
    Public ReadOnly Property ExamSession_CloseDate_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_CloseDate", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("CloseDate", "Close Date")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_CloseDate_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            ' The close date has its own hook key, so a rule set under "ExamSession_OpenDate" has
            ' no effect here.
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_CloseDate")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' Example: a session whose CloseDate is Date.MinValue but whose OpenDate
                        ' is set shows only the open date in read-only mode, since each date is
                        ' tested on its own.
                        If ExamSession_CloseDate = Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                ' Design mode reports the flag as False, and under the Default rule the row is
                ' still shown, so the designer displays a False flag rather than no row.
                Return False
            End If
            ' Nothing converts to False for Boolean, so a missing lookup cannot be told apart from
            ' an unset flag.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' The flag is returned exactly as read from the lookup, and for visibility both True
            ' and False count as content.
            Return ExamSession_ExamSessionLK.RequestSubject
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestSubject_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestSubject", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("RequestSubject", "Request Subject")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestSubject_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_RequestSubject")
            ' For flags the mode check has no effect, so the user hook is the only way this row
            ' can be hidden.
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    ' Flags have no empty state to test. Under Default they are shown in both
                    ' modes, including when False.
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' RequestGrade is read on each access, so a change on the exam session lookup shows on
            ' the next read with no refresh call from this class.
            Return ExamSession_ExamSessionLK.RequestGrade
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestGrade_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestGrade", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("RequestGrade", "Request Grade")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestGrade_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_RequestGrade")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    ' With the Default rule this field is shown whether or not an exam session is
                    ' linked, so a missing session shows as a False grade flag.
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' This view model offers no setter for the request flags, so the card can display them
            ' but cannot change them.
            Return ExamSession_ExamSessionLK.RequestTimeSlot
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTimeSlot", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("RequestTimeSlot", "Request Time Slot")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            ' Every field's visibility getter makes its own hook call, so a card showing all
            ' fields calls UserCodeCheckVisibility once per field each time visibility is read.
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                ' Every Request flag shares this False design-mode sample, so none of them can be
                ' hidden by the Default rule in the designer.
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            Return ExamSession_ExamSessionLK.RequestUnavailableDates
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestUnavailableDates", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("RequestUnavailableDates", "Request Unavailable Dates")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' Each ExamSession_* getter makes its own null check on the lookup, so reading several
            ' fields reads ExamSession_ExamSessionLK once per field, not once per card.
            Return ExamSession_ExamSessionLK.RequestTeacherPermission
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherPermission", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("RequestTeacherPermission", "Request Teacher Permission")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' The Request flags are passed through one by one, so a new flag needs its own value,
            ' label and visibility properties following this pattern.
            Return ExamSession_ExamSessionLK.RequestPrerequisite
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisite", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("RequestPrerequisite", "Request Prerequisite")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion As String
        Get
            ' The MaxLength on the attribute is editor metadata only. This getter does not
            ' truncate the value.
            If Bootstrapper.isDesignMode() Then
                ' The design-mode sample is non-empty, so the prerequisite question row shows in
                ' the designer under the read-only rule.
                Return "(PrerequisiteQuestion Value)"
            End If
            ' A missing lookup gives Nothing rather than an empty string.
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' The text is returned untrimmed, so a question made only of spaces is not equal to ""
            ' and stays visible in read-only mode.
            Return ExamSession_ExamSessionLK.PrerequisiteQuestion
        End Get
    End Property
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_PrerequisiteQuestion", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("PrerequisiteQuestion", "Prerequisite Question")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    ' Text fields, dates and Guid? values are the only ones whose read-only rule
                    ' tests the value. Flags and CentreID never do.
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' VB string equality treats Nothing as equal to "". Both a missing lookup
                        ' and an empty question hide the row.
                        If ExamSession_PrerequisiteQuestion = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    ' In edit mode the row shows even with no question, so edit mode lists the
                    ' field while a read-only card omits it.
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' RequestPrerequisiteDate is a Boolean flag, so it gets neither a _Formatted property
            ' nor the Date.MinValue test used by the real date fields.
            Return ExamSession_ExamSessionLK.RequestPrerequisiteDate
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", m_Label) = True Then
                ' The label is looked up by the column name "RequestPrerequisiteDate", so it stays
                ' separate from the "RequestPrerequisite" entry despite the shared prefix.
                m_Label = EnsembleViewModel.GetTextString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' ImageExists is passed through as a stored flag, and this getter does not check for
            ' any image itself.
            Return ExamSession_ExamSessionLK.ImageExists
        End Get
    End Property
    Public ReadOnly Property ExamSession_ImageExists_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_ImageExists", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_ImageExists_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_ImageExists")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

    <VSEditor("tblExamSession", "Archive")>
    Public ReadOnly Property ExamSession_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode() Then
                Return False
            End If
            If ExamSession_ExamSessionLK Is Nothing Then Return Nothing
            ' Archive is a plain flag here, and nothing in these getters hides other fields when
            ' it is True.
            Return ExamSession_ExamSessionLK.Archive
        End Get
    End Property
    Public ReadOnly Property ExamSession_Archive_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("ExamSession_Archive", m_Label) = True Then
                ' Key and default text are the same word, so with the English default the label
                ' reads "Archive" exactly.
                m_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property ExamSession_Archive_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession_Archive")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property


#End Region

#Region "Record Linked Columns"
    ''' <summary>
    ''' This resolves EventID to its entry in EventLK and caches it, so repeated reads skip the scan
    ''' while the ID is unchanged.
    ''' </summary>
    Public Property EventID_EventLK As LKEventViewModel
        Get
            ' With no EventID or no lookup list there is nothing to resolve. The cache is left
            ' untouched in both cases.
            If EventID Is Nothing Then Return Nothing
            ' Example: with EventID set but EventLK Nothing, this returns Nothing even if
            ' m_EventID_EventLK still holds an earlier match, because the list check comes before
            ' the cache is consulted.
            If EventLK Is Nothing Then Return Nothing
            ' The cache is rebuilt only when it is empty or holds a different event than the
            ' current EventID.
            If m_EventID_EventLK Is Nothing OrElse m_EventID_EventLK.ID <> EventID Then
                ' Clearing first means an EventID with no match in EventLK leaves the cache
                ' Nothing, so this getter returns Nothing and every EventID_* field reads empty.
                m_EventID_EventLK = Nothing
                ' This is a linear scan where the first entry with a matching ID wins. Duplicate
                ' IDs in EventLK after the first are ignored.
                For Each itm As LKEventViewModel In EventLK
                    If itm.ID = EventID Then
                        m_EventID_EventLK = itm
                        ' Exit For ends the scan at the first match, so the cost of a rebuild
                        ' grows with the matching entry's position in EventLK, and an ID with no
                        ' match scans the whole list.
                        Exit For
                    End If
                Next
            End If
            ' Example: when EventID changes to another event, the cached item's ID no longer
            ' matches, so the cache is cleared and rescanned, and this returns the new event, or
            ' Nothing if EventLK lacks it.
            Return m_EventID_EventLK
        End Get
        Set(value As LKEventViewModel)
            ' Assigning Nothing clears only the cache. EventID and Modified stay as they were, and
            ' the next read looks the event up again.
            m_EventID_EventLK = value
            ' EventID is written only when it differs, so selecting the event that is already
            ' linked does not mark the record modified.
            If m_EventID_EventLK IsNot Nothing AndAlso (EventID Is Nothing OrElse EventID <> m_EventID_EventLK.ID) Then
                ' EventID is taken from the assigned item, so the next read of this property finds
                ' the cache already matching and skips the scan.
                EventID = m_EventID_EventLK.ID
                ' Code here only ever sets Modified to True, and nothing in these members resets
                ' it.
                Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property EventID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode() Then
                ' Every EventID_* value returns its sample before reading EventID_EventLK, so
                ' designer renders never run the EventLK scan.
                Return "(DisplayName)"
            End If
            ' Every EventID_* value reads through EventID_EventLK, which may trigger the lookup
            ' scan if EventID has changed since the last read.
            If EventID_EventLK Is Nothing Then Return Nothing
            ' DisplayName comes from the lookup item rather than a table column, so it has no
            ' VSEditor attribute, label or visibility property here.
            Return EventID_EventLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' As with the exam session text, MaxLength:=100 is editor metadata, and EventID_EventDsc
    ''' returns the lookup text unshortened.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventID_EventDsc As String
        Get
            If Bootstrapper.isDesignMode() Then
                Return "(EventDsc Value)"
            End If
            If EventID_EventLK Is Nothing Then Return Nothing
            Return EventID_EventLK.EventDsc
        End Get
    End Property
    Public ReadOnly Property EventID_EventDsc_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("EventID_EventDsc", m_Label) = True Then
                ' The default English text is "Event", not one built from the column name, so the
                ' text table key and the shown label differ for this field.
                m_Label = EnsembleViewModel.GetTextString("EventDsc", "Event")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property EventID_EventDsc_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            ' Event fields use the EventID_ prefix for hook keys, so rules for them never collide
            ' with ExamSession_ rules.
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("EventID_EventDsc")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' Nothing and "" compare equal here, so an event without a description is
                        ' hidden in read-only mode.
                        If EventID_EventDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property
    <VSEditor("tblEvent", "CentreID")>
    Public ReadOnly Property EventID_CentreID As Guid
        Get
            If Bootstrapper.isDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' CentreID is a non-nullable Guid, so Nothing becomes the default Guid. Its visibility
            ' rule does not test the value.
            If EventID_EventLK Is Nothing Then Return Nothing
            Return EventID_EventLK.CentreID
        End Get
    End Property
    Public ReadOnly Property EventID_CentreID_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("EventID_CentreID", m_Label) = True Then
                ' The default English text "Centre ID" splits the column name at the capital I,
                ' while the text table key stays "CentreID".
                m_Label = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property EventID_CentreID_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("EventID_CentreID")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                    End If
                    ' As with the flags, the Default rule never hides CentreID, even with no event
                    ' linked, so only the user hook can hide it.
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property
    <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
    Public ReadOnly Property EventID_VenueDsc As String
        Get
            If Bootstrapper.isDesignMode() Then
                ' The venue sample text is non-empty, so in design mode the venue row is visible
                ' in both view modes.
                Return "(VenueDsc Value)"
            End If
            If EventID_EventLK Is Nothing Then Return Nothing
            ' VenueDsc is read from the same cached event item as EventDsc, so both always
            ' describe one event.
            Return EventID_EventLK.VenueDsc
        End Get
    End Property
    Public ReadOnly Property EventID_VenueDsc_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("EventID_VenueDsc", m_Label) = True Then
                ' As with the event description, the English default "Venue" differs from its
                ' column-name key "VenueDsc".
                m_Label = EnsembleViewModel.GetTextString("VenueDsc", "Venue")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property EventID_VenueDsc_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("EventID_VenueDsc")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' A missing event or venue text hides this row in read-only mode, as for
                        ' the event description.
                        If EventID_VenueDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property
    <VSEditor("tblEvent", "VenueRoom")>
    Public ReadOnly Property EventID_VenueRoom As Guid?
        Get
            If Bootstrapper.isDesignMode() Then
                ' Design mode returns a Guid? with a value, so the venue room row shows in the
                ' designer even under the read-only rule.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Guid? keeps null for a missing lookup, which the visibility check tests with Is
            ' Nothing.
            If EventID_EventLK Is Nothing Then Return Nothing
            Return EventID_EventLK.VenueRoom
        End Get
    End Property
    Public ReadOnly Property EventID_VenueRoom_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("EventID_VenueRoom", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("VenueRoom", "Venue Room")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property EventID_VenueRoom_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("EventID_VenueRoom")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' For Guid?, Is Nothing is true when there is no lookup and when the event
                        ' has no room set.
                        If EventID_VenueRoom Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property
    <VSEditor("tblEvent", "StartDate")>
    Public ReadOnly Property EventID_StartDate As Date
        Get
            If Bootstrapper.isDesignMode() Then
                ' The event dates use the same design-mode sample as the exam session dates, so
                ' every date on the card looks alike in the designer.
                Return "01-Jan-2000"
            End If
            ' As with the exam session dates, Nothing here becomes Date.MinValue.
            If EventID_EventLK Is Nothing Then Return Nothing
            ' StartDate is taken from the cached event item, so it changes only when EventID moves
            ' to another event or the item itself changes.
            Return EventID_EventLK.StartDate
        End Get
    End Property
    Public ReadOnly Property EventID_StartDate_Formatted As String
        Get
            Dim m_Value As String = ""
            ' The hook key carries the EventID_ prefix, so a formatter registered for the exam
            ' session dates never applies to the event dates.
            If Not UserGetFormattedValue("EventID_StartDate", m_Value) = True Then
                ' This uses the same format and UI culture as the exam session dates, so all dates
                ' on the card look alike.
                m_Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_StartDate)
            End If
            Return m_Value
        End Get
    End Property
    Public ReadOnly Property EventID_StartDate_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("EventID_StartDate", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property EventID_StartDate_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("EventID_StartDate")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' A missing event gives Date.MinValue, which equals Nothing and hides the
                        ' start date in read-only mode.
                        If EventID_StartDate = Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    ' Edit mode keeps the start date visible even with no event, and the formatted
                    ' text then shows Date.MinValue.
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property
    <VSEditor("tblEvent", "EndDate")>
    Public ReadOnly Property EventID_EndDate As Date
        Get
            If Bootstrapper.isDesignMode() Then
                Return "01-Jan-2000"
            End If
            If EventID_EventLK Is Nothing Then Return Nothing
            Return EventID_EventLK.EndDate
        End Get
    End Property
    Public ReadOnly Property EventID_EndDate_Formatted As String
        Get
            Dim m_Value As String = ""
            If Not UserGetFormattedValue("EventID_EndDate", m_Value) = True Then
                ' Example: an event whose start and end fall on the same day at different times
                ' formats both to the same text, since the pattern has no time part.
                m_Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_EndDate)
            End If
            Return m_Value
        End Get
    End Property
    Public ReadOnly Property EventID_EndDate_Label As String
        Get
            Dim m_Label As String = ""
            If Not UserGetLabelDsc("EventID_EndDate", m_Label) = True Then
                m_Label = EnsembleViewModel.GetTextString("EndDate", "End Date")
            End If
            Return m_Label
        End Get
    End Property
    Public ReadOnly Property EventID_EndDate_Visible As Boolean
        Get
            Dim IsVisible As Boolean = False
            Dim CheckVisibility As CheckVisibilityEnum = UserCodeCheckVisibility("EventID_EndDate")
            Select Case CheckVisibility
                Case CheckVisibilityEnum.ForceHide
                    Return False
                Case CheckVisibilityEnum.ForceShow
                    Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.ReadOnly) Then
                        ' The end date is checked separately from the start date, so one can show
                        ' while the other is hidden.
                        If EventID_EndDate = Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    ' Edit mode keeps the end date visible even when only the start date is set,
                    ' so a half-filled event still lists both rows.
                    Return True
            End Select
            Return IsVisible
        End Get
    End Property

#End Region


End Class
