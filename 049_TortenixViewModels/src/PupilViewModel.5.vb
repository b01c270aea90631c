' Holds the pupil record's lookup lists and resolves its three nullable disability IDs into lookup
' entries for the view. Each lookup list has an "Available" twin that copies the list without
' archived entries; a null list yields null rather than an empty list. Each slot (Disability1 to
' Disability3) resolves its ID by searching the full DisabilityLK and caches the match in its own
' m_DisabilityN_DisabilityLK field. The derived DisplayName, DisabilityDsc,
' RequiresAdditionalNotes and Archive properties all read through that resolver, so DisabilityLK
' must be assigned before they return data. Label and visibility properties combine per-user
' settings from UserGetLabelDsc and UserCodeCheckVisibility with the record's ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel

    ''' <summary>
    ''' Builds a new filtered list on every read, so callers get a copy that does not track later
    ''' changes to DisabilityLK. Example: a list of entries with IDs 1, 2 and 3, where only 2 is
    ''' archived, returns the entries with IDs 1 and 3.
    ''' </summary>
    Public ReadOnly Property AvailableDisabilityLK As List(Of LKDisabilityViewModel)
        Get

            ' Returns Nothing instead of an empty list while DisabilityLK is unassigned, so a
            ' bound view can tell "not loaded yet" apart from "loaded but every entry archived".
            If DisabilityLK IsNot Nothing Then
                Return DisabilityLK.Where(Function(lk As LKDisabilityViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property RelationshipTypeLK As List(Of LKRelationshipTypeViewModel)

    ''' <summary>
    ''' Same archive filter as the disability list, applied to RelationshipTypeLK; an unassigned
    ''' list gives Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableRelationshipTypeLK As List(Of LKRelationshipTypeViewModel)
        Get

            If RelationshipTypeLK IsNot Nothing Then
                Return RelationshipTypeLK.Where(Function(lk As LKRelationshipTypeViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)

    ''' <summary>
    ''' Filters EthnicGroupLK the same way: only entries whose Archive is False, as a fresh list on
    ''' each read.
    ''' </summary>
    Public ReadOnly Property AvailableEthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get

            If EthnicGroupLK IsNot Nothing Then
                Return EthnicGroupLK.Where(Function(lk As LKEthnicGroupViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)

    ''' <summary>
    ''' Filters ExamBoardLK to non-archived entries; Nothing while the source list is unassigned.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get

            If ExamBoardLK IsNot Nothing Then
                Return ExamBoardLK.Where(Function(lk As LKExamBoardViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)

    ''' <summary>
    ''' Filters LeaveReasonLK to non-archived entries, rebuilding the list on each read.
    ''' </summary>
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get

            If LeaveReasonLK IsNot Nothing Then
                Return LeaveReasonLK.Where(Function(lk As LKLeaveReasonViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)

    ''' <summary>
    ''' Filters DiscountCodeLK to non-archived entries; Nothing while the source list is unassigned.
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get

            If DiscountCodeLK IsNot Nothing Then
                Return DiscountCodeLK.Where(Function(lk As LKDiscountCodeViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)

    ''' <summary>
    ''' Filters LearningDurationLK to non-archived entries, rebuilding the list on each read.
    ''' </summary>
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get

            If LearningDurationLK IsNot Nothing Then
                Return LearningDurationLK.Where(Function(lk As LKLearningDurationViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property GenreLK As List(Of LKGenreViewModel)

    ''' <summary>
    ''' Filters GenreLK to non-archived entries; Nothing while the source list is unassigned.
    ''' </summary>
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get

            If GenreLK IsNot Nothing Then
                Return GenreLK.Where(Function(lk As LKGenreViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Filters SubjectLK to non-archived entries, rebuilding the list on each read.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get

            If SubjectLK IsNot Nothing Then
                Return SubjectLK.Where(Function(lk As LKSubjectViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)

    ''' <summary>
    ''' Filters VATCodeLK to non-archived entries; Nothing while the source list is unassigned.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get

            If VATCodeLK IsNot Nothing Then
                Return VATCodeLK.Where(Function(lk As LKVATCodeViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' This holds the list of LKs to be used as a Lookup to ID in the view
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    ''' <summary>
    ''' Filters LedgerCodeLK to non-archived entries, rebuilding the list on each read.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get

            If LedgerCodeLK IsNot Nothing Then
                Return LedgerCodeLK.Where(Function(lk As LKLedgerCodeViewModel) lk.Archive = False).ToList()
            End If
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Resolves the stored Disability1 ID into its entry from DisabilityLK, including archived
    ''' entries, which the Available list hides. The match is cached in m_Disability1_DisabilityLK.
    ''' The other Disability1_ properties below all read through this getter.
    ''' </summary>
    Public Property Disability1_DisabilityLK As LKDisabilityViewModel
        Get
            ' An empty ID returns Nothing without touching the cache, so a stale cached entry can
            ' remain until the ID is set again.
            If (Disability1.HasValue) Then
                If DisabilityLK Is Nothing Then
                    Return Nothing
                End If
                ' Rescans only when the cached entry no longer matches the current ID. Example:
                ' the cache holds ID 4 and Disability1 becomes 7; the cache is cleared and the
                ' loop stores the entry with ID 7. If no entry has ID 7, the cache stays Nothing
                ' and every later read repeats the linear scan.
                If m_Disability1_DisabilityLK Is Nothing OrElse m_Disability1_DisabilityLK.ID <> Disability1 Then
                    m_Disability1_DisabilityLK = Nothing
                    For Each lk As LKDisabilityViewModel In DisabilityLK
                        If lk.ID = Disability1 Then
                            m_Disability1_DisabilityLK = lk
                            Exit For
                        End If
                    Next
                End If
                Return m_Disability1_DisabilityLK
            End If
            Return Nothing

        End Get
        Set(value As LKDisabilityViewModel)

            ' The cache is assigned before the ID check, so setting Nothing clears the cache but
            ' leaves Disability1 unchanged. The next get then re-resolves the old ID.
            m_Disability1_DisabilityLK = value
            ' When Disability1 is empty, the nullable comparison yields Nothing rather than True,
            ' so the explicit HasValue test is what lets the first selection be written.
            ' Re-selecting the entry already stored leaves Modified untouched.
            If m_Disability1_DisabilityLK IsNot Nothing AndAlso (Disability1 <> m_Disability1_DisabilityLK.ID OrElse Not Disability1.HasValue) Then
                Disability1 = m_Disability1_DisabilityLK.ID
                MyBase.Modified = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns a fixed placeholder at design time so the designer shows text without needing loaded
    ''' lookups. Otherwise it returns Nothing when the slot is empty or unresolved.
    ''' </summary>
    Public ReadOnly Property Disability1_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim lk As LKDisabilityViewModel = Disability1_DisabilityLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName

        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblDisability table and the DisabilityDsc column, with MaxLength 30.
    ''' The getter returns Nothing when no entry resolves, which the visibility check below relies
    ''' on.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability1_DisabilityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            End If
            Dim lk As LKDisabilityViewModel = Disability1_DisabilityLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisabilityDsc

        End Get
    End Property

    ''' <summary>
    ''' Gets the text to display as a label for the field Disability1_DisabilityDsc.
    ''' </summary>
    ''' <value>The field label.</value>
    ''' <returns>The field label.</returns>
    Public ReadOnly Property Disability1_DisabilityDsc_Label As String
        Get
            ' The user-specific label from UserGetLabelDsc takes precedence. Only when it reports
            ' failure is the shared text for key "DisabilityDsc", with default "Disability", used
            ' instead.
            Dim label As String = ""
            If Not UserGetLabelDsc("Disability1_DisabilityDsc", label) Then
                label = EnsembleViewModel.GetTextString("DisabilityDsc", "Disability")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checks the visibility setting for the field Disability1_DisabilityDsc
    ''' </summary>
    ''' <returns>The field visibility.</returns>
    Public ReadOnly Property Disability1_DisabilityDsc_Visible As Boolean
        Get
            ' Maps the user's visibility setting to a Boolean. Hidden and Visible are absolute,
            ' and NonZero depends on mode and value.
            Select Case UserCodeCheckVisibility("Disability1_DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NonZero

                    ' In VB a Nothing string compares equal to "", so an empty slot, an unresolved
                    ' ID and a blank description all hide the field in view-only mode. Example:
                    ' Disability1 empty in viewOnly mode leads to DisabilityDsc = Nothing, which
                    ' hides the field. In any editable mode the field stays visible so a value can
                    ' be entered.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewOnly AndAlso Disability1_DisabilityDsc = "" Then
                        Return False
                    End If
                    Return True
                ' Any setting not handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the resolved entry's flag. An empty or unresolved slot, and design mode, give False,
    ''' so "no disability" never reports that notes are required.
    ''' </summary>
    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability1_RequiresAdditionalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKDisabilityViewModel = Disability1_DisabilityLK
            If lk Is Nothing Then
                Return False
            End If
            Return lk.RequiresAdditionalNotes

        End Get
    End Property

    ''' <summary>
    ''' Gets the text to display as a label for the field Disability1_RequiresAdditionalNotes.
    ''' </summary>
    ''' <value>The field label.</value>
    ''' <returns>The field label.</returns>
    Public ReadOnly Property Disability1_RequiresAdditionalNotes_Label As String
        Get
            Dim label As String = ""
            ' Falls back to the shared text for key "RequiresAdditionalNotes" only when no user
            ' label is found.
            If Not UserGetLabelDsc("Disability1_RequiresAdditionalNotes", label) Then
                label = EnsembleViewModel.GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checks the visibility setting for the field Disability1_RequiresAdditionalNotes
    ''' </summary>
    ''' <returns>The field visibility.</returns>
    Public ReadOnly Property Disability1_RequiresAdditionalNotes_Visible As Boolean
        Get
            ' Same mapping as the description field, but for a Boolean value.
            Select Case UserCodeCheckVisibility("Disability1_RequiresAdditionalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NonZero

                    ' This view-only test has an empty body, so under NonZero the field is visible
                    ' in every mode, whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reports the Archive flag of the resolved entry. Because the resolver searches the full list,
    ''' this can be True for a slot pointing at an entry missing from AvailableDisabilityLK.
    ''' </summary>
    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability1_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKDisabilityViewModel = Disability1_DisabilityLK
            If lk Is Nothing Then
                Return False
            End If
            Return lk.Archive

        End Get
    End Property

    ''' <summary>
    ''' Gets the text to display as a label for the field Disability1_Archive.
    ''' </summary>
    ''' <value>The field label.</value>
    ''' <returns>The field label.</returns>
    Public ReadOnly Property Disability1_Archive_Label As String
        Get
            Dim label As String = ""
            ' The user label wins; otherwise the shared text for key "Archive" with default
            ' "Archive" is used.
            If Not UserGetLabelDsc("Disability1_Archive", label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checks the visibility setting for the field Disability1_Archive
    ''' </summary>
    ''' <returns>The field visibility.</returns>
    Public ReadOnly Property Disability1_Archive_Visible As Boolean
        Get
            ' Under NonZero the empty view-only branch falls through, so the field is always
            ' visible; only Hidden and unlisted settings return False.
            Select Case UserCodeCheckVisibility("Disability1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NonZero

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same resolve-and-cache logic as Disability1, using its own cache field
    ''' m_Disability2_DisabilityLK. The three slots are independent, so the code does not stop the
    ''' same entry from being chosen in more than one slot.
    ''' </summary>
    Public Property Disability2_DisabilityLK As LKDisabilityViewModel
        Get
            ' With Disability2 empty the cached entry is ignored but not cleared.
            If (Disability2.HasValue) Then
                If DisabilityLK Is Nothing Then
                    Return Nothing
                End If
                ' A cache hit avoids the scan. A mismatch clears the cache first, so a failed
                ' search leaves Nothing rather than the previous entry.
                If m_Disability2_DisabilityLK Is Nothing OrElse m_Disability2_DisabilityLK.ID <> Disability2 Then
                    m_Disability2_DisabilityLK = Nothing
                    For Each lk As LKDisabilityViewModel In DisabilityLK
                        If lk.ID = Disability2 Then
                            m_Disability2_DisabilityLK = lk
                            Exit For
                        End If
                    Next
                End If
                Return m_Disability2_DisabilityLK
            End If
            Return Nothing

        End Get
        Set(value As LKDisabilityViewModel)

            ' Assigning Nothing only clears the cache; Disability2 keeps its ID and Modified is
            ' not set.
            m_Disability2_DisabilityLK = value
            ' The HasValue test covers the first assignment, where comparing with an empty
            ' Disability2 gives Nothing instead of True. Modified is set only when the stored ID
            ' actually changes.
            If m_Disability2_DisabilityLK IsNot Nothing AndAlso (Disability2 <> m_Disability2_DisabilityLK.ID OrElse Not Disability2.HasValue) Then
                Disability2 = m_Disability2_DisabilityLK.ID
                MyBase.Modified = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' The design-time placeholder lets the view render before any lookup data exists.
    ''' </summary>
    Public ReadOnly Property Disability2_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim lk As LKDisabilityViewModel = Disability2_DisabilityLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName

        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for an empty or unmatched slot, which the NonZero visibility rule treats as
    ''' blank.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability2_DisabilityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            End If
            Dim lk As LKDisabilityViewModel = Disability2_DisabilityLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisabilityDsc

        End Get
    End Property

    ''' <summary>
    ''' Gets the text to display as a label for the field Disability2_DisabilityDsc.
    ''' </summary>
    ''' <value>The field label.</value>
    ''' <returns>The field label.</returns>
    Public ReadOnly Property Disability2_DisabilityDsc_Label As String
        Get
            Dim label As String = ""
            ' A user-defined label overrides the shared "DisabilityDsc" text and its default
            ' "Disability".
            If Not UserGetLabelDsc("Disability2_DisabilityDsc", label) Then
                label = EnsembleViewModel.GetTextString("DisabilityDsc", "Disability")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checks the visibility setting for the field Disability2_DisabilityDsc
    ''' </summary>
    ''' <returns>The field visibility.</returns>
    Public ReadOnly Property Disability2_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability2_DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NonZero

                    ' A Nothing description equals "" in VB comparison, so an unset second slot is
                    ' hidden when viewing only.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewOnly AndAlso Disability2_DisabilityDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' False for an empty, unresolved or design-time slot.
    ''' </summary>
    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability2_RequiresAdditionalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKDisabilityViewModel = Disability2_DisabilityLK
            If lk Is Nothing Then
                Return False
            End If
            Return lk.RequiresAdditionalNotes

        End Get
    End Property

    ''' <summary>
    ''' Gets the text to display as a label for the field Disability2_RequiresAdditionalNotes.
    ''' </summary>
    ''' <value>The field label.</value>
    ''' <returns>The field label.</returns>
    Public ReadOnly Property Disability2_RequiresAdditionalNotes_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Disability2_RequiresAdditionalNotes", label) Then
                label = EnsembleViewModel.GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checks the visibility setting for the field Disability2_RequiresAdditionalNotes
    ''' </summary>
    ''' <returns>The field visibility.</returns>
    Public ReadOnly Property Disability2_RequiresAdditionalNotes_Visible As Boolean
        Get
            ' Hidden and Visible are final; NonZero always ends visible for this Boolean field.
            Select Case UserCodeCheckVisibility("Disability2_RequiresAdditionalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NonZero

                    ' The empty branch means view-only mode has no effect here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Can be True when Disability2 refers to an archived entry, since resolution ignores
    ''' archiving.
    ''' </summary>
    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability2_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKDisabilityViewModel = Disability2_DisabilityLK
            If lk Is Nothing Then
                Return False
            End If
            Return lk.Archive

        End Get
    End Property

    ''' <summary>
    ''' Gets the text to display as a label for the field Disability2_Archive.
    ''' </summary>
    ''' <value>The field label.</value>
    ''' <returns>The field label.</returns>
    Public ReadOnly Property Disability2_Archive_Label As String
        Get
            Dim label As String = ""
            ' Shared text for key "Archive" is used only when no user label exists.
            If Not UserGetLabelDsc("Disability2_Archive", label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checks the visibility setting for the field Disability2_Archive
    ''' </summary>
    ''' <returns>The field visibility.</returns>
    Public ReadOnly Property Disability2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NonZero

                    ' NonZero falls through to visible because this branch has no body.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third independent slot with its own cache m_Disability3_DisabilityLK; it follows the same
    ''' rules as the first two.
    ''' </summary>
    Public Property Disability3_DisabilityLK As LKDisabilityViewModel
        Get
            If (Disability3.HasValue) Then
                If DisabilityLK Is Nothing Then
                    Return Nothing
                End If
                ' The entry is rescanned only when the cached one no longer matches Disability3.
                ' An unmatched ID leaves the cache Nothing, so each read repeats the search.
                If m_Disability3_DisabilityLK Is Nothing OrElse m_Disability3_DisabilityLK.ID <> Disability3 Then
                    m_Disability3_DisabilityLK = Nothing
                    For Each lk As LKDisabilityViewModel In DisabilityLK
                        If lk.ID = Disability3 Then
                            m_Disability3_DisabilityLK = lk
                            Exit For
                        End If
                    Next
                End If
                Return m_Disability3_DisabilityLK
            End If
            Return Nothing

        End Get
        Set(value As LKDisabilityViewModel)

            ' Setting Nothing drops the cache but keeps the stored ID, so the next get may resolve
            ' the same entry again.
            m_Disability3_DisabilityLK = value
            ' The HasValue check lets the first assignment through, because comparing with an
            ' empty Disability3 yields Nothing, not True.
            If m_Disability3_DisabilityLK IsNot Nothing AndAlso (Disability3 <> m_Disability3_DisabilityLK.ID OrElse Not Disability3.HasValue) Then
                Disability3 = m_Disability3_DisabilityLK.ID
                MyBase.Modified = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when the slot is empty or its ID has no entry in DisabilityLK.
    ''' </summary>
    Public ReadOnly Property Disability3_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim lk As LKDisabilityViewModel = Disability3_DisabilityLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName

        End Get
    End Property

    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability3_DisabilityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            End If
            ' Reads through the resolver, so the result follows any change to Disability3 on the
            ' next read.
            Dim lk As LKDisabilityViewModel = Disability3_DisabilityLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisabilityDsc

        End Get
    End Property

    ''' <summary>
    ''' Gets the text to display as a label for the field Disability3_DisabilityDsc.
    ''' </summary>
    ''' <value>The field label.</value>
    ''' <returns>The field label.</returns>
    Public ReadOnly Property Disability3_DisabilityDsc_Label As String
        Get
            Dim label As String = ""
            ' The user label first, then the shared "DisabilityDsc" text with default
            ' "Disability".
            If Not UserGetLabelDsc("Disability3_DisabilityDsc", label) Then
                label = EnsembleViewModel.GetTextString("DisabilityDsc", "Disability")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checks the visibility setting for the field Disability3_DisabilityDsc
    ''' </summary>
    ''' <returns>The field visibility.</returns>
    Public ReadOnly Property Disability3_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability3_DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NonZero

                    ' View-only mode hides the field when the description is blank or Nothing,
                    ' which includes an unset slot.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.viewOnly AndAlso Disability3_DisabilityDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' False when the third slot is empty or unresolved, and at design time.
    ''' </summary>
    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability3_RequiresAdditionalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKDisabilityViewModel = Disability3_DisabilityLK
            If lk Is Nothing Then
                Return False
            End If
            Return lk.RequiresAdditionalNotes

        End Get
    End Property

End Class
