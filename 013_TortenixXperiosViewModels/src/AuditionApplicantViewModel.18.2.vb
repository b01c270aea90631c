Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models.Activities
Imports XperiosShared = Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "LeaveReason VMProperties"

#Region "ApplyToExams"

    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides first. DoNotShow hides, AlwaysShow shows, and
            ' Conditional falls through to the ViewMode check. Any other result hides.
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional every branch here returns True, including view modes
                    ' not listed, so the field is shown in all view modes.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Access
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ApplyToStudies"

    ''' <summary>
    ''' The attribute ties this value to the ApplyToStudies column of tblLeaveReason. The value
    ''' is read only from the leave reason lookup.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            ' In design mode a fixed value is returned and the leave reason lookup is never
            ' read. Outside it, a missing lookup reads as False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If Me.LeaveReason_LeaveReasonLK Is Nothing = True Then
                    Return False
                Else
                    Return Me.LeaveReason_LeaveReasonLK.ApplyToStudies
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label takes precedence. Only when UserGetLabelDsc returns False
            ' is the shared language text for "ApplyToStudies" used.
            If Me.UserGetLabelDsc("LeaveReason_ApplyToStudies", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional every branch returns True, so ViewMode does not change
                    ' the result.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Archive"

    <VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            ' In design mode a fixed value is returned and the leave reason lookup is never
            ' read. Outside it, a missing lookup reads as False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If Me.LeaveReason_LeaveReasonLK Is Nothing = True Then
                    Return False
                Else
                    Return Me.LeaveReason_LeaveReasonLK.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label takes precedence. Otherwise the shared "Archive" text is
            ' used, the same key as the form's Archive label.
            If Me.UserGetLabelDsc("LeaveReason_Archive", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional every branch returns True, so ViewMode does not change
                    ' the result.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AdditionalInformationForm VMProperties"

#Region "AdditionalInformationForm_TortenixFormLK"

    ''' <summary>
    ''' Resolves AdditionalInformationForm to a lookup item. When the parent view model is
    ''' exactly a TortenixFormViewModel, that form's own lookup item is returned and the ID is
    ''' not consulted. Otherwise a linear search runs over the lookup list of the parent
    ''' collection, or over this item's own list when there is no parent collection.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Me.AdditionalInformationForm Is Nothing = False Then
                ' GetType Is compares exact types, so a subclass of TortenixFormViewModel
                ' takes the search path instead.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                Else
                    ' The list searched is the parent collection's whenever one exists, and
                    ' the item's own list is used only without a parent. A missing list in
                    ' either case gives Nothing.
                    If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.TortenixFormLK Is Nothing = True Then Return Nothing
                    If Me.ParentCollection Is Nothing AndAlso Me.TortenixFormLK Is Nothing = True Then Return Nothing

                    ' A cached item whose ID already equals AdditionalInformationForm skips
                    ' the search. The cache is only replaced when a match is found.
                    If m_AdditionalInformationForm_TortenixFormLK Is Nothing = False AndAlso m_AdditionalInformationForm_TortenixFormLK.ID = Me.AdditionalInformationForm Then GoTo ReadData

                    If Me.ParentCollection IsNot Nothing Then
                        ' The first item with a matching ID wins.
                        For Each l_Item In Me.ParentCollection.TortenixFormLK
                            If l_Item.ID = Me.AdditionalInformationForm Then
                                m_AdditionalInformationForm_TortenixFormLK = l_Item
                                Exit For
                            End If
                        Next
                    Else
                        For Each l_Item In Me.TortenixFormLK
                            If l_Item.ID = Me.AdditionalInformationForm Then
                                m_AdditionalInformationForm_TortenixFormLK = l_Item
                                Exit For
                            End If
                        Next
                    End If

ReadData:
                    Return Me.m_AdditionalInformationForm_TortenixFormLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            ' The backing field takes the value even when it is Nothing. Assigning Nothing
            ' leaves AdditionalInformationForm as it was.
            Me.m_AdditionalInformationForm_TortenixFormLK = value
            If Me.m_AdditionalInformationForm_TortenixFormLK IsNot Nothing Then
                ' The lifted Nullable comparison gives Nothing when AdditionalInformationForm
                ' has no value, so the next line forces the assignment in that case.
                Dim l_doSet As Boolean? = Me.AdditionalInformationForm <> Me.m_AdditionalInformationForm_TortenixFormLK.ID
                If Me.AdditionalInformationForm Is Nothing Then l_doSet = True
                If l_doSet.GetValueOrDefault = True Then
                    Me.AdditionalInformationForm = Me.m_AdditionalInformationForm_TortenixFormLK.ID
                    ' When the item sits in a parent collection, the collection is marked
                    ' modified, otherwise the item itself is. This happens only when the ID
                    ' changes.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#Region "DisplayName"

    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            ' In design mode a placeholder is returned so the designer shows text without
            ' resolving the form.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                If Me.AdditionalInformationForm_TortenixFormLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.AdditionalInformationForm_TortenixFormLK.DisplayName
                End If
            End If
        End Get
    End Property

#End Region

#Region "TortenixFormDsc"

    ''' <summary>
    ''' The attribute records a maximum length of 100 for the form description column.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' In design mode a placeholder is returned and the form lookup is not resolved.
            ' Outside it, an unresolved form gives Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return "(TortenixFormDsc Value)"
            Else
                If Me.AdditionalInformationForm_TortenixFormLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.AdditionalInformationForm_TortenixFormLK.TortenixFormDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label takes precedence. Otherwise the shared language text for
            ' "TortenixFormDsc" is used.
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Access
                            ' Visual Basic string equality treats Nothing as equal to "", so
                            ' an unresolved form is hidden in Access mode as well as an empty
                            ' description.
                            If Me.AdditionalInformationForm_TortenixFormDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TortenixFormType"

    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            ' In design mode type 1 is returned, so the Formatted property shows the first
            ' type name in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If Me.AdditionalInformationForm_TortenixFormLK Is Nothing = True Then
                    ' Return Nothing in an Integer property yields 0, so an unresolved form
                    ' reads as type 0. Type 0 has no text in the Formatted property and is
                    ' hidden in Access mode.
                    Return Nothing
                Else
                    Return Me.AdditionalInformationForm_TortenixFormLK.TortenixFormType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim l_String As String = ""
            ' A user-supplied formatted value takes precedence, and the built-in mapping runs
            ' only when UserGetFormattedValue returns False.
            If Me.UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", l_String) = False Then

                ' Types 1 to 8 map to fixed English text that does not pass through the
                ' language lookup. Any other value, including 0, gives an empty string. The
                ' same eight names appear in the TortenixFormType_*_Visible properties below,
                ' so a new type needs an entry in both places.
                Select Case Me.AdditionalInformationForm_TortenixFormType
                    Case 1
                        l_String = "Audition Application"
                    Case 2
                        l_String = "Event Application"
                    Case 3
                        l_String = "Exam Application"
                    Case 4
                        l_String = "Group Application"
                    Case 5
                        l_String = "Tuition Application"
                    Case 6
                        l_String = "Hire Application"
                    Case 7
                        l_String = "Record Card"
                    Case 8
                        l_String = "Note Of Interest"
                    Case Else
                        l_String = ""
                End Select

            End If
            Return l_String
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label takes precedence. Otherwise the shared language text for
            ' "TortenixFormType" is used.
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Access
                            ' In Access mode the field is hidden when the type is 0, which
                            ' covers an unresolved form. Every other view mode shows it.
                            If Me.AdditionalInformationForm_TortenixFormType = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "TortenixFormType Enum"

#Region "AuditionApplication"

    ''' <summary>
    ''' For each form type name, Conditional shows the entry without any ViewMode check. Only
    ''' DoNotShow or an unrecognised result hides it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EventApplication"

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamApplication"

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "GroupApplication"

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TuitionApplication"

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "HireApplication"

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "RecordCard"

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "NoteOfInterest"

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Archive"

    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            ' In design mode the form lookup is not resolved. Outside it, an unresolved form
            ' reads as False.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If Me.AdditionalInformationForm_TortenixFormLK Is Nothing = True Then
                    Return False
                Else
                    Return Me.AdditionalInformationForm_TortenixFormLK.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label takes precedence. Otherwise the shared "Archive" key is
            ' used, the same key as the leave reason's Archive label.
            If Me.UserGetLabelDsc("AdditionalInformationForm_Archive", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Under Conditional every branch returns True, so ViewMode does not change
                    ' the result.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#End Region

#End Region

#Region "PupilID VMProperties"

#Region "PupilID_PupilLK"

    ''' <summary>
    ''' Pupil lookup, unlike the form lookup, is loaded asynchronously. A cached item whose ID
    ''' equals PupilID is returned at once. Otherwise a background load is started and the
    ''' getter returns whatever the cache holds at that moment without waiting, which may be
    ''' Nothing or the item for an earlier PupilID.
    ''' </summary>
    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            ' Every PupilID_* property below reads PupilID_PupilLK, so reading any pupil field
            ' can start the background load.
            If Me.PupilID Is Nothing = False Then
                If m_PupilID_PupilLK Is Nothing = False AndAlso m_PupilID_PupilLK.ID = Me.PupilID Then GoTo ReadData
                ' The task is started and not awaited, so this getter never blocks the caller.
                ' Every read made while the cache does not match PupilID starts another task.
                Call Task.Run(Async Function()
                                  Await Me.EnsurePupilID_PupilLKLoadedAsync
                              End Function)
ReadData:
                Return Me.m_PupilID_PupilLK
            Else
                ' With no PupilID the cache is cleared and the getter falls through to its
                ' end, which in Visual Basic yields Nothing for this reference type.
                Me.m_PupilID_PupilLK = Nothing
            End If
        End Get
        Set(value As LKPupilViewModel)
            ' The backing field takes the value even when it is Nothing. Assigning Nothing
            ' leaves PupilID as it was.
            Me.m_PupilID_PupilLK = value
            If Me.m_PupilID_PupilLK IsNot Nothing Then
                ' The lifted Nullable comparison gives Nothing when PupilID has no value, so
                ' the next line forces the assignment in that case. GetValueOrDefault then
                ' reads Nothing as False.
                Dim l_doSet As Boolean? = Me.PupilID <> Me.m_PupilID_PupilLK.ID
                If Me.PupilID Is Nothing Then l_doSet = True
                If l_doSet.GetValueOrDefault = True Then
                    Me.PupilID = Me.m_PupilID_PupilLK.ID
                    ' When the item sits in a parent collection, the collection is marked
                    ' modified, otherwise the item itself is. This happens only when the ID
                    ' actually changes, so assigning the same pupil again marks nothing.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#Region "DisplayName"

    Public ReadOnly Property PupilID_DisplayName As String
        Get
            ' In design mode a placeholder is returned without touching PupilID_PupilLK, so no
            ' background load starts in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                If Me.PupilID_PupilLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.DisplayName
                End If
            End If
        End Get
    End Property

#End Region

#Region "PupilNo"

    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            ' In design mode PupilNo 1 is returned without reading the pupil lookup, so no
            ' background load starts.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If Me.PupilID_PupilLK Is Nothing = True Then
                    ' Return Nothing in an Integer property yields 0, so an unloaded pupil
                    ' reads as PupilNo 0.
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.PupilNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label takes precedence. Otherwise the shared language text for
            ' "PupilNo" is used.
            If Me.UserGetLabelDsc("PupilID_PupilNo", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Access
                            ' In Access mode PupilNo 0 is hidden, which also hides the field
                            ' while the pupil is not yet loaded.
                            If Me.PupilID_PupilNo = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LastName"

    ''' <summary>
    ''' The attribute ties this value to tblContact, not tblPupil, with a maximum length of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            ' In design mode a placeholder is returned without reading the pupil lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return "(LastName Value)"
            Else
                If Me.PupilID_PupilLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.LastName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim l_Label As String = ""
            If Me.UserGetLabelDsc("PupilID_LastName", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Access
                            ' Visual Basic string equality treats Nothing as "", so the field
                            ' is hidden in Access mode both while the pupil is unloaded and
                            ' when the name is empty.
                            If Me.PupilID_LastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DietaryNeeds"

    ''' <summary>
    ''' The attribute records a maximum length of 10000. The value is read from the pupil lookup
    ''' and is not edited here.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DietaryNeeds Value)"
            Else
                If Me.PupilID_PupilLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.DietaryNeeds
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim l_Label As String = ""
            If Me.UserGetLabelDsc("PupilID_DietaryNeeds", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Access
                            ' Nothing and "" are equal here, so the field is hidden in Access
                            ' mode both while the pupil is unloaded and when the text is
                            ' empty.
                            If Me.PupilID_DietaryNeeds = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "MedicalNotes"

    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MedicalNotes Value)"
            Else
                If Me.PupilID_PupilLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.MedicalNotes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim l_Label As String = ""
            If Me.UserGetLabelDsc("PupilID_MedicalNotes", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return l_Label
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Access
                            ' Nothing and "" are equal here, so the field is hidden in Access
                            ' mode both while the pupil is unloaded and when the text is
                            ' empty.
                            If Me.PupilID_MedicalNotes = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "MedicalInformationXML"

    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MedicalInformationXML Value)"
            Else
                If Me.PupilID_PupilLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.MedicalInformationXML
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim l_String As String = ""
            ' A user-supplied formatted value takes precedence. Otherwise the raw XML from the
            ' pupil lookup is passed to FormatXMLContent, and it may be Nothing while the
            ' pupil is unloaded.
            If Me.UserGetFormattedValue("PupilID_MedicalInformationXML", l_String) = False Then
                l_String = Tortenix.Core.CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
            End If
            Return l_String
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim l_Label As String = ""
            ' A user-defined label takes precedence. Otherwise the shared language text for
            ' "MedicalInformationXML" is used.
            If Me.UserGetLabelDsc("PupilID_MedicalInformationXML", l_Label) = False Then
                l_Label = XperiosShared.XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return l_Label
        End Get
    End Property

#End Region

#End Region

#End Region


End Class
