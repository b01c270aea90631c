Imports Tortenix.Core.ViewModels.SystemUtilities
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel
    ''' <summary>
    ''' This property shows the single-letter tuition status as readable text, unless the user has
    ''' supplied a formatted value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A user-supplied formatted value takes precedence. The built-in code table is only
            ' consulted when UserGetFormattedValue returns False.
            If Me.UserGetFormattedValue("ProgressedFrom_TuitionStatus", formattedValue) = False Then
                Select Case ProgressedFrom_TuitionStatus
                    ' VB string comparison treats Nothing and "" as equal, so an empty status also
                    ' lands here. Both cases, and any code not listed below, format as "". For
                    ' example, "W" gives "Waiting List", while "X" gives "".
                    Case Nothing : formattedValue = ""
                    Case "A" : formattedValue = "Active"
                    Case "C" : formattedValue = "Cancelled Application"
                    Case "D" : formattedValue = "Offer Declined"
                    Case "E" : formattedValue = "Evaluating"
                    Case "M" : formattedValue = "Modification Requested"
                    Case "O" : formattedValue = "Offered"
                    Case "R" : formattedValue = "RequestedCancellation"
                    Case "V" : formattedValue = "Validation Required"
                    Case "W" : formattedValue = "Waiting List"
                    Case Else : formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Label As String
        Get
            Dim labelDsc As String = ""
            ' A user label takes precedence. Otherwise the translated string is looked up under
            ' the key "TuitionStatus", not the property name, with "Tuition Status" as the
            ' fallback text.
            If Me.UserGetLabelDsc("ProgressedFrom_TuitionStatus", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Visible As Boolean
        Get
            ' A user override of alwaysfalse or alwaystrue wins outright. Only decides falls
            ' through to the rule below. Any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditableFields Then
                        ' The comparison with "" is also true for Nothing. In editable mode an
                        ' empty status hides the field, and every other view mode shows it.
                        If (ProgressedFrom_TuitionStatus = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' A visibility result outside the three handled values always hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Active_Visible As Boolean
        Get
            ' Under decides, each per-code visibility flag is always True, regardless of the
            ' current status value or the view mode.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_OfferDeclined_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Evaluating_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Offered_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_ValidationRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_TuitionStatus_Waiting_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_TuitionStatus_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This field caches the lookup resolved from LeaveReason, so the list is not scanned on every
    ''' read. The setter also writes it directly.
    ''' </summary>
    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            ' Without a LeaveReason there is nothing to resolve. The result is Nothing even if a
            ' lookup was cached or set earlier.
            If Me.LeaveReason IsNot Nothing Then
                ' Only an exact LeaveReasonViewModel parent takes this shortcut, because GetType
                ' Is compares exact types and a derived type falls through to the list search. The
                ' parent's own lookup is returned without comparing its ID to LeaveReason, and the
                ' cached field is neither read nor written.
                If (Not Me.ParentCollection Is Nothing) AndAlso (Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing) AndAlso (Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel)) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
                Else
                    ' Inside a collection, the lookup list always comes from the collection and
                    ' never from this record. A missing list gives Nothing here, before the loop
                    ' below could enumerate it.
                    If (Not Me.ParentCollection Is Nothing) AndAlso (Me.ParentCollection.LeaveReasonLK Is Nothing) Then Return Nothing
                    ' Outside a collection, the record's own LeaveReasonLK list is the source. If
                    ' that list is missing, the result is Nothing.
                    If (Me.ParentCollection Is Nothing) AndAlso (Me.LeaveReasonLK Is Nothing) Then Return Nothing
                    ' The cached lookup is reused only while its ID still equals LeaveReason. For
                    ' example, after LeaveReason moves to another ID, the cache no longer matches
                    ' and the list is scanned again.
                    If (Not Me.m_LeaveReason_LeaveReasonLK Is Nothing) AndAlso Not (Me.m_LeaveReason_LeaveReasonLK.ID <> Me.LeaveReason) Then Return Me.m_LeaveReason_LeaveReasonLK
                    If Not Me.ParentCollection Is Nothing Then
                        ' The first item whose ID matches becomes the cache, and Exit For stops
                        ' the scan. Any later duplicates of that ID are never considered.
                        For Each item In Me.ParentCollection.LeaveReasonLK
                            If item.ID = Me.LeaveReason Then
                                Me.m_LeaveReason_LeaveReasonLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In Me.LeaveReasonLK
                            If item.ID = Me.LeaveReason Then
                                Me.m_LeaveReason_LeaveReasonLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return Me.m_LeaveReason_LeaveReasonLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKLeaveReasonViewModel)
            ' A Nothing value is stored as the cache but leaves LeaveReason unchanged. No modified
            ' flag is raised in that case.
            Me.m_LeaveReason_LeaveReasonLK = value
            If Not Me.m_LeaveReason_LeaveReasonLK Is Nothing Then
                ' The explicit Nothing test makes sure an unset LeaveReason always receives the
                ' ID, whatever the inequality gives when one side is Nothing. Setting the same ID
                ' again changes nothing and marks nothing modified.
                If (Me.LeaveReason <> Me.m_LeaveReason_LeaveReasonLK.ID) OrElse (Me.LeaveReason Is Nothing) Then
                    Me.LeaveReason = Me.m_LeaveReason_LeaveReasonLK.ID
                    ' An attached record reports the change through its parent collection's
                    ' Modified flag. A detached record reports it through its own flag.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives the display name of the resolved leave reason, or Nothing when none resolves.
    ''' </summary>
    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder without touching the lookup or the parent
            ' collection.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' The lookup getter may rescan the list, so it is read once into a local variable.
            ' Nothing is passed through when no reason resolves.
            Dim leavereason_leavereasonlk1 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk1 Is Nothing Then Return Nothing
            Return leavereason_leavereasonlk1.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' This attribute binds the property to tblLeaveReason.LeaveReasonDsc, with a maximum length of
    ''' 30 characters.
    ''' </summary>
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonDsc Value)"
            Dim leavereason_leavereasonlk2_7 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_7 Is Nothing Then Return Nothing
            Return leavereason_leavereasonlk2_7.LeaveReasonDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_LeaveReasonDsc", labelDsc) = False Then
                ' The translation key is "LeaveReasonDsc", not the property name, and "Leave
                ' Reason" is the fallback text.
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditableFields Then
                        ' The description is Nothing whenever no leave reason resolves, and
                        ' Nothing equals "" here. In editable mode, an unresolved or blank reason
                        ' therefore hides the field.
                        If (LeaveReason_LeaveReasonDsc = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Like the flags below, this mirrors one column of the resolved leave reason as a read-only
    ''' value. Each flag has its own label and visibility override.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            ' Outside design mode, an unresolved leave reason also yields False. A missing reason
            ' therefore reads the same as a reason with this flag switched off.
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_8 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_8 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_8.ApplyToTuition
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToTuition", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    ' This Select has only Case Else, so under decides the result is True in every
                    ' view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_9 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_9 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_9.ApplyToGroupMemberships
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_10 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_10 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_10.ApplyToHires
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToHires", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_11 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_11 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_11.ApplyToEvents
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToEvents", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_12 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_12 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_12.ApplyToAuditions
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToAuditions", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_13 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_13 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_13.ApplyToExams
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToExams", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_14 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_14 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_14.ApplyToStudies
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToStudies", labelDsc) = False Then
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_15 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk2_15 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_15.Archive
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("LeaveReason_Archive", labelDsc) = False Then
                ' The shared key "Archive" is used, so this label follows any translation made for
                ' that key.
                labelDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaysfalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.alwaystrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.decides
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
