' Exposes each field of an exam-session applicant record to data binding as a value property, with
' companion properties for its label, tooltip and visibility, and for optional fields a checkbox
' state or formatted text. Every value getter picks its source in the same order: a fixed
' placeholder in design mode, then ItemModel, then the LKExamSessionApplicantViewModel lookup by
' column name, and otherwise Nothing. Setters act only when ItemModel is present. They save the
' old value, pass the write to ChangePropertyValue, and raise change notifications only when it
' reports a change. They then mark the model, this view model and, when attached, the parent
' collection as modified, and report through PropertyModified. Companion properties first ask the
' user hooks and fall back to XperiosLanguage strings or view-mode rules, and several members
' override PupilActivityViewModel so the base fields read and write this record.
Imports System.Threading

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' The VSEditor attribute ties the property to the ExamSession column of
    ''' tblExamSessionApplicant. The same pattern is repeated for each field below, so a change to
    ''' one field's getter or setter usually has to be made for all of them.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSession")>
    Public Property ExamSession() As Guid
        Get
            ' Design mode is checked first so that a designer surface gets a fixed placeholder
            ' value and never touches ItemModel or the lookup, which may not exist there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not ItemModel Is Nothing) Then
                ' ItemModel.ExamSession may still be empty on a new record, so an empty value is
                ' returned as the default Guid. The setter reads it the same way before any change.
                Return ItemModel.ExamSession.GetValueOrDefault()
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                ' With no ItemModel, the value comes from the lookup view model by its column
                ' name. The type argument must match the stored column type for GetValue to return
                ' it.
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid)("ExamSession")
            Else
                ' Returning Nothing from a Guid property gives the default Guid value, not a null,
                ' so callers cannot tell "no source" apart from an unset value.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Without an ItemModel the assignment is silently dropped: nothing is written to the
            ' lookup source and no modified flags are set.
            If (Not ItemModel Is Nothing) Then
                ' The old value is read before the write so that PropertyModified receives what
                ' was there before the change, not the new value.
                Dim oldValue As Guid = ItemModel.ExamSession.GetValueOrDefault()
                ' Notifications go out only when ChangePropertyValue reports a real change. The
                ' second name is raised too, so bindings on the dependent
                ' ExamSession_ExamSessionLK member reread it.
                If ChangePropertyValue(ItemModel.ExamSession, value, "ExamSession") Then
                    RaisePropertyChanged("ExamSession")
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
                ' The modified flags below are set even when ChangePropertyValue reported no
                ' change. Assigning the same value again still marks the record and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to one; a
                ' detached item changes only its own state.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified is called last, after the model and flags are updated, so any
                ' handler it reaches sees the record already in its changed state.
                PropertyModified("ExamSession", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text resolution: a user-supplied label wins when UserGetLabelDsc reports success.
    ''' Otherwise XperiosLanguage is asked for the key, with the English text given as the default.
    ''' </summary>
    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim strLabelValue As String = ""

            ' When UserGetLabelDsc returns True, whatever it left in strLabelValue is returned as
            ' is, even an empty string. The language lookup runs only on False.
            If Not Me.UserGetLabelDsc("ExamSession", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility rules: an explicit Hide or Show from the user hook decides directly. Notspecified
    ''' falls through to view-mode rules, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible() As Boolean
        Get
            ' For this required field every view mode under Notspecified returns True, so only the
            ' user hook can hide it.
            Select Case Me.UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Tooltip resolution mirrors the label: a user tooltip first, then the language string for the
    ''' key with a "_ToolTip" suffix.
    ''' </summary>
    Public ReadOnly Property ExamSession_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ExamSession")

            ' In Visual Basic a Nothing string compares equal to "", so both an empty and a
            ' missing user tooltip fall back to the language string.
            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Works like ExamSession, but it has no lookup companion to notify, and the lookup path reads
    ''' a different column name.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSessionApplicant")>
    Public Property ExamSessionApplicant() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not ItemModel Is Nothing) Then
                Return ItemModel.ExamSessionApplicant
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                ' The lookup fallback reads the "ID" column rather than a column named after the
                ' property, so this value is the lookup row's own identifier.
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The same guard as the other setters applies: with no ItemModel, the assignment does
            ' nothing.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Guid = ItemModel.ExamSessionApplicant
                ' Only the property itself is notified on change; there is no dependent lookup or
                ' visibility name for this field.
                If ChangePropertyValue(ItemModel.ExamSessionApplicant, value, "ExamSessionApplicant") Then
                    RaisePropertyChanged("ExamSessionApplicant")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ExamSessionApplicant", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same resolution as the other labels: user label first, then the language key
    ''' ExamSessionApplicant.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("ExamSessionApplicant", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Like ExamSession_Visible, a Notspecified result shows the field in every view mode, so only
    ''' an explicit Hide removes it.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The user tooltip is used when non-empty; otherwise the key ExamSessionApplicant_ToolTip is
    ''' looked up.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ExamSessionApplicant")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("ExamSessionApplicant_ToolTip", "Enter Exam Session Applicant")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Grade reference for the applicant, read and written through ItemModel.ExamSessionGrade.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSessionGrade")>
    Public Property ExamSessionGrade() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not ItemModel Is Nothing) Then
                ' Unlike ExamSession, the model value is returned as is, without
                ' GetValueOrDefault.
                Return ItemModel.ExamSessionGrade
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid)("ExamSessionGrade")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The old value is saved before ChangePropertyValue so that PropertyModified can
            ' report the value that was replaced.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Guid = ItemModel.ExamSessionGrade
                If ChangePropertyValue(ItemModel.ExamSessionGrade, value, "ExamSessionGrade") Then
                    RaisePropertyChanged("ExamSessionGrade")
                    ' Bindings on the dependent grade lookup member are told to reread whenever
                    ' the grade changes.
                    RaisePropertyChanged("ExamSessionGrade_ExamSessionGradeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ExamSessionGrade", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key ExamSessionGrade when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("ExamSessionGrade", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Grade visibility depends only on the user hook: a Notspecified result returns True in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the ExamSessionGrade_ToolTip language entry when the user tooltip is empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ExamSessionGrade_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ExamSessionGrade")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("ExamSessionGrade_ToolTip", "Enter Exam Session Grade")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' An optional reference. Unlike the required Guid fields, it is nullable, so "no time slot"
    ''' can be stored and shown as an unchecked box.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSessionTimeSlot")>
    Public Property ExamSessionTimeSlot() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not ItemModel Is Nothing) Then
                ' The HasValue test returns Nothing explicitly for an empty model value, so the
                ' property stays null rather than turning into a default Guid.
                If ItemModel.ExamSessionTimeSlot.HasValue Then
                    Return ItemModel.ExamSessionTimeSlot
                Else
                    Return Nothing
                End If
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                ' The lookup is read as Guid? so that a missing time slot in the lookup row also
                ' stays null.
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("ExamSessionTimeSlot")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Writes the nullable value through to ItemModel. Assigning Nothing clears the slot
            ' and still marks the record as modified.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Guid? = ItemModel.ExamSessionTimeSlot
                If ChangePropertyValue(ItemModel.ExamSessionTimeSlot, value, "ExamSessionTimeSlot") Then
                    RaisePropertyChanged("ExamSessionTimeSlot")
                    ' Visibility is notified as well, because ExamSessionTimeSlot_Visible depends
                    ' on whether a value is present in Preview mode.
                    RaisePropertyChanged("ExamSessionTimeSlot_Visible")
                    RaisePropertyChanged("ExamSessionTimeSlot_ExamSessionTimeSlotLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ExamSessionTimeSlot", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for the optional time slot, with the language key ExamSessionTimeSlot as the fallback.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("ExamSessionTimeSlot", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for the optional time slot. Checked means a value is present, and unchecking
    ''' clears it.
    ''' </summary>
    Public Property ExamSessionTimeSlot_IsChecked() As Boolean
        Get
            ' The state is derived from the value every time it is read, so there is no separate
            ' stored flag that could get out of step.
            Return ExamSessionTimeSlot.HasValue
        End Get
        Set(value As Boolean)
            ' bIsNull holds whether a value was present before this call, and it is later passed
            ' to PropertyModified as the old checkbox state.
            Dim bIsNull As Boolean = ExamSessionTimeSlot.HasValue
            ' Only unchecking changes data. Setting True leaves the current value in place, so a
            ' box checked on an empty slot still reads as unchecked until a slot is assigned.
            If Not value Then
                ExamSessionTimeSlot = Nothing
            End If
            RaisePropertyChanged("ExamSessionTimeSlot_IsChecked")
            RaisePropertyChanged("ExamSessionTimeSlot_Visible")
            ' PropertyModified receives the earlier presence flag. For example, unchecking a
            ' filled slot passes True while the property now reads False.
            PropertyModified("ExamSessionTimeSlot_IsChecked", bIsNull, True)
        End Set
    End Property

    ''' <summary>
    ''' For the optional time slot, Preview mode under Notspecified hides the field when it is
    ''' empty. Edit mode and any other mode always show it.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' In Preview an empty time slot is hidden rather than shown as blank,
                            ' which is why the value setter also raises
                            ' ExamSessionTimeSlot_Visible.
                            If Not ExamSessionTimeSlot.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the ExamSessionTimeSlot_ToolTip language entry.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ExamSessionTimeSlot")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("ExamSessionTimeSlot_ToolTip", "Enter Exam Session Time Slot")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Display text for ExamTime: a user formatter gets the first chance, then a built-in date-only
    ''' format. An empty value yields an empty string.
    ''' </summary>
    Public ReadOnly Property ExamTime_Formatted() As String
        Get
            Dim strFormattedValue As String = ""

            ' When UserGetFormattedValue reports success, its text is used even if ExamTime is
            ' empty. The built-in format runs only when it returns False.
            If Not Me.UserGetFormattedValue("ExamTime", strFormattedValue) Then
                If ExamTime.HasValue() Then
                    ' The value is shown as a two-digit day, the UI culture's abbreviated month
                    ' name and a two-digit year. Any time-of-day part is not shown.
                    strFormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamTime)
                End If
            End If

            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' An optional date-time value. Its setter refreshes both the formatted text and the visibility
    ''' companions.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamTime")>
    Public Property ExamTime() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the placeholder text using the current culture settings, so the
                ' design-time value depends on the culture the designer runs under.
                Return CDate("01-Jan-2000")
            ElseIf (Not ItemModel Is Nothing) Then
                If ItemModel.ExamTime.HasValue Then
                    Return ItemModel.ExamTime
                Else
                    Return Nothing
                End If
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                ' The lookup is read as Date? so that an empty ExamTime in the lookup row stays
                ' null.
                Return LKExamSessionApplicantViewModel.GetValue(Of Date?)("ExamTime")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' The model is updated through ChangePropertyValue. The flags and PropertyModified
            ' follow whether or not the value actually changed.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Date? = ItemModel.ExamTime
                If ChangePropertyValue(ItemModel.ExamTime, value, "ExamTime") Then
                    RaisePropertyChanged("ExamTime")
                    ' ExamTime_Formatted is computed from ExamTime on every read, so it must be
                    ' notified whenever the value changes or bound text would go stale.
                    RaisePropertyChanged("ExamTime_Formatted")
                    RaisePropertyChanged("ExamTime_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ExamTime", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language key ExamTime when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property ExamTime_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("ExamTime", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("ExamTime", "Exam Time")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state for ExamTime. Unlike the time slot checkbox, checking it also supplies a
    ''' value.
    ''' </summary>
    Public Property ExamTime_IsChecked() As Boolean
        Get
            Return ExamTime.HasValue
        End Get
        Set(value As Boolean)
            ' The presence of a value before the change is saved here and later reported as the
            ' checkbox's old state.
            Dim bIsNull As Boolean = ExamTime.HasValue
            ' Setting True always writes today's date, replacing any existing value, including one
            ' that already had a time of day.
            If value Then
                ' Date.Now.Date drops the time part, so a newly checked box stores today at
                ' midnight.
                ExamTime = Date.Now.Date
            Else
                ExamTime = Nothing
            End If
            RaisePropertyChanged("ExamTime_IsChecked")
            RaisePropertyChanged("ExamTime_Visible")
            ' The inner ExamTime assignment has already reported its own change, and this call
            ' reports the checkbox change on top of it.
            PropertyModified("ExamTime_IsChecked", bIsNull, True)
        End Set
    End Property

    ''' <summary>
    ''' Preview mode under Notspecified hides an empty ExamTime, while Edit and any other mode show
    ''' it. The setter and checkbox raise ExamTime_Visible for this reason.
    ''' </summary>
    Public ReadOnly Property ExamTime_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Preview
                            ' An empty exam time is hidden in Preview instead of being shown as
                            ' blank.
                            If Not ExamTime.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the ExamTime_ToolTip language entry.
    ''' </summary>
    Public ReadOnly Property ExamTime_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("ExamTime")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("ExamTime_ToolTip", "Enter Exam Time")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base activity's FinishDate so that it reads and writes this record's ItemModel
    ''' or lookup row rather than the base type's own source.
    ''' </summary>
    Public Overrides Property FinishDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf (Not ItemModel Is Nothing) Then
                If ItemModel.FinishDate.HasValue Then
                    Return ItemModel.FinishDate
                Else
                    Return Nothing
                End If
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Date?)("FinishDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' The setter follows the shared pattern and also notifies the formatted and visibility
            ' companion names, so bindings on them reread the date.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Date? = ItemModel.FinishDate
                If ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("FinishDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base label with the same user-first, language-fallback rule under the key
    ''' FinishDate.
    ''' </summary>
    Public Overrides ReadOnly Property FinishDate_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("FinishDate", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base tooltip with the user-first rule under the key FinishDate_ToolTip.
    ''' </summary>
    Public Overrides ReadOnly Property FinishDate_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("FinishDate")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base InterestSource with an optional reference stored on this record, so null
    ''' means no source.
    ''' </summary>
    Public Overrides Property InterestSource() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not ItemModel Is Nothing) Then
                If ItemModel.InterestSource.HasValue Then
                    Return ItemModel.InterestSource
                Else
                    Return Nothing
                End If
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' On change, the value, its visibility companion and its lookup companion are all
            ' notified, so bindings on each reread.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Guid? = ItemModel.InterestSource
                If ChangePropertyValue(ItemModel.InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                    RaisePropertyChanged("InterestSource_Visible")
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InterestSource", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label override for InterestSource using the shared resolution rule.
    ''' </summary>
    Public Overrides ReadOnly Property InterestSource_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("InterestSource", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Tooltip override for InterestSource using the shared resolution rule.
    ''' </summary>
    Public Overrides ReadOnly Property InterestSource_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("InterestSource")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("InterestSource_ToolTip", "Enter Interest Source")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base invoice transaction reference with this record's optional Guid. A missing
    ''' value stays null through every source.
    ''' </summary>
    Public Overrides Property InvoiceTransID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not ItemModel Is Nothing) Then
                If ItemModel.InvoiceTransID.HasValue Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Follows the same nullable setter pattern. Clearing to Nothing still marks the record
            ' and, when attached, its parent collection as modified.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Guid? = ItemModel.InvoiceTransID
                If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    RaisePropertyChanged("InvoiceTransID")
                    RaisePropertyChanged("InvoiceTransID_Visible")
                    RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("InvoiceTransID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label override for InvoiceTransID with the language key of the same name.
    ''' </summary>
    Public Overrides ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("InvoiceTransID", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Tooltip override for InvoiceTransID, falling back to InvoiceTransID_ToolTip.
    ''' </summary>
    Public Overrides ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("InvoiceTransID")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base leave reason with this record's optional reference, read in the usual
    ''' design, model, lookup order.
    ''' </summary>
    Public Overrides Property LeaveReason() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not ItemModel Is Nothing) Then
                If ItemModel.LeaveReason.HasValue Then
                    Return ItemModel.LeaveReason
                Else
                    Return Nothing
                End If
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' On change, the leave reason value, its visibility companion and its lookup companion
            ' are all notified.
            If (Not ItemModel Is Nothing) Then
                Dim oldValue As Guid? = ItemModel.LeaveReason
                If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") Then
                    RaisePropertyChanged("LeaveReason")
                    RaisePropertyChanged("LeaveReason_Visible")
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveReason", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label override for LeaveReason using the shared resolution rule.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReason_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("LeaveReason", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Tooltip override for LeaveReason using the shared resolution rule.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReason_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("LeaveReason")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            End If

            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' A free-text override of the base member. Its getter returns the model string as is, which
    ''' may be Nothing or empty.
    ''' </summary>
    Public Overrides Property LeaveReasonInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows fixed sample text so a designer can see the field's layout.
                Return "(LeaveReasonInfo Value)"
            ElseIf (Not ItemModel Is Nothing) Then
                Return ItemModel.LeaveReasonInfo
            ElseIf (Not LKExamSessionApplicantViewModel Is Nothing) Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: nothing is written and no flags change. To
            ' blank the text, assign an empty string instead.
            If (Not value Is Nothing AndAlso Not ItemModel Is Nothing) Then
                Dim oldValue As String = ItemModel.LeaveReasonInfo
                If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                    RaisePropertyChanged("LeaveReasonInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveReasonInfo", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label override for LeaveReasonInfo using the shared resolution rule.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReasonInfo_Label() As String
        Get
            Dim strLabelValue As String = ""

            If Not Me.UserGetLabelDsc("LeaveReasonInfo", strLabelValue) Then
                strLabelValue = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If

            Return strLabelValue
        End Get
    End Property

    ''' <summary>
    ''' Tooltip override for LeaveReasonInfo, falling back to LeaveReasonInfo_ToolTip.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip() As String
        Get
            Dim strTooltip As String = Me.UserDefinedToolTip("LeaveReasonInfo")

            If (strTooltip = "") Then
                strTooltip = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            End If

            Return strTooltip
        End Get
    End Property
End Class
