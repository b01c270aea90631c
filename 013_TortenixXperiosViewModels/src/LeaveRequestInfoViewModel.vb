' Exposes one leave-request-info record to a record-card screen: each stored field appears as a
' value property with _Label, _Visible and _ToolTip companions that a form can bind to. Values
' come from ItemModel once GetItemAsync has loaded it through LeaveRequestInfoProxy, or from the
' linked lookup view model when only GetLookupItemAsync has run. Setters write only into ItemModel
' and report every assignment through ChangePropertyValue, RaisePropertyChanged and
' PropertyModified. SaveDataAsync wraps the proxy update in before/after user-code hooks.
' UpdateLKDataAsync then pushes a copy of the saved values to the sync call and patches the
' console's lookup list so the new, edited or removed entry shows there. This record has no
' lookups or linked tables, so those loaders simply report success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Specialises the generic record-card base for LeaveRequestInfoModel. ItemModel and LKViewModel,
''' which every field property below reads, belong to that base, as do ID, ViewMode and Modified.
''' </summary>
Public Class LeaveRequestInfoViewModel
    Inherits RecordCardBaseViewModel(Of LeaveRequestInfoModel)

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths


    ''' <summary>
    ''' Boolean flag bound to column ApplyToAuditions of tblLeaveRequestInfo. Reads prefer the full
    ''' record and fall back to the lookup row, so the value is available both on an opened card and
    ''' on a lookup-only view.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "ApplyToAuditions")>
    Public Property ApplyToAuditions As Boolean
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return Nothing
            ' ItemModel wins over the lookup row, so once GetItemAsync has loaded the record, the
            ' getter returns edits made through the setter even before they are saved.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplyToAuditions
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                ' Reached only when no ItemModel is loaded, for example after GetLookupItemAsync
                ' alone has set LKViewModel.
                Return LKLeaveRequestInfoViewModel.GetValue(Of Boolean)("ApplyToAuditions")
            End If
            ' Return Nothing on a Boolean property yields False, so in design mode, or with
            ' neither model present, every Apply flag reads as unchecked.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Link Field - Update value
            Dim PreviousPropertyValue As Boolean
            ' Without a loaded ItemModel the assignment is dropped silently. The lookup row is
            ' never written from here, so GetItemAsync must run before edits take effect.
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.ApplyToAuditions
                ' PropertyChanged for this field fires only when ChangePropertyValue returns True,
                ' so bindings are not refreshed for assignments where it returns False.
                If ChangePropertyValue(ItemModel.ApplyToAuditions, value, "ApplyToAuditions") Then RaisePropertyChanged("ApplyToAuditions")
                ' PropertyModified runs on every assignment, whether or not the value changed, and
                ' receives the value captured before ChangePropertyValue was called.
                PropertyModified("ApplyToAuditions", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the flag. A user-defined label wins; otherwise the language string keyed
    ''' ApplyToAuditions is used, with 'Apply To Auditions' as the fallback text.
    ''' </summary>
    ReadOnly Property ApplyToAuditions_Label As String
        Get
            Dim strReturnValue As String = ""
            ' When UserGetLabelDsc returns True, whatever strReturnValue then holds is returned,
            ' even an empty string. Only a False result triggers the language lookup.
            If UserGetLabelDsc("ApplyToAuditions", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If
            Return strReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows user code first: Hide gives False, Show gives True, Notspecified falls
    ''' through to the view-mode check, and any other enum value hides the field.
    ''' </summary>
    ReadOnly Property ApplyToAuditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Designer and every other mode both return True, so with no user rule this
                    ' flag stays visible even when it is unchecked, unlike the two description
                    ' fields.
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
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
    ''' Tooltip text: the user-defined tooltip when non-empty, else the language key
    ''' ApplyToAuditions_ToolTip with 'Enter Apply To Auditions' as the fallback.
    ''' </summary>
    ReadOnly Property ApplyToAuditions_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("ApplyToAuditions")
            ' VB's = treats Nothing as equal to "", so a Nothing from UserDefinedToolTip also
            ' falls back to the language string.
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("ApplyToAuditions_ToolTip", "Enter Apply To Auditions")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Same read/write pattern as ApplyToAuditions, bound to column ApplyToEvents.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "ApplyToEvents")>
    Public Property ApplyToEvents As Boolean
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplyToEvents
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                ' Lookup-only fallback, used when no full record is loaded.
                Return LKLeaveRequestInfoViewModel.GetValue(Of Boolean)("ApplyToEvents")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Link Field - Update value
            Dim PreviousPropertyValue As Boolean
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.ApplyToEvents
                ' The setter changes nothing unless ItemModel exists; PropertyModified still runs
                ' even when the value is unchanged.
                If ChangePropertyValue(ItemModel.ApplyToEvents, value, "ApplyToEvents") Then RaisePropertyChanged("ApplyToEvents")
                PropertyModified("ApplyToEvents", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property ApplyToEvents_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplyToEvents", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If
            Return strReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hide, Show and Notspecified resolve exactly as for ApplyToAuditions, so with no user rule
    ''' the flag is always shown.
    ''' </summary>
    ReadOnly Property ApplyToEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ReadOnly Property ApplyToEvents_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("ApplyToEvents")
            ' The _ToolTip suffix keeps this key distinct from the label key ApplyToEvents used by
            ' ApplyToEvents_Label.
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("ApplyToEvents_ToolTip", "Enter Apply To Events")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Flag bound to column ApplyToExams. Design mode and an unloaded card both read False.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "ApplyToExams")>
    Public Property ApplyToExams As Boolean
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplyToExams
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                ' Read from the lookup row only while ItemModel is Nothing.
                Return LKLeaveRequestInfoViewModel.GetValue(Of Boolean)("ApplyToExams")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Link Field - Update value
            Dim PreviousPropertyValue As Boolean
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.ApplyToExams
                ' Change notification only when ChangePropertyValue reports True; the previous
                ' value captured above goes to PropertyModified regardless.
                If ChangePropertyValue(ItemModel.ApplyToExams, value, "ApplyToExams") Then RaisePropertyChanged("ApplyToExams")
                PropertyModified("ApplyToExams", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property ApplyToExams_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplyToExams", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If
            Return strReturnValue
        End Get
    End Property

    ReadOnly Property ApplyToExams_Visible As Boolean
        Get
            ' User visibility rule first; an unspecified rule shows the field in every view mode.
            Select Case UserCodeCheckVisibility("ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ReadOnly Property ApplyToExams_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("ApplyToExams")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("ApplyToExams_ToolTip", "Enter Apply To Exams")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Flag bound to column ApplyToGroupMemberships, following the same ItemModel-then-lookup order
    ''' as the other flags.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "ApplyToGroupMemberships")>
    Public Property ApplyToGroupMemberships As Boolean
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplyToGroupMemberships
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                Return LKLeaveRequestInfoViewModel.GetValue(Of Boolean)("ApplyToGroupMemberships")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Link Field - Update value
            Dim PreviousPropertyValue As Boolean
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.ApplyToGroupMemberships
                ' Writes target ItemModel only. A lookup-only card keeps showing the lookup value
                ' after an assignment.
                If ChangePropertyValue(ItemModel.ApplyToGroupMemberships, value, "ApplyToGroupMemberships") Then RaisePropertyChanged("ApplyToGroupMemberships")
                PropertyModified("ApplyToGroupMemberships", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property ApplyToGroupMemberships_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplyToGroupMemberships", strReturnValue) = False Then
                ' The fallback caption is 'Apply To Group Memberships' when no user label is
                ' defined.
                strReturnValue = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return strReturnValue
        End Get
    End Property

    ReadOnly Property ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ReadOnly Property ApplyToGroupMemberships_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("ApplyToGroupMemberships")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships_ToolTip", "Enter Apply To Group Memberships")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Flag bound to column ApplyToHires, with the same read order and the same False default as
    ''' the other flags.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "ApplyToHires")>
    Public Property ApplyToHires As Boolean
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplyToHires
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                Return LKLeaveRequestInfoViewModel.GetValue(Of Boolean)("ApplyToHires")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Link Field - Update value
            Dim PreviousPropertyValue As Boolean
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.ApplyToHires
                ' Notification and modification tracking run only while ItemModel is loaded.
                If ChangePropertyValue(ItemModel.ApplyToHires, value, "ApplyToHires") Then RaisePropertyChanged("ApplyToHires")
                PropertyModified("ApplyToHires", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property ApplyToHires_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplyToHires", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If
            Return strReturnValue
        End Get
    End Property

    ReadOnly Property ApplyToHires_Visible As Boolean
        Get
            ' Any CheckVisibilityEnum value other than the three handled ones hides the field.
            Select Case UserCodeCheckVisibility("ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ReadOnly Property ApplyToHires_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("ApplyToHires")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("ApplyToHires_ToolTip", "Enter Apply To Hires")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Flag bound to column ApplyToStudies, with the same read/write pattern as the other flags.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "ApplyToStudies")>
    Public Property ApplyToStudies As Boolean
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplyToStudies
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                Return LKLeaveRequestInfoViewModel.GetValue(Of Boolean)("ApplyToStudies")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Link Field - Update value
            Dim PreviousPropertyValue As Boolean
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.ApplyToStudies
                ' PropertyChanged fires only on a reported change, while PropertyModified runs on
                ' every assignment.
                If ChangePropertyValue(ItemModel.ApplyToStudies, value, "ApplyToStudies") Then RaisePropertyChanged("ApplyToStudies")
                PropertyModified("ApplyToStudies", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property ApplyToStudies_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplyToStudies", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If
            Return strReturnValue
        End Get
    End Property

    ReadOnly Property ApplyToStudies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ReadOnly Property ApplyToStudies_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to 'Enter Apply To Studies'.
            Dim tmpToolTip As String = UserDefinedToolTip("ApplyToStudies")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("ApplyToStudies_ToolTip", "Enter Apply To Studies")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Flag bound to column ApplyToTuition, with the same read/write pattern as the other flags.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "ApplyToTuition")>
    Public Property ApplyToTuition As Boolean
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplyToTuition
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                Return LKLeaveRequestInfoViewModel.GetValue(Of Boolean)("ApplyToTuition")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Link Field - Update value
            Dim PreviousPropertyValue As Boolean
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.ApplyToTuition
                ' Writes only into ItemModel; assignments are ignored until GetItemAsync has
                ' loaded the record.
                If ChangePropertyValue(ItemModel.ApplyToTuition, value, "ApplyToTuition") Then RaisePropertyChanged("ApplyToTuition")
                PropertyModified("ApplyToTuition", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property ApplyToTuition_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("ApplyToTuition", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return strReturnValue
        End Get
    End Property

    ReadOnly Property ApplyToTuition_Visible As Boolean
        Get
            ' Visible unless user code says Hide or returns an unhandled value.
            Select Case UserCodeCheckVisibility("ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ReadOnly Property ApplyToTuition_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("ApplyToTuition")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("ApplyToTuition_ToolTip", "Enter Apply To Tuition")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Short description column, limited to 30 characters by the VSEditor attribute. Design mode
    ''' returns placeholder text instead of Nothing so the designer has something to render.
    ''' DisplayName and AbbrvDsc derive from this value.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "LeaveRequestInfoDsc", MaxLength:=30)>
    Public Property LeaveRequestInfoDsc As String
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return "(LeaveRequestInfoDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfoDsc
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                Return LKLeaveRequestInfoViewModel.GetValue(Of String)("LeaveRequestInfoDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Link Field - Update value
            Dim PreviousPropertyValue As String
            ' A Nothing assignment is ignored before ItemModel is touched, so the description can
            ' be cleared only by assigning an empty string. The Boolean fields have no such guard.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.LeaveRequestInfoDsc
                ' Only a reported change refreshes bindings, which also refreshes anything reading
                ' DisplayName through them.
                If ChangePropertyValue(ItemModel.LeaveRequestInfoDsc, value, "LeaveRequestInfoDsc") Then RaisePropertyChanged("LeaveRequestInfoDsc")
                PropertyModified("LeaveRequestInfoDsc", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property LeaveRequestInfoDsc_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("LeaveRequestInfoDsc", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("LeaveRequestInfoDsc", "Leave Request Info")
            End If
            Return strReturnValue
        End Get
    End Property

    ''' <summary>
    ''' In Normal mode an empty description hides the field. For example, Dsc "" gives False and Dsc
    ''' "Medical" gives True. In every other mode the field is shown when no user rule applies.
    ''' </summary>
    ReadOnly Property LeaveRequestInfoDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfoDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Normal
                            ' VB compares Nothing equal to "", so a record with no description at
                            ' all is hidden too.
                            If LeaveRequestInfoDsc = "" Then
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

    ReadOnly Property LeaveRequestInfoDsc_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("LeaveRequestInfoDsc")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("LeaveRequestInfoDsc_ToolTip", "Enter Leave Request Info")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Long text column, limited to 1000 characters by the VSEditor attribute. It follows the same
    ''' Nothing guard and Normal-mode hiding as the short description.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "LeaveRequestInfoFull", MaxLength:=1000)>
    Public Property LeaveRequestInfoFull As String
        Get
            ' Link Field - Read from LK table
            If IsDesignMode Then Return "(LeaveRequestInfoFull Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfoFull
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                Return LKLeaveRequestInfoViewModel.GetValue(Of String)("LeaveRequestInfoFull")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Link Field - Update value
            Dim PreviousPropertyValue As String
            ' A Nothing assignment is ignored; assign "" to clear the text.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                PreviousPropertyValue = ItemModel.LeaveRequestInfoFull
                If ChangePropertyValue(ItemModel.LeaveRequestInfoFull, value, "LeaveRequestInfoFull") Then RaisePropertyChanged("LeaveRequestInfoFull")
                PropertyModified("LeaveRequestInfoFull", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property LeaveRequestInfoFull_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("LeaveRequestInfoFull", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("LeaveRequestInfoFull", "Leave Request Info Full")
            End If
            Return strReturnValue
        End Get
    End Property

    ReadOnly Property LeaveRequestInfoFull_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfoFull")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Normal
                            ' An empty or Nothing full text hides the field only in Normal mode,
                            ' for example on a read-only card with no details entered.
                            If LeaveRequestInfoFull = "" Then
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

    ReadOnly Property LeaveRequestInfoFull_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("LeaveRequestInfoFull")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("LeaveRequestInfoFull_ToolTip", "Enter Leave Request Info Full")
            Return tmpToolTip
        End Get
    End Property

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Record key. The lookup fallback reads the lookup column named ID, not LeaveRequestInfoID.
    ''' </summary>
    <VSEditor("tblLeaveRequestInfo", "LeaveRequestInfoID")>
    Public Property LeaveRequestInfoID As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfoID
            ElseIf LKLeaveRequestInfoViewModel IsNot Nothing Then
                Return LKLeaveRequestInfoViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(value As Guid)
            ' SetRecordID assigns through this setter, so a key change is tracked by
            ' PropertyModified like any field edit, and is ignored while ItemModel is Nothing.
            If ItemModel IsNot Nothing Then
                Dim PreviousPropertyValue As Guid = ItemModel.LeaveRequestInfoID
                If ChangePropertyValue(ItemModel.LeaveRequestInfoID, value, "LeaveRequestInfoID") Then RaisePropertyChanged("LeaveRequestInfoID")
                PropertyModified("LeaveRequestInfoID", PreviousPropertyValue, True)
            End If
        End Set
    End Property

    ReadOnly Property LeaveRequestInfoID_Label As String
        Get
            Dim strReturnValue As String = ""
            If UserGetLabelDsc("LeaveRequestInfoID", strReturnValue) = False Then
                strReturnValue = XperiosLanguage.GetLanguageString("LeaveRequestInfoID", "Leave Request Info ID")
            End If
            Return strReturnValue
        End Get
    End Property

    ''' <summary>
    ''' With no user rule the key field is visible in all view modes.
    ''' </summary>
    ReadOnly Property LeaveRequestInfoID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfoID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Designer
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ReadOnly Property LeaveRequestInfoID_ToolTip As String
        Get
            Dim tmpToolTip As String = UserDefinedToolTip("LeaveRequestInfoID")
            If tmpToolTip = "" Then tmpToolTip = XperiosLanguage.GetLanguageString("LeaveRequestInfoID_ToolTip", "Enter Leave Request Info ID")
            Return tmpToolTip
        End Get
    End Property

    ''' <summary>
    ''' Abbreviation, resolved in order: GetAbbrv's value if non-empty, then the lookup's AbbrvDsc
    ''' when LKViewModel exists, else CoreFunctions.GetAbbreviation of DisplayName. Design mode
    ''' returns 'AB'.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"
            Dim tmpAbbrvDisplayValue As String = GetAbbrv()
            If tmpAbbrvDisplayValue = "" Then
                If LKViewModel Is Nothing Then
                    tmpAbbrvDisplayValue = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    tmpAbbrvDisplayValue = LKViewModel.AbbrvDsc
                End If
            End If
            Return tmpAbbrvDisplayValue
        End Get
    End Property

    ''' <summary>
    ''' Title text. GetDisplayName wins if non-empty, then the lookup's DisplayName, else the short
    ''' description. Example: an added record with an empty description shows 'Adding New Record', a
    ''' loaded record with description 'Medical' shows 'Medical', and a record that is not added and
    ''' has no description gives "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim tmpDisplayValue As String = GetDisplayName()
            If tmpDisplayValue = "" Then
                If LKViewModel Is Nothing Then
                    ' The description is coalesced to "" so the emptiness test below and the
                    ' returned value never carry Nothing.
                    tmpDisplayValue = If(LeaveRequestInfoDsc Is Nothing, "", LeaveRequestInfoDsc)
                    If tmpDisplayValue = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        tmpDisplayValue = "Adding New Record"
                    End If
                Else
                    tmpDisplayValue = LKViewModel.DisplayName
                End If
            End If
            Return tmpDisplayValue
        End Get
    End Property

#Region " Linked Lookup View Model "

    ''' <summary>
    ''' Typed view of LKViewModel, read by every field getter's fallback. It is Nothing while no
    ''' lookup is set, and CType throws if LKViewModel holds a different lookup type.
    ''' </summary>
    Public ReadOnly Property LKLeaveRequestInfoViewModel As LKLeaveRequestInfoViewModel
        Get
            Return CType(LKViewModel, LKLeaveRequestInfoViewModel)
        End Get
    End Property
#End Region

#Region " Constructor / Destructor "

    ''' <summary>
    ''' Defers wholly to the base. Unlike the other constructor it sets no root or parent here and
    ''' does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Places the view model in a hierarchy: the root via SetRootViewModel, then the parent and the
    ''' complex flag (default True).
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        ' Called last, so initialisation runs with the root, the parent and ComplexViewModel
        ' already assigned.
        InitialiseViewModel()
    End Sub

#End Region

#Region "Public Event Procedures / Properties"

#End Region

#Region " Lookup code "

    ''' <summary>
    ''' No lookup fields to resolve for this record, so it always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

#End Region

#Region "Private Properties"

    Private Property ParentExtractViewModel As LeaveRequestInfoViewModel
#End Region

#Region "Public Procedures"
    ''' <summary>
    ''' CType throws InvalidCastException if the argument is another view-model type; Nothing is
    ''' accepted and stored as Nothing.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, LeaveRequestInfoViewModel)
    End Sub

    ''' <summary>
    ''' Empty because this record keeps no dependency lists.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Goes through the LeaveRequestInfoID setter, so it has no effect until ItemModel is loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        LeaveRequestInfoID = ID
    End Sub

    ''' <summary>
    ''' Sets ID first because the parameterless overload fetches by Me.ID. IncludeDependantsMask
    ''' defaults to 0, since Nothing for an Integer is 0.
    ''' </summary>
    Public Overloads Async Overrides Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads the full record for Me.ID. The order is: skip if no update is required, load lookups,
    ''' run BeforeGetItem, fetch, store the model, load linked tables, run the after-get hook, then
    ''' clear Modified.
    ''' </summary>
    Public Overloads Async Overrides Function GetItemAsync(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)

        ' Check Update Required
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' The mask is stored before this check so it is already in place when UpdateRequiredAsync
        ' runs. When no reload is needed, a new ServerReplyContext is returned and ItemModel stays
        ' as it was.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext 'We're OK - Return to caller....

        ' ##############################################################################
        ' ### Lookup combos get filled here.....
        If Await LoadLookupsAsync() Then
            ' LoadLookupsAsync in this class always returns True, so LookupsLoaded ends up True
            ' before the record is fetched.
            Me.LookupsLoaded = True
        End If

        BeforeGetItem()

        Dim LeaveRequestInfoProxy As New LeaveRequestInfoProxy(UseMaster)
        ' On a failed reply the block below is skipped and the reply is returned as is, leaving
        ' ItemModel, linked tables and Modified untouched.
        Dim LeaveRequestInfoGetResult As ServerModelReplyContext(Of LeaveRequestInfoModel) = Await LeaveRequestInfoProxy.GetLeaveRequestInfoModelAsync(ID)

        If LeaveRequestInfoGetResult.Success Then

            ' A successful reply carrying no model is turned into a failure with a 'not found'
            ' error naming the ID, so callers only need to check Success.
            If LeaveRequestInfoGetResult.Model Is Nothing Then
                LeaveRequestInfoGetResult.ResultInformation = ""
                LeaveRequestInfoGetResult.Success = False
                LeaveRequestInfoGetResult.ErrorContext = New ErrorContext($"LeaveRequestInfo with ID {ID} not found")
                Return LeaveRequestInfoGetResult.ToServerReplyContext
            Else
                ' From here the field getters answer from the new record instead of the lookup
                ' row.
                ItemModel = LeaveRequestInfoGetResult.Model
            End If

            Await LoadLinkedTablesAsync()

            ' The after-get hook runs once the model and linked tables are in place.
            Await AfterGetItemAsync()

            ' Cleared after the hook, so anything AfterGetItemAsync assigns does not leave the
            ' card flagged as modified.
            Modified = False

        End If

        Return LeaveRequestInfoGetResult.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Loads only the lookup row for ID, and only once. If LKViewModel already exists, an empty
    ''' reply comes back without a server call.
    ''' </summary>
    Public Overloads Async Overrides Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim LeaveRequestInfoGetResult As ServerLKModelReplyContext(Of LKLeaveRequestInfoModel)

        If LKViewModel Is Nothing Then
            ' The proxy is disposed as soon as the single lookup read finishes.
            Using LeaveRequestInfoProxy As New LeaveRequestInfoProxy(UseMaster)
                LeaveRequestInfoGetResult = Await LeaveRequestInfoProxy.LeaveRequestInfoLookupItemAsync(ID)
            End Using
        Else
            Return New ServerReplyContext
        End If

        If LeaveRequestInfoGetResult.Success Then
            ' On success the row becomes LKViewModel, so the field getters can answer from it
            ' while ItemModel is still Nothing.
            LKViewModel = New LKLeaveRequestInfoViewModel With {.LKLeaveRequestInfoModel = LeaveRequestInfoGetResult.Model}
            Await LoadLookupsAsync()
        End If
        ' The lookup reply is returned whether or not it succeeded. On failure LKViewModel stays
        ' Nothing.
        Return LeaveRequestInfoGetResult

    End Function

    ''' <summary>
    ''' No linked tables for this record. It completes at once with an empty reply, which
    ''' GetItemAsync awaits without reading.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Linked Tables...................
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Save pipeline: process-level before hook, record-level before hook, proxy update,
    ''' record-level after hook, lookup sync, then process-level after hook. The reply of the first
    ''' failing step is returned and no later step runs.
    ''' </summary>
    Public Overloads Async Overrides Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext

        ' Global code if present and if assigned....
        ServerReply = Await BeforeUpdateProcessUserCodeAsync()
        If Not ServerReply.Success Then Return ServerReply

        ' Using disposes the proxy on every exit path, including the early returns inside this
        ' block.
        Using LeaveRequestInfoProxy As New LeaveRequestInfoProxy(UseMaster)

            ' Update First the Master Table......
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' The record-level hooks run only when ItemModel has something to save; the
                ' process-level hooks outside this block run in every case.
                ServerReply = Await BeforeUpdateUserCodeAsync()
                If Not ServerReply.Success Then Return ServerReply
                ' UpdateStages is raised before the proxy call and UpdateProgress after it, so
                ' during the call progress trails stages by one. Progress still advances when the
                ' update fails.
                UpdateStages += 1
                ' The same call serves added, modified and deleted records, since it is made
                ' whenever IsAddedOrModifiedOrDeleted is True.
                ServerReply = Await LeaveRequestInfoProxy.UpdateLeaveRequestInfoModelAsync(ItemModel)
                UpdateProgress += 1
                If Not ServerReply.Success Then Return ServerReply
                ServerReply = Await AfterUpdateUserCodeAsync()
                If Not ServerReply.Success Then Return ServerReply
                ' Cleared as soon as the after hook succeeds, before the lookup sync runs.
                Modified = False

                ' ###########################################################################
                ' ##       Update LK Datatable...
                ' ###########################################################################
                Dim LeaveRequestInfoViewModelCollection As LKLeaveRequestInfoViewModelCollection = Nothing
                ' ###########################################################################
                ' ##       Update LK Datatable...
                ' ###########################################################################
                If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKLeaveRequestInfoViewModelCollection Then
                    ' The console's lookup collection is used only when it is an
                    ' LKLeaveRequestInfoViewModelCollection. Otherwise it stays Nothing, and
                    ' UpdateLKDataAsync only calls the sync service.
                    LeaveRequestInfoViewModelCollection =
                            CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKLeaveRequestInfoViewModelCollection)
                End If

                ' Awaited before RefreshLookupList so the refresh sees the added, replaced or
                ' removed entry.
                Await UpdateLKDataAsync(LeaveRequestInfoProxy, LeaveRequestInfoViewModelCollection)
                If LeaveRequestInfoViewModelCollection IsNot Nothing Then LeaveRequestInfoViewModelCollection.RefreshLookupList()
                RaisePropertyChanged("LKViewModel")
                ' Runs only after UpdateLKDataAsync has read ItemModel's WasAdded,
                ' WasAddedOrModified and WasDeleted flags and the lookup list has been refreshed.
                ItemModel.AcceptAllChanges()
            End If

        End Using

        ' At this point ServerReply holds the after-hook reply if the record was saved, or the
        ' process-level before-hook reply if nothing needed saving.
        If Not ServerReply.Success Then Return ServerReply

        ' Global code if present and if assigned....
        ServerReply = Await AfterUpdateProcessUserCodeAsync()
        If Not ServerReply.Success Then Return ServerReply

        Return ServerReply

    End Function


    ''' <summary>
    ''' Mirrors a saved record into the sync service and the on-screen lookup list. Added and
    ''' modified records send a copy and then refresh or append their lookup entry; deleted records
    ''' remove their entry first and then send the delete.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LeaveRequestInfoProxy As LeaveRequestInfoProxy, LKLeaveRequestInfoViewModelCollection As LKLeaveRequestInfoViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then  ' Added or Modified....
            ' A separate model built from this view model's current properties, which read from
            ' ItemModel at this point; Archive comes from the base.
            Dim LKLeaveRequestInfoModel As New LeaveRequestInfoModel With {
                    .LeaveRequestInfoID = LeaveRequestInfoID,
                    .LeaveRequestInfoDsc = LeaveRequestInfoDsc,
                    .LeaveRequestInfoFull = LeaveRequestInfoFull,
                    .ApplyToTuition = ApplyToTuition,
                    .ApplyToGroupMemberships = ApplyToGroupMemberships,
                    .ApplyToHires = ApplyToHires,
                    .ApplyToEvents = ApplyToEvents,
                    .ApplyToAuditions = ApplyToAuditions,
                    .ApplyToExams = ApplyToExams,
                    .ApplyToStudies = ApplyToStudies,
                    .Archive = Archive
                }

            ' Sent even when no lookup collection is supplied. Only the list maintenance below
            ' depends on the collection.
            Dim LeaveRequestInfoAddUpdateResult = Await LeaveRequestInfoProxy.UpdateLeaveRequestInfoToSyncAsync(True, LKLeaveRequestInfoModel)
            If LKLeaveRequestInfoViewModelCollection IsNot Nothing Then

                ' The lookup row is reloaded from the server rather than built locally. If this
                ' read fails or returns no model, the list is left unchanged.
                Dim LeaveRequestInfoGetResult As ServerLKModelReplyContext(Of LKLeaveRequestInfoModel) = Await LeaveRequestInfoProxy.LeaveRequestInfoLookupItemAsync(LeaveRequestInfoID)
                If LeaveRequestInfoGetResult.Success AndAlso LeaveRequestInfoGetResult.Model IsNot Nothing Then
                    Dim LeaveRequestInfoTempModel As LKLeaveRequestInfoModel = LeaveRequestInfoGetResult.Model
                    If ItemModel.WasAdded Then
                        ' A new record's row is appended to VMLK and made current, so the list
                        ' selection moves to the newly saved entry. With no VMLK list nothing is
                        ' added.
                        If LKLeaveRequestInfoViewModelCollection.VMLK Is Nothing Then Exit Function
                        Dim tmpLKViewModel As New LKLeaveRequestInfoViewModel With {.LKLeaveRequestInfoModel = LeaveRequestInfoTempModel}
                        LKLeaveRequestInfoViewModelCollection.VMLK.Add(tmpLKViewModel)
                        Await LKLeaveRequestInfoViewModelCollection.SetCurrentLKViewModelAsync(tmpLKViewModel)
                    Else
                        ' Update existing LKViewModel.....
                        If LKLeaveRequestInfoViewModelCollection Is Nothing OrElse LKLeaveRequestInfoViewModelCollection.VMLK Is Nothing Then Exit Function
                        ' Existing entries are matched by ID against LeaveRequestInfoID. If none
                        ' matches, the list is left untouched.
                        Dim tmpLKViewModel As LKLeaveRequestInfoViewModel = LKLeaveRequestInfoViewModelCollection.VMLK.Where(Function(t) t.ID = LeaveRequestInfoID).FirstOrDefault
                        If tmpLKViewModel Is Nothing Then Exit Function
                        ' Swapping the model keeps the same view-model instance, and its place in
                        ' VMLK, while loading the server's fresh lookup data.
                        tmpLKViewModel.LKLeaveRequestInfoModel = LeaveRequestInfoTempModel
                    End If
                End If

            End If
        ElseIf ItemModel.WasDeleted Then ' Delete...
            Dim LKLeaveRequestInfoViewModel As LKLeaveRequestInfoViewModel = Nothing
            If LKLeaveRequestInfoViewModelCollection IsNot Nothing Then
                ' Looks up the entry for this ID before removing it from VMLK.
                LKLeaveRequestInfoViewModel = LKLeaveRequestInfoViewModelCollection.VMLK.Where(Function(t) t.ID = LeaveRequestInfoID).FirstOrDefault
                Dim LeaveRequestInfoModel As LKLeaveRequestInfoModel = If(LKLeaveRequestInfoViewModel Is Nothing, Nothing, LKLeaveRequestInfoViewModel.LKLeaveRequestInfoModel)
                LKLeaveRequestInfoViewModelCollection.VMLK.Remove(LKLeaveRequestInfoViewModel)

                ' After removal, an empty filtered list clears the current entry; otherwise
                ' SetSelectedAsync(-1) is called on the remaining entries.
                If LKLeaveRequestInfoViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKLeaveRequestInfoViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKLeaveRequestInfoViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The delete is sent whether or not a collection was supplied, and only after the
            ' local list has been updated.
            Dim LeaveRequestInfoDeleteResult = Await LeaveRequestInfoProxy.DeleteLeaveRequestInfoToSyncAsync(True, LeaveRequestInfoID)
        End If

    End Function

    ''' <summary>
    ''' Same add/update or delete sync to the server as the two-argument overload, without touching
    ''' any lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LeaveRequestInfoProxy As LeaveRequestInfoProxy) As Task

        If ItemModel.WasAddedOrModified Then  ' Added or Modified....
            Dim LeaveRequestInfoSyncModel As New LeaveRequestInfoModel With {
                    .LeaveRequestInfoID = LeaveRequestInfoID,
                    .LeaveRequestInfoDsc = LeaveRequestInfoDsc,
                    .LeaveRequestInfoFull = LeaveRequestInfoFull,
                    .ApplyToTuition = ApplyToTuition,
                    .ApplyToGroupMemberships = ApplyToGroupMemberships,
                    .ApplyToHires = ApplyToHires,
                    .ApplyToEvents = ApplyToEvents,
                    .ApplyToAuditions = ApplyToAuditions,
                    .ApplyToExams = ApplyToExams,
                    .ApplyToStudies = ApplyToStudies,
                    .Archive = Archive
                }

            ' The copy is built from the same fields as in the other overload, including Archive.
            Dim LeaveRequestInfoAddUpdateResult = Await LeaveRequestInfoProxy.UpdateLeaveRequestInfoToSyncAsync(True, LeaveRequestInfoSyncModel)
        ElseIf ItemModel.WasDeleted Then ' Delete...
            ' Deletion is sent by key only.
            Dim LeaveRequestInfoDeleteResult = Await LeaveRequestInfoProxy.DeleteLeaveRequestInfoToSyncAsync(True, LeaveRequestInfoID)
        End If

    End Function

    ''' <summary>
    ''' Nothing to load for this record type. It sets LookupsLoaded and reports success, which is
    ''' why GetItemAsync always marks lookups as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function


#End Region

#Region "Private Procedures"

#End Region

End Class
