' Exposes activity plan fields to a bound view. Each field has a value property plus label,
' tooltip and visibility companions, and the optional keys also have a checkbox-style _IsChecked
' companion. Value getters return a fixed value in design mode, read from ItemModel when it
' exists, and otherwise read the same column from LKActivityPlanViewModel through GetValue.
' Setters write only into ItemModel via ChangePropertyValue and raise notifications for the value
' and any companions that depend on it. They then flag the item, this view model and, when
' Attached, ParentCollection as modified, and pass the previous value to PropertyModified. Labels
' and tooltips prefer user-defined text and fall back to XperiosLanguage strings; visibility
' defers to UserCodeCheckVisibility and, when that gives no answer, hides empty optional values in
' View mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy.DataSetParameters

Partial Public Class ActivityPlanViewModel

#Region "Properties"

    ''' <summary>
    ''' Visibility is resolved in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the mode rule. In View mode a missing
    ''' EndDate hides the field, so read-only screens skip a blank date; in every other mode the
    ''' field stays visible so it can be filled in.
    ''' </summary>
    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The mode test comes before the value test, so an empty EndDate is hidden
                    ' only on read-only screens and never while editing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not EndDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Case Else covers any enum value other than the three handled above, and hides
                ' the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The user-defined tooltip is tried first. The localized "EndDate_ToolTip" entry is looked up
    ''' only when that result compares equal to "", and the English text is passed as the default
    ''' for GetLanguageString.
    ''' </summary>
    Public ReadOnly Property EndDate_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("EndDate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("EndDate_ToolTip", "Enter End Date")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: EventID
    ''' </summary>
    <VSEditor("tblActivityPlan", "EventID")>
    Public Property EventID() As Guid?
        Get
            ' The read order is a design-mode constant, then the editable ItemModel, then the
            ' lookup view model keyed by the column name "EventID", and otherwise no value. The
            ' HasValue branch returns the model's nullable in both of its cases.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.EventID.HasValue Then
                    Return ItemModel.EventID
                Else
                    Return Nothing
                End If
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Guid?)("EventID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Writes are accepted only when ItemModel exists. An instance backed solely by
            ' LKActivityPlanViewModel ignores the assignment without raising an error.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' below receives the previous key rather than the new one.
                Dim oldValue As Guid? = ItemModel.EventID
                ' Notifications fire only when ChangePropertyValue returns True. EventID_Visible
                ' is included because in View mode visibility depends on whether EventID has a
                ' value, and EventID_EventIDLK is raised so the bound lookup selection re-reads
                ' the new key.
                If ChangePropertyValue(Of Guid?)(ItemModel.EventID, value, "EventID") Then
                    RaisePropertyChanged("EventID")
                    RaisePropertyChanged("EventID_Visible")
                    RaisePropertyChanged("EventID_EventIDLK")
                End If
                ' The dirty-marking from here on is not guarded by the change test. Assigning the
                ' value EventID already holds still flags the item, this view model and, when
                ' attached, its collection as modified, and still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True, so a detached view model
                ' can be edited without a collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("EventID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventID_Label() As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc gets the first chance to supply the label. When it returns False,
            ' the localized text keyed by the column name is used, with the English caption as the
            ' default.
            If Not UserGetLabelDsc("EventID", label) Then
                label = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Backs a checkbox that switches the optional EventID on or off. The getter reports checked
    ''' exactly when EventID has a value, whichever source EventID was read from.
    ''' </summary>
    Public Property EventID_IsChecked() As Boolean
        Get
            Return EventID.HasValue
        End Get
        Set(value As Boolean)
            ' oldValue is taken from the current key rather than from the incoming value, so
            ' PropertyModified reports the checkbox state from before this assignment.
            Dim oldValue As Boolean
            Dim current As Guid? = EventID
            oldValue = current.HasValue
            ' Unchecking clears the key through the EventID setter instead of touching ItemModel
            ' directly. That way the setter's notifications, dirty flags and PropertyModified call
            ' all apply.
            If Not value Then
                current = Nothing
                EventID = current
            ElseIf AvailableEventLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & EventID_Label, "No 'Events' found. Please close this form and define at least one 'Event' in order to select this option")
            Else
                ' With at least one event available, the first entry of AvailableEventLK becomes
                ' the selection through EventID_EventLK. The count test above ensures index 0 is
                ' read only from a non-empty list.
                EventID_EventLK = AvailableEventLK(0)
                RaisePropertyChanged("EventID_EventLK")
            End If
            ' These notifications and the PropertyModified call run on all three paths, including
            ' the one where the message was shown and nothing changed.
            RaisePropertyChanged("EventID_IsChecked")
            RaisePropertyChanged("EventID_Visible")
            PropertyModified(Of Boolean)("EventID_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same two-stage rule as EndDate_Visible, keyed on EventID. Because the EventID
    ''' setter and EventID_IsChecked both raise this property, the field appears or disappears as
    ''' the key is set or cleared.
    ''' </summary>
    Public ReadOnly Property EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not EventID.HasValue Then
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
    ''' The localized "EventID_ToolTip" entry is used only when UserDefinedToolTip gives back an
    ''' empty result.
    ''' </summary>
    Public ReadOnly Property EventID_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("EventID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("EventID_ToolTip", "Enter Event ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: ExamSession
    ''' </summary>
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public Property ExamSession() As Guid?
        Get
            ' Uses the same read order as EventID: a design-mode constant, then ItemModel, then
            ' the lookup view model's "ExamSession" column, and otherwise no value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ExamSession.HasValue Then
                    Return ItemModel.ExamSession
                Else
                    Return Nothing
                End If
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Guid?)("ExamSession")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Only ItemModel-backed instances accept writes. The visible and lookup companions are
            ' refreshed only when ChangePropertyValue reports a change.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ExamSession
                If ChangePropertyValue(Of Guid?)(ItemModel.ExamSession, value, "ExamSession") Then
                    RaisePropertyChanged("ExamSession")
                    RaisePropertyChanged("ExamSession_Visible")
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
                ' The dirty flags and PropertyModified run even when the assigned session equals
                ' the current one.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("ExamSession", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ExamSession", label) Then
                label = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion of ExamSession with the same three outcomes as EventID_IsChecked. It
    ''' clears the key, refuses with a message when no exam sessions exist, or selects the first
    ''' available session.
    ''' </summary>
    Public Property ExamSession_IsChecked() As Boolean
        Get
            Return ExamSession.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As Guid? = ExamSession
            oldValue = current.HasValue
            If Not value Then
                current = Nothing
                ExamSession = current
            ElseIf AvailableExamSessionLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ExamSession_Label, "No 'Exam Sessions' found. Please close this form and define at least one 'Exam Session' in order to select this option")
            Else
                ' The first entry becomes the default selection. ExamSession_ExamSessionLK is
                ' notified explicitly here, in addition to whatever its own setter raises.
                ExamSession_ExamSessionLK = AvailableExamSessionLK(0)
                RaisePropertyChanged("ExamSession_ExamSessionLK")
            End If
            RaisePropertyChanged("ExamSession_IsChecked")
            RaisePropertyChanged("ExamSession_Visible")
            PropertyModified(Of Boolean)("ExamSession_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With Notspecified in View mode, the field is hidden while ExamSession is empty; in other
    ''' modes it is shown.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ExamSession.HasValue Then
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
    ''' Falls back to the localized "ExamSession_ToolTip" entry only when UserDefinedToolTip returns
    ''' an empty result.
    ''' </summary>
    Public ReadOnly Property ExamSession_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ExamSession")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: GroupID
    ''' </summary>
    <VSEditor("tblActivityPlan", "GroupID")>
    Public Property GroupID() As Guid?
        Get
            ' Read order: the design-mode constant, then ItemModel's GroupID, then the lookup view
            ' model's "GroupID" column, and otherwise no value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.GroupID.HasValue Then
                    Return ItemModel.GroupID
                Else
                    Return Nothing
                End If
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Guid?)("GroupID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' As with the other key setters, the old value is kept for PropertyModified.
            ' GroupID_Visible and GroupID_GroupIDLK are raised only on an actual change.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.GroupID
                If ChangePropertyValue(Of Guid?)(ItemModel.GroupID, value, "GroupID") Then
                    RaisePropertyChanged("GroupID")
                    RaisePropertyChanged("GroupID_Visible")
                    RaisePropertyChanged("GroupID_GroupIDLK")
                End If
                ' Dirty-marking runs regardless of whether GroupID changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("GroupID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupID_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("GroupID", label) Then
                label = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion of GroupID. Unchecking clears the key through the GroupID setter, and
    ''' checking selects the first available group or shows a message when there is none.
    ''' </summary>
    Public Property GroupID_IsChecked() As Boolean
        Get
            Return GroupID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As Guid? = GroupID
            oldValue = current.HasValue
            If Not value Then
                current = Nothing
                GroupID = current
            ElseIf AvailableGroupLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & GroupID_Label, "No 'Groups' found. Please close this form and define at least one 'Group' in order to select this option")
            Else
                GroupID_GroupLK = AvailableGroupLK(0)
                RaisePropertyChanged("GroupID_GroupLK")
            End If
            RaisePropertyChanged("GroupID_IsChecked")
            RaisePropertyChanged("GroupID_Visible")
            PropertyModified(Of Boolean)("GroupID_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With Notspecified in View mode, the field is hidden while GroupID is empty, and it reappears
    ''' once a group is assigned.
    ''' </summary>
    Public ReadOnly Property GroupID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupID.HasValue Then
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
    ''' The localized "GroupID_ToolTip" entry is the fallback when no user-defined tooltip text
    ''' comes back.
    ''' </summary>
    Public ReadOnly Property GroupID_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("GroupID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("GroupID_ToolTip", "Enter Group ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: IgnoreBankHolidays
    ''' </summary>
    <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
    Public Property IgnoreBankHolidays() As Boolean
        Get
            ' This flag is not nullable. Design mode and the case with no source both yield False,
            ' so a caller cannot tell an unset flag from one that is False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IgnoreBankHolidays
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Boolean)("IgnoreBankHolidays")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Only the value itself is re-notified. IgnoreBankHolidays_Visible never reads the
            ' flag, so there is no visibility companion to refresh.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.IgnoreBankHolidays
                If ChangePropertyValue(Of Boolean)(ItemModel.IgnoreBankHolidays, value, "IgnoreBankHolidays") Then
                    RaisePropertyChanged("IgnoreBankHolidays")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)("IgnoreBankHolidays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User-defined label first, then the localized "IgnoreBankHolidays" entry.
    ''' </summary>
    Public ReadOnly Property IgnoreBankHolidays_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("IgnoreBankHolidays", label) Then
                label = XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Notspecified returns True in both branches. Only an explicit Hide from user code, or an enum
    ''' value outside the three handled, hides this field.
    ''' </summary>
    Public ReadOnly Property IgnoreBankHolidays_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IgnoreBankHolidays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The localized "IgnoreBankHolidays_ToolTip" entry is used when UserDefinedToolTip returns an
    ''' empty result.
    ''' </summary>
    Public ReadOnly Property IgnoreBankHolidays_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("IgnoreBankHolidays")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("IgnoreBankHolidays_ToolTip", "Enter Ignore Bank Holidays")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: LedgerCode
    ''' </summary>
    <VSEditor("tblActivityPlan", "LedgerCode")>
    Public Property LedgerCode() As Guid
        Get
            ' This key is not nullable, so there is no _IsChecked companion. With neither source
            ' present, Return Nothing yields the default Guid value rather than a null.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LedgerCode
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Guid)("LedgerCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' On a change, LedgerCode_LedgerCodeLK is raised so a bound lookup selection follows
            ' the new key. No _Visible notification is needed because LedgerCode_Visible does not
            ' read the value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.LedgerCode
                If ChangePropertyValue(Of Guid)(ItemModel.LedgerCode, value, "LedgerCode") Then
                    RaisePropertyChanged("LedgerCode")
                    RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                ' The item, this view model and the attached collection are flagged modified even
                ' when the key is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("LedgerCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("LedgerCode", label) Then
                label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows the field in every mode. Only user code returning Hide, or an enum value
    ''' outside the three handled, hides it.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The localized "LedgerCode_ToolTip" entry is the fallback tooltip.
    ''' </summary>
    Public ReadOnly Property LedgerCode_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("LedgerCode")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("LedgerCode_ToolTip", "Enter Ledger Code")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: LinkedToTerms
    ''' </summary>
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public Property LinkedToTerms() As Boolean
        Get
            ' Boolean column: False in design mode and when there is no source, otherwise the
            ' ItemModel value or the lookup column "LinkedToTerms".
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkedToTerms
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Boolean)("LinkedToTerms")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Only the value is re-notified on change, and the dirty flags follow unconditionally.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.LinkedToTerms
                If ChangePropertyValue(Of Boolean)(ItemModel.LinkedToTerms, value, "LinkedToTerms") Then
                    RaisePropertyChanged("LinkedToTerms")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)("LinkedToTerms", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkedToTerms_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("LinkedToTerms", label) Then
                label = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Both Notspecified branches return True, so the field is visible unless user code hides it.
    ''' </summary>
    Public ReadOnly Property LinkedToTerms_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The localized "LinkedToTerms_ToolTip" entry is used only when no user-defined tooltip is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property LinkedToTerms_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("LinkedToTerms")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("LinkedToTerms_ToolTip", "Enter Linked To Terms")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: SchoolID
    ''' </summary>
    <VSEditor("tblActivityPlan", "SchoolID")>
    Public Property SchoolID() As Guid?
        Get
            ' Read order: the design-mode constant, then ItemModel's SchoolID, then the lookup
            ' view model's "SchoolID" column, and otherwise no value.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.SchoolID.HasValue Then
                    Return ItemModel.SchoolID
                Else
                    Return Nothing
                End If
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Guid?)("SchoolID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' SchoolID_Visible and SchoolID_SchoolIDLK are refreshed only on a real change. The
            ' dirty flags and PropertyModified are unconditional.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.SchoolID
                If ChangePropertyValue(Of Guid?)(ItemModel.SchoolID, value, "SchoolID") Then
                    RaisePropertyChanged("SchoolID")
                    RaisePropertyChanged("SchoolID_Visible")
                    RaisePropertyChanged("SchoolID_SchoolIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("SchoolID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolID_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("SchoolID", label) Then
                label = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other _IsChecked setters, only the False branch changes data: unchecking clears
    ''' SchoolID. Checking selects no school, so the getter keeps reporting False until SchoolID is
    ''' assigned elsewhere.
    ''' </summary>
    Public Property SchoolID_IsChecked() As Boolean
        Get
            Return SchoolID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean
            Dim current As Guid? = SchoolID
            oldValue = current.HasValue
            If Not value Then
                current = Nothing
                SchoolID = current
            End If
            ' The notifications and PropertyModified run even when the setter changed nothing. A
            ' bound checkbox therefore re-reads the getter after every assignment.
            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")
            PropertyModified(Of Boolean)("SchoolID_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' With Notspecified in View mode, the field is hidden while SchoolID is empty; other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not SchoolID.HasValue Then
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
    ''' The localized "SchoolID_ToolTip" entry is the fallback when no user-defined tooltip exists.
    ''' </summary>
    Public ReadOnly Property SchoolID_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SchoolID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: ServiceType
    ''' </summary>
    <VSEditor("tblActivityPlan", "ServiceType")>
    Public Property ServiceType() As Guid
        Get
            ' Non-nullable key with the same read order as LedgerCode. Return Nothing gives the
            ' default Guid value when there is no source.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of Guid)("ServiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' On change, ServiceType_ServiceTypeLK is raised so the bound lookup follows the key.
            ' Visibility does not depend on the value, so it is not re-notified.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ServiceType
                If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType", label) Then
                label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows the field in both branches, so only an explicit Hide or an unhandled enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The localized "ServiceType_ToolTip" entry is used when UserDefinedToolTip returns an empty
    ''' result.
    ''' </summary>
    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ServiceType")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the display text through UserGetFormattedValue. When it returns False,
    ''' the date is formatted here instead.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("StartDate", formatted) Then
                ' The format gives a two-digit day, the abbreviated month name and a two-digit
                ' year, separated by hyphens. Because CurrentUICulture supplies the month
                ' abbreviation, the same date shows a different month name under another UI
                ' language.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Underlying Property representing: StartDate
    ''' </summary>
    <VSEditor("tblActivityPlan", "StartDate")>
    Public Property StartDate() As DateTime
        Get
            ' Design mode returns a fixed date from CDate without touching any model.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            ElseIf LKActivityPlanViewModel IsNot Nothing Then
                Return LKActivityPlanViewModel.GetValue(Of DateTime)("StartDate")
            Else
                ' DateTime.MinValue marks the case with no source. StartDate_Visible tests for
                ' exactly this value, so changing it would change when the field is hidden.
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            ' StartDate_Formatted is raised alongside the value so the displayed text tracks
            ' edits. StartDate_Visible is not raised here.
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime = ItemModel.StartDate
                If ChangePropertyValue(Of DateTime)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If
                ' The item, this view model and the attached collection are flagged modified even
                ' when the date is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of DateTime)("StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("StartDate", label) Then
                label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked case: in View mode with neither ItemModel nor
                        ' LKActivityPlanViewModel set, StartDate returns DateTime.MinValue, the
                        ' comparison is True, and the field is hidden. Any other date keeps it
                        ' visible.
                        If StartDate = DateTime.MinValue Then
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
    ''' The localized "StartDate_ToolTip" entry is used only when UserDefinedToolTip returns an
    ''' empty result.
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("StartDate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            End If
            Return toolTip
        End Get
    End Property

#End Region

End Class
