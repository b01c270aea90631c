Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Each field follows the same pattern. A value property reads through a lookup, _Label returns
    ''' the caption, and _Visible applies the user visibility rule. New fields need all three, and
    ''' they must use the same key string.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label() As String
        Get
            Dim strResult As String = ""
            ' A False result means no user caption exists for this key. The caption then comes
            ' from the language lookup. The key passed there is the bare field name without the
            ' LeaveReason_ prefix.
            If Me.UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible() As Boolean
        Get
            ' Hide and Show are absolute. ShowEdit has no view-mode-specific rule for this field,
            ' so it always shows.
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Any visibility value not listed above hides the field.
            Return False
        End Get
    End Property
    <Core.VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires() As Boolean
        Get
            ' The designer gets a fixed False without touching the leave-reason lookup.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKLeaveReason As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            ' With no leave reason chosen, every ApplyTo flag and Archive read as False. This is
            ' the same as a reason with the flag unset.
            If parentLKLeaveReason Is Nothing Then Return False
            Return parentLKLeaveReason.ApplyToHires
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToHires", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKLeaveReason As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If parentLKLeaveReason Is Nothing Then Return False
            Return parentLKLeaveReason.ApplyToEvents
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToEvents", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKLeaveReason As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If parentLKLeaveReason Is Nothing Then Return False
            Return parentLKLeaveReason.ApplyToAuditions
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToAuditions", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKLeaveReason As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If parentLKLeaveReason Is Nothing Then Return False
            Return parentLKLeaveReason.ApplyToExams
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToExams", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKLeaveReason As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If parentLKLeaveReason Is Nothing Then Return False
            Return parentLKLeaveReason.ApplyToStudies
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("LeaveReason_ApplyToStudies", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKLeaveReason As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If parentLKLeaveReason Is Nothing Then Return False
            Return parentLKLeaveReason.Archive
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("LeaveReason_Archive", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Exposes the pupil lookup for the linked PupilID without blocking the caller. When PupilID is
    ''' set but the cached lookup is missing or belongs to another ID, a background load is started
    ''' and the current cached value is returned at once. That value may be Nothing or still the
    ''' previous pupil's lookup. Bound fields that read through this property see the old or empty
    ''' state until the load completes and they are read again. Each read made while the cache does
    ''' not match starts another background run.
    ''' </summary>
    Public Property PupilID_PupilLK() As LKPupilViewModel
        Get
            If Me.PupilID.HasValue Then
                ' PupilID has a value on this branch, so the ID comparison always yields True or
                ' False and never Nothing.
                If (Me.m_PupilID_PupilLK Is Nothing) OrElse ((Me.m_PupilID_PupilLK.ID <> Me.PupilID)) Then
                    ' The started task is not awaited here, so the getter never waits for the load
                    ' and sees no exception from it. Anything that needs the loaded pupil must
                    ' call EnsurePupilID_PupilLKLoadedAsync itself.
                    Task.Run(Async Function() Await EnsurePupilID_PupilLKLoadedAsync())
                End If
            Else
                ' With no PupilID the cache is cleared. A later PupilID can then never be shown
                ' against a lookup left over from an earlier pupil.
                Me.m_PupilID_PupilLK = Nothing
            End If
            Return Me.m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            Me.m_PupilID_PupilLK = value
            ' Assigning Nothing only clears the cache and leaves PupilID unchanged. The second
            ' clause is needed because, when PupilID is empty, the VB nullable comparison yields
            ' Nothing rather than True. Without that clause a lookup assigned to a record with no
            ' PupilID would not copy its ID across.
            If (Not Me.m_PupilID_PupilLK Is Nothing) AndAlso ((Me.PupilID <> Me.m_PupilID_PupilLK.ID) OrElse (Not Me.PupilID.HasValue)) Then
                ' Because the ID is copied before the next getter read, the getter finds a
                ' matching ID and does not start a reload for the lookup just assigned.
                Me.PupilID = Me.m_PupilID_PupilLK.ID
                ' An attached record reports the change through its parent collection's Modified
                ' flag. A detached record marks itself instead. Only one of the two flags is set
                ' for any one change.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property [PupilID_DisplayName]() As String
        Get
            ' The design-mode check comes before the lookup access, so the designer never starts a
            ' pupil load.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "DisplayName" & ")"
            ' This goes through PupilID_PupilLK, so reading it can start the background load.
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            ' While the pupil is missing or loading, the display name is Nothing rather than an
            ' empty string.
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.DisplayName
        End Get
    End Property
    <Core.VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo() As Integer
        Get
            ' The designer gets a sample number. The pupil lookup, which may start a background
            ' load, is never read.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            ' Returning Nothing from an Integer property yields 0, not a null value.
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.PupilNo
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_PupilNo", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilNo_Visible() As Boolean
        Get
            ' Unlike the leave-reason fields, pupil fields under ShowEdit apply an emptiness check
            ' in record view.
            Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' The Integer getter turns a missing pupil into 0. A pupil that is not
                            ' loaded yet and a real PupilNo of 0 are therefore both hidden in
                            ' record view.
                            If Me.PupilID_PupilNo = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property [PupilID_LastName]() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "LastName Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.LastName
        End Get
    End Property
    Public ReadOnly Property [PupilID_LastName_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_LastName", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property [PupilID_LastName_Visible]() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' VB string equality treats Nothing as "". A pupil not yet loaded and
                            ' an empty last name both hide this field in record view. Every other
                            ' view mode shows it even when empty.
                            If Me.PupilID_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "DietaryNeeds Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.DietaryNeeds
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_DietaryNeeds", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' As with LastName, a Nothing value counts as empty and hides the
                            ' field in record view only.
                            If Me.PupilID_DietaryNeeds = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "MedicalNotes Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.MedicalNotes
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_MedicalNotes", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' As with LastName, a Nothing value counts as empty and hides the
                            ' field in record view only.
                            If Me.PupilID_MedicalNotes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "MedicalInformationXML Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.MedicalInformationXML
        End Get
    End Property
    Public ReadOnly Property [PupilID_MedicalInformationXML_Formatted]() As String
        Get
            Dim strResult As String = ""
            ' A user-supplied formatted value takes priority over the raw value. Otherwise the raw
            ' XML is formatted. That raw value is Nothing while the pupil is missing or still
            ' loading.
            If Me.UserGetFormattedValue("PupilID_MedicalInformationXML", strResult) = False Then
                Return Tortenix.Core.CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Label() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_MedicalInformationXML", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' As with LastName, a Nothing value counts as empty and hides the
                            ' field in record view only.
                            If Me.PupilID_MedicalInformationXML = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property [PupilID_UPID]() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "UPID Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.UPID
        End Get
    End Property
    Public ReadOnly Property [PupilID_UPID_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_UPID", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("UPID", "UPID")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property [PupilID_UPID_Visible]() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_UPID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' As with LastName, a Nothing value counts as empty and hides the
                            ' field in record view only.
                            If Me.PupilID_UPID = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property [PupilID_SEN]() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "SEN Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.SEN
        End Get
    End Property
    Public ReadOnly Property [PupilID_SEN_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_SEN", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("SEN", "SEN")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property [PupilID_SEN_Visible]() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SEN")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' As with LastName, a Nothing value counts as empty and hides the
                            ' field in record view only.
                            If Me.PupilID_SEN = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property [PupilID_LookedAfterChild]() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            ' Returning Nothing from a Boolean property yields False. A missing or not-yet-loaded
            ' pupil reads the same as a pupil with this flag unset.
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.LookedAfterChild
        End Get
    End Property
    Public ReadOnly Property [PupilID_LookedAfterChild_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_LookedAfterChild", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property [PupilID_LookedAfterChild_Visible]() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        ' Boolean fields have no record-view emptiness check, because False cannot
                        ' be told apart from a missing value. ShowEdit therefore always shows
                        ' them.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property [PupilID_Adult]() As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            ' As with LookedAfterChild, a missing pupil reads as False here.
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.Adult
        End Get
    End Property
    Public ReadOnly Property [PupilID_Adult_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Adult", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("Adult", "Adult")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property [PupilID_Adult_Visible]() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Adult")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property [PupilID_DisabilityNote]() As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "DisabilityNote Value" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.DisabilityNote
        End Get
    End Property
    Public ReadOnly Property [PupilID_DisabilityNote_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_DisabilityNote", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            Else
                Return strResult
            End If
        End Get
    End Property
    Public ReadOnly Property [PupilID_DisabilityNote_Visible]() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowEdit
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode_RecordView
                            ' As with LastName, a Nothing value counts as empty and hides the
                            ' field in record view only.
                            If Me.PupilID_DisabilityNote = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    <Core.VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property [PupilID_Disability1]() As Guid?
        Get
            ' In design mode a non-null Guid is returned, and the pupil lookup is not read.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            ' The return type is Guid?, so a missing pupil stays Nothing here. This differs from
            ' the Integer and Boolean fields, which collapse to 0 and False.
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.Disability1
        End Get
    End Property
    Public ReadOnly Property [PupilID_Disability1_Label]() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability1", strResult) = False Then
                Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            Else
                Return strResult
            End If
        End Get
    End Property

End Class
