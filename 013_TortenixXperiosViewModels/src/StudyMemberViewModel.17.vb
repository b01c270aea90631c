' Exposes read-only fields of a linked study and of a "previous" study member lookup, with a
' label, a formatted text and a visibility flag for the member's fields. The member's values come
' through PreviousStudyMember_StudyMemberLK. It starts a background load whenever the cached
' lookup is missing or its ID no longer matches the PreviousStudyMember key, and returns whatever
' is cached at that moment. Each pass-through getter short-circuits in design mode and yields
' Nothing when no lookup is cached. Visibility and label getters consult user hooks first and fall
' back to built-in rules or language strings.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel




    ''' <summary>
    ''' The property is Boolean, so Return Nothing yields False. Design mode, a missing study lookup
    ''' and an unarchived study therefore all read the same.
    ''' </summary>
    <VSEditor("tblStudy", "Archive")>
    Public ReadOnly Property Study_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim loc_model As LKStudyViewModel = Study_StudyLK
            If loc_model Is Nothing Then Return Nothing
            Return loc_model.Archive
        End Get
    End Property

    ''' <summary>
    ''' Backs every PreviousStudyMember_* value below, so a lookup that is still loading makes all
    ''' of them read as Nothing for now.
    ''' </summary>
    Public Property PreviousStudyMember_StudyMemberLK As LKStudyMemberViewModel
        Get
            ' The load task is started but not awaited, so this read returns the field as it
            ' stands. For example, with key 5 and cached ID 3, a load is started and the lookup
            ' with ID 3 is returned. Every read made while the mismatch lasts starts another task.
            If PreviousStudyMember IsNot Nothing AndAlso ((m_PreviousStudyMember_StudyMemberLK Is Nothing) OrElse (m_PreviousStudyMember_StudyMemberLK.ID <> PreviousStudyMember)) Then Task.Run(
                Async Function()
                    Await LoadPreviousStudyMember_StudyMemberLKAsync()
                End Function
            )
            ' Once the key is cleared, the cached lookup is dropped, so no stale member's data is
            ' shown for a blank key.
            If PreviousStudyMember Is Nothing Then m_PreviousStudyMember_StudyMemberLK = Nothing
            Return m_PreviousStudyMember_StudyMemberLK
        End Get
        Set(value As LKStudyMemberViewModel)
            ' Assigning Nothing only clears the cache. The PreviousStudyMember key keeps its
            ' value, and the next read of the getter can trigger a reload of it.
            m_PreviousStudyMember_StudyMemberLK = value
            If m_PreviousStudyMember_StudyMemberLK IsNot Nothing Then
                ' The Is Nothing test covers a blank key, so the first assignment of a lookup
                ' always copies its ID into the key.
                If PreviousStudyMember <> m_PreviousStudyMember_StudyMemberLK.ID Or PreviousStudyMember Is Nothing Then
                    PreviousStudyMember = m_PreviousStudyMember_StudyMemberLK.ID
                    ' The dirty flag is raised only when the key really changes, so re-assigning
                    ' the same lookup leaves the record unmodified. An attached item marks its
                    ' parent collection instead of itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A fixed placeholder keeps designers populated without touching the lookup or starting a
    ''' load.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim loc_model As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
            If loc_model Is Nothing Then Return Nothing
            Return loc_model.DisplayName
        End Get
    End Property



    ''' <summary>
    ''' Visibility rule shared by the field flags: UserCodeCheckVisibility can force Hidden or
    ''' Visible. On Default, the field is hidden in View mode only when it is empty, and it stays
    ''' visible in every other mode so it can be filled in.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PreviousStudyMember_Debtor Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    ' Any visibility value other than the three handled ones hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this value to the ApplicationRef column of tblStudyMember with a length
    ''' limit of 20.
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property PreviousStudyMember_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Dim loc_model As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
            If loc_model Is Nothing Then Return Nothing
            Return loc_model.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_ApplicationRef_Label As String
        Get
            Dim result As String = ""
            ' When the label hook reports no custom text, the language lookup supplies it, using
            ' "Application Ref" as the fallback text for key "ApplicationRef".
            If Not UserGetLabelDsc("PreviousStudyMember_ApplicationRef", result) Then
                result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as "", so both a missing lookup and an
                        ' empty reference hide the field in View mode.
                        If PreviousStudyMember_ApplicationRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
    Public ReadOnly Property PreviousStudyMember_Status As String
        Get
            ' The design-mode code "A" also makes the formatted text below read "Active" in
            ' designers.
            If Bootstrapper.IsDesignMode Then Return "A"
            Dim loc_model As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
            If loc_model Is Nothing Then Return Nothing
            Return loc_model.Status
        End Get
    End Property
    ''' <summary>
    ''' A user formatting hook that returns True wins outright. Otherwise the single-letter code is
    ''' mapped to English text, for example "O" gives "Offer Placed". A Nothing code or any code
    ''' outside the eight listed gives "".
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("PreviousStudyMember_Status", result) Then Return result
            ' Returning early for Nothing keeps the Select below from seeing a null code.
            If PreviousStudyMember_Status Is Nothing Then Return ""
            Select Case PreviousStudyMember_Status
                Case "A" : Return "Active"
                Case "C" : Return "Cancelled"
                Case "D" : Return "Offer Declined"
                Case "E" : Return "Evaluating"
                Case "M" : Return "Modification Requested"
                Case "O" : Return "Offer Placed"
                Case "P" : Return "Progressed"
                Case "R" : Return "Requested Cancellation"
                Case Else : Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Status_Label As String
        Get
            Dim result As String = ""
            ' Same label pattern as the other fields, with "Status" serving as both the key and
            ' the fallback text.
            If Not UserGetLabelDsc("PreviousStudyMember_Status", result) Then
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or "" hides the status in View mode, because VB string equality
                        ' treats them alike.
                        If PreviousStudyMember_Status = "" Then Return False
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
    ''' Per-option visibility for the status choices: the hook can force Hidden or Visible, and
    ''' Default always shows the option, with no View-mode or emptiness check.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other status options, keyed by "PreviousStudyMember_Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_OfferPlaced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The hook key here is "PreviousStudyMember_Status_ProgressedToNextStudy". Overrides must use
    ''' that exact string.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_ProgressedToNextStudy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_ProgressedToNextStudy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is nullable, so a missing lookup gives Nothing, which is exactly what the
    ''' visibility check at the Default branch tests for.
    ''' </summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")>
    Public ReadOnly Property PreviousStudyMember_AuditionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim loc_model As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
            If loc_model Is Nothing Then Return Nothing
            Return loc_model.AuditionApplicant
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_AuditionApplicant_Label As String
        Get
            Dim result As String = ""
            ' The fallback text "Audition Applicant" is used when the hook supplies no label for
            ' this field.
            If Not UserGetLabelDsc("PreviousStudyMember_AuditionApplicant", result) Then
                result = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an unset applicant hides the field. In other modes it stays
                        ' visible so it can be chosen.
                        If PreviousStudyMember_AuditionApplicant Is Nothing Then Return False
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
    ''' The attribute links this value to the Notes column of tblStudyMember with a limit of 250.
    ''' </summary>
    <VSEditor("tblStudyMember", "Notes", MaxLength:=250)>
    Public ReadOnly Property PreviousStudyMember_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Dim loc_model As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
            If loc_model Is Nothing Then Return Nothing
            Return loc_model.Notes
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Notes_Label As String
        Get
            Dim result As String = ""
            ' "Notes" serves as both the language key and the fallback text.
            If Not UserGetLabelDsc("PreviousStudyMember_Notes", result) Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PreviousStudyMember_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or "" hides the notes in View mode, because VB string equality
                        ' treats them alike.
                        If PreviousStudyMember_Notes = "" Then Return False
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
    ''' Nullable like the other lookup values: it is Nothing until the lookup is cached, and then it
    ''' carries whatever date the lookup holds.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestDate")>
    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate As Date?
        Get
            ' Design mode returns a fixed date so date editors render a value without a lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim loc_model As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
            If loc_model Is Nothing Then Return Nothing
            Return loc_model.LeaveRequestDate
        End Get
    End Property

End Class
