' Read-only properties of the hire view model that show columns from three related lookup records:
' the leave reason, the additional-information form and the pupil. For each column, one property
' reads the value from the matching lookup view model (LeaveReason_LeaveReasonLK,
' AdditionalInformationForm_TortenixFormLK or PupilID_PupilLK), another builds the caption,
' another decides visibility, and a few add a formatted display string. Value getters return a
' fixed placeholder in design mode and a type default when the lookup is Nothing. Captions try a
' user override before a language string. Visibility tries user code first, then falls back on
' ViewMode. Nothing here stores state, so every read recomputes through the lookup property, and
' the View-mode visibility checks call the value getter again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

#Region "Database Columns - Properties"

#Region "tblLeaveReason"
    ''' <summary>
    ''' Visibility follows one scheme across the file. UserCodeCheckVisibility is asked with the
    ''' same prefixed key the caption uses. Hide gives False and Show gives True. Notspecified falls
    ''' through to a ViewMode rule, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The inner Select has only Case Else, so every ViewMode, View included, gives
                ' True here. No value property for ApplyToGroupMemberships appears in this file,
                ' so this getter reads no column.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case Else
                            Return True

                    End Select
                ' Any enum value other than the three named ones hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Value getters follow one scheme. In design mode they return a placeholder without touching
    ''' the lookup. Otherwise they read the lookup view model once and return its column, or a
    ''' default when there is no lookup.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires() As Boolean
        Get
            ' Returning early keeps design-time rendering from reading LeaveReason_LeaveReasonLK.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup property is read into a local once, so the Nothing test and the column
            ' read use the same object.
            Dim objLeaveReasonLK As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            ' With no leave reason linked this returns False, the same as a reason whose
            ' ApplyToHires flag is False, so callers cannot tell the two cases apart from this
            ' value.
            If objLeaveReasonLK Is Nothing Then Return False
            Return objLeaveReasonLK.ApplyToHires
        End Get
    End Property

    ''' <summary>
    ''' Captions follow one scheme. The user override is looked up under the prefixed property name.
    ''' If UserGetLabelDsc reports False, the language string is looked up under the bare column
    ''' name, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim strValue As String = ""
            ' Example: if UserGetLabelDsc returns True, strValue is returned as that call left it.
            ' If it returns False, strValue becomes the language entry for key "ApplyToHires", or
            ' "Apply To Hires" when that entry has no text.
            If Not UserGetLabelDsc("LeaveReason_ApplyToHires", strValue) Then strValue = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToHires_Visible() As Boolean
        Get
            ' This getter never reads LeaveReason_ApplyToHires, so a checkbox whose flag is False
            ' is still shown in View mode unless user code answers Hide.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Reads the ApplyToEvents column through the same leave-reason lookup as the other ApplyTo
    ''' flags.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim objLeaveReasonLK As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            If objLeaveReasonLK Is Nothing Then Return False
            ' A linked reason yields its own flag. A missing one was already turned into False on
            ' the line above.
            Return objLeaveReasonLK.ApplyToEvents
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim strValue As String = ""
            ' The override key is "LeaveReason_ApplyToEvents" and the language key is
            ' "ApplyToEvents". Renaming either string separates this caption from its stored text.
            If Not UserGetLabelDsc("LeaveReason_ApplyToEvents", strValue) Then strValue = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible() As Boolean
        Get
            ' As with the other Boolean columns, Notspecified shows the field in every ViewMode
            ' whatever the flag holds.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Same lookup read as the other ApplyTo flags, for the ApplyToAuditions column.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim objLeaveReasonLK As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            If objLeaveReasonLK Is Nothing Then Return False
            ' False here can mean either an unset flag or no linked leave reason.
            Return objLeaveReasonLK.ApplyToAuditions
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim strValue As String = ""
            ' Falls back to "Apply To Auditions" only when neither the user override nor the
            ' language entry supplies text.
            If Not UserGetLabelDsc("LeaveReason_ApplyToAuditions", strValue) Then strValue = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible() As Boolean
        Get
            ' The key passed to user code must match the property's prefix and column, or user
            ' rules written for it will not be found.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Same lookup read as the other ApplyTo flags, for the ApplyToExams column.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim objLeaveReasonLK As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            If objLeaveReasonLK Is Nothing Then Return False
            ' Returns the flag straight from the lookup, with no caching between reads.
            Return objLeaveReasonLK.ApplyToExams
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim strValue As String = ""
            ' The override key is "LeaveReason_ApplyToExams", the language key "ApplyToExams" and
            ' the default text "Apply To Exams".
            If Not UserGetLabelDsc("LeaveReason_ApplyToExams", strValue) Then strValue = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToExams_Visible() As Boolean
        Get
            ' Visibility for ApplyToExams follows the same scheme and does not depend on the
            ' flag's value.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' The last ApplyTo flag of the leave reason, read through the same lookup.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim objLeaveReasonLK As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            If objLeaveReasonLK Is Nothing Then Return False
            ' Design mode and a missing lookup both yield False, as for the other Boolean columns.
            Return objLeaveReasonLK.ApplyToStudies
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim strValue As String = ""
            ' The override key is "LeaveReason_ApplyToStudies" and the language key
            ' "ApplyToStudies".
            If Not UserGetLabelDsc("LeaveReason_ApplyToStudies", strValue) Then strValue = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible() As Boolean
        Get
            ' Shown by default in every ViewMode unless user code answers Hide or an unlisted
            ' value.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Only a caption and a visibility getter exist for the leave reason's Archive column in this
    ''' file. No value getter for it appears here.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim strValue As String = ""
            ' The language key "Archive" is also used by AdditionalInformationForm_Archive_Label.
            ' One language entry therefore feeds both captions unless a user override exists under
            ' either prefixed key.
            If Not UserGetLabelDsc("LeaveReason_Archive", strValue) Then strValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode when user code gives Notspecified.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblTortenixForm"
    ''' <summary>
    ''' Text column of the linked form. The attribute names tblTortenixForm as the source table and
    ''' gives 100 as MaxLength.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc() As String
        Get
            ' The design-time placeholder is a non-empty string, so
            ' AdditionalInformationForm_TortenixFormDsc_Visible never hides this field for an
            ' empty value in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            End If
            Dim objTortenixFormLK As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
            ' Returns Nothing, not "", when no form is linked. The View-mode visibility check
            ' below still treats this as empty.
            If objTortenixFormLK Is Nothing Then Return Nothing
            Return objTortenixFormLK.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim strValue As String = ""
            ' The default language key is "TortenixFormDsc", while the user override key also
            ' carries the "AdditionalInformationForm_" prefix.
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", strValue) Then strValue = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean columns, text columns hide themselves in View mode when they hold no
    ''' text.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In Visual Basic, comparing a string to "" with = treats Nothing as
                            ' equal. A missing form (Nothing) and an empty description are both
                            ' hidden in View mode. In any other mode both are shown.
                            If AdditionalInformationForm_TortenixFormDsc = "" Then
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
    ''' Integer code of the form's type. Its display text comes from
    ''' AdditionalInformationForm_TortenixFormType_Formatted.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType() As Integer
        Get
            ' Design mode returns 1, so with no user formatting the Formatted property shows
            ' "Audition Application" in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim objTortenixFormLK As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
            ' 0 stands for "no form linked". The Formatted property has no text for 0, and the
            ' Visible property hides it in View mode.
            If objTortenixFormLK Is Nothing Then Return 0
            Return objTortenixFormLK.TortenixFormType
        End Get
    End Property

    ''' <summary>
    ''' If UserGetFormattedValue returns True, strValue is returned as that call left it. Otherwise
    ''' the code maps the integer to a fixed caption.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim strValue As String = ""
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", strValue) = False Then
                ' The captions are English literals returned directly and are not passed through
                ' XperiosLanguage, unlike the label properties.
                Select Case AdditionalInformationForm_TortenixFormType
                    Case 1
                        Return "Audition Application"
                    Case 2
                        Return "Event Application"
                    Case 3
                        Return "Exam Application"
                    Case 4
                        Return "Group Application"
                    Case 5
                        Return "Tuition Application"
                    Case 6
                        Return "Hire Application"
                    Case 7
                        Return "Record Card"
                    Case 8
                        ' Example: type 8 returns "Note Of Interest". Type 0 (no linked form) or 9
                        ' matches no case, drops through, and ends as "".
                        Return "Note Of Interest"
                End Select
                ' Only reached when no case matched. The method then returns an empty string.
                strValue = ""
            End If
            ' Reached either after user formatting succeeded or after no case matched.
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", strValue) Then strValue = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility uses the raw integer, not the Formatted text, so a type outside 1 to 8 is shown
    ''' in View mode with blank text.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: with no linked form the type reads 0, so in View mode the
                            ' field is hidden. Type 3 shows "Exam Application".
                            If AdditionalInformationForm_TortenixFormType = 0 Then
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
    ''' The key suffixes of the per-option visibility getters match the captions in the Formatted
    ''' property. These getters never read the current type or ViewMode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Each option is shown by default in every ViewMode. Only Hide or an unlisted
                    ' value from user code removes it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same scheme as the audition option, keyed
    ''' "AdditionalInformationForm_TortenixFormType_EventApplication".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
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
    ''' Same scheme, keyed on the ExamApplication suffix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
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
    ''' Same scheme, keyed on the GroupApplication suffix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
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
    ''' Same scheme, keyed on the TuitionApplication suffix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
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
    ''' Same scheme, keyed on the HireApplication suffix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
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
    ''' Same scheme, keyed on the RecordCard suffix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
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
    ''' The last of the eight option getters. The set of options matches cases 1 to 8 of the
    ''' Formatted property.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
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
    ''' Boolean flag of the linked form, read through AdditionalInformationForm_TortenixFormLK.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim objTortenixFormLK As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
            If objTortenixFormLK Is Nothing Then Return False
            ' With no linked form this is False, the same as a form whose flag is False.
            Return objTortenixFormLK.AllowTeacherToView
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim strValue As String = ""
            ' The override key is "AdditionalInformationForm_AllowTeacherToView" and the language
            ' key "AllowTeacherToView".
            If Not UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", strValue) Then strValue = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible() As Boolean
        Get
            ' Like the other Boolean columns, the flag's value plays no part in visibility.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' The caption for the form's Archive column. No value getter for it appears in this file.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim strValue As String = ""
            ' Shares the language key "Archive" with LeaveReason_Archive_Label. The override key
            ' differs by its prefix.
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", strValue) Then strValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Visible() As Boolean
        Get
            ' Shown in every ViewMode unless user code answers Hide or an unlisted value.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "tblPupil"
    ''' <summary>
    ''' Integer column of the linked pupil, read through PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder 1 keeps the field visible in View mode in the
                ' designer.
                Return 1
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            ' Returns 0 when no pupil is linked. The Visible getter below hides 0 in View mode.
            If objPupilLK Is Nothing Then Return 0
            Return objPupilLK.PupilNo
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_PupilNo", strValue) Then strValue = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A stored PupilNo of 0 is hidden in View mode exactly like a missing
                            ' pupil, since both read as 0.
                            If PupilID_PupilNo = 0 Then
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
    ''' The attribute names tblContact as the table, although the value is read from the pupil
    ''' lookup like the other tblPupil columns.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            ' Returns Nothing when no pupil is linked. The View-mode check below treats that as
            ' empty.
            If objPupilLK Is Nothing Then Return Nothing
            Return objPupilLK.LastName
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_LastName", strValue) Then strValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: in View mode, a pupil with LastName "" or no pupil at all
                            ' is hidden. Any other mode shows the field.
                            If PupilID_LastName = "" Then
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
    ''' Long free-text column. The attribute gives 10000 as MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DietaryNeeds Value)"
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            If objPupilLK Is Nothing Then Return Nothing
            ' Returns the lookup's text unchanged.
            Return objPupilLK.DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", strValue) Then strValue = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty dietary notes and a missing pupil are both hidden in View
                            ' mode.
                            If PupilID_DietaryNeeds = "" Then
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
    ''' Long free-text column read from the pupil lookup, with 10000 as MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MedicalNotes Value)"
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            If objPupilLK Is Nothing Then Return Nothing
            Return objPupilLK.MedicalNotes
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", strValue) Then strValue = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty medical notes are hidden in View mode, the same as a missing
                            ' pupil.
                            If PupilID_MedicalNotes = "" Then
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
    ''' Raw XML text of the pupil's medical information. The Formatted property supplies the display
    ''' form.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MedicalInformationXML Value)"
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            If objPupilLK Is Nothing Then Return Nothing
            Return objPupilLK.MedicalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' User formatting, when UserGetFormattedValue returns True, replaces the CoreFunctions
    ''' formatting entirely.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim strValue As String = ""
            If UserGetFormattedValue("PupilID_MedicalInformationXML", strValue) = False Then
                ' Passes the raw value, which is Nothing when no pupil is linked, straight to
                ' CoreFunctions.FormatXMLContent.
                Return CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", strValue) Then strValue = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Visibility tests the raw XML, not the formatted text, so the result
                            ' does not depend on FormatXMLContent.
                            If PupilID_MedicalInformationXML = "" Then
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
    ''' Text column of up to 50 characters, read from the pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(UPID Value)"
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            If objPupilLK Is Nothing Then Return Nothing
            Return objPupilLK.UPID
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_UPID", strValue) Then strValue = XperiosLanguage.GetLanguageString("UPID", "UPID")
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or missing values hide the field in View mode only.
                            If PupilID_UPID = "" Then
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
    ''' Boolean pupil column. Design mode and a missing pupil both return False.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            If objPupilLK Is Nothing Then Return False
            ' Returns the pupil's flag directly, with no caching between reads.
            Return objPupilLK.SEND
        End Get
    End Property

    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_SEND", strValue) Then strValue = XperiosLanguage.GetLanguageString("SEND", "SEND")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless user code answers Hide or an unlisted value, whatever the
    ''' flag holds.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' The last pupil column in this file, read like the other Boolean columns.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim objPupilLK As LKPupilViewModel = PupilID_PupilLK
            If objPupilLK Is Nothing Then Return False
            ' False can mean an unset flag or no linked pupil.
            Return objPupilLK.LookedAfterChild
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", strValue) Then strValue = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the Boolean-column scheme, so the field shows in View mode even when the
    ''' flag is False.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
