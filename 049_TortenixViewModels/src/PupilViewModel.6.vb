' Extends PupilViewModel with the end of disability slot 3 and the complete set of properties for
' slots 4 to 7. Each slot holds a nullable ID that is resolved against the shared DisabilityLK
' collection. For each slot, a lookup property finds the matching LKDisabilityViewModel and caches
' it in a per-slot m_ field. When that property is assigned, it writes the entry's ID back to the
' slot and sets Modified. The slot's display name, description, additional-notes flag and archive
' flag are all read through the resolved entry, so they follow whatever ID the slot currently
' holds. Every field also has a label, from UserGetLabelDsc with a GetTextString fallback, and a
' visibility rule decided first by UserCodeCheckVisibility and then by ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)

#Region "Disability"
    ''' <summary>
    ''' Caption for slot 3's additional-notes flag. UserGetLabelDsc is consulted first, keyed by the
    ''' NameOf name of the data property. Only when it returns False are the shared text key and
    ''' default caption passed to GetTextString.
    ''' </summary>
    Public ReadOnly Property Disability3_RequiresAdditionalNotes_Label As String
        Get
            Dim s As String = ""
            ' The key comes from NameOf rather than a literal, so renaming the data property also
            ' changes the name a user label override must be stored under.
            If UserGetLabelDsc(NameOf(Disability3_RequiresAdditionalNotes), s) = False Then
                s = GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability3_RequiresAdditionalNotes_Visible As Boolean
        Get
            ' Visibility is decided in two tiers. An explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, and any other result falls through to the
            ' ViewMode check below.
            Select Case UserCodeCheckVisibility(NameOf(Disability3_RequiresAdditionalNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' For this flag both view-mode branches give True. Unless user code hides it,
                    ' the field is shown even in read-only mode, unlike the description fields,
                    ' which hide an empty value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability3_Archive As Boolean
        Get
            ' In design mode no lookup data is read, and the flag reports False without resolving
            ' a disability entry.
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Reads through Disability3_DisabilityLK, so the flag follows the entry resolved for
            ' slot 3's current ID. The null-conditional stops the member access when no entry is
            ' resolved.
            Return Disability3_DisabilityLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Disability3_Archive_Label As String
        Get
            Dim s As String = ""
            ' A user label stored for Disability3_Archive takes precedence over the shared Archive
            ' text.
            If UserGetLabelDsc(NameOf(Disability3_Archive), s) = False Then
                s = GetTextString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability3_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability3_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Resolves slot 4's ID to an entry of DisabilityLK and keeps it in m_Disability4_DisabilityLK,
    ''' so repeated reads skip the scan while the cached entry's ID still equals Disability4. The
    ''' setter works in the opposite direction, copying a chosen entry's ID into Disability4.
    ''' </summary>
    Public Property Disability4_DisabilityLK As LKDisabilityViewModel
        Get
            ' With no ID in the slot the result is Nothing and the cached field is left as it is.
            ' It is checked again on the first read after an ID is present.
            If Disability4.HasValue = False Then
                Return Nothing
            Else
                With Me
                    ' A rescan happens only when the list exists and the cache is empty or stale.
                    ' Example: Disability4 is 3 and the cache holds the entry with ID 5. The IDs
                    ' differ, so the cache is cleared and the list is walked until the entry with
                    ' ID 3 is found and stored.
                    If DisabilityLK Is Nothing = False AndAlso (m_Disability4_DisabilityLK Is Nothing OrElse (Me.m_Disability4_DisabilityLK.ID <> Disability4)) Then
                        ' Clearing first means a scan that finds no match leaves Nothing, not the
                        ' entry that belonged to the old ID.
                        m_Disability4_DisabilityLK = Nothing
                        For Each v In DisabilityLK
                            ' The first entry with a matching ID wins. If none matches, the field
                            ' is left empty.
                            If v.ID = Disability4 Then
                                m_Disability4_DisabilityLK = v
                                Exit For
                            End If
                        Next
                    End If
                    ' When DisabilityLK is Nothing the scan is skipped and whatever the cache
                    ' holds is returned unchanged.
                    Return m_Disability4_DisabilityLK
                End With
            End If
        End Get
        Set(ByVal value As LKDisabilityViewModel)
            ' The reference is stored before any check, so assigning Nothing clears the cache but
            ' leaves Disability4 and Modified untouched. The next read looks the ID up again if
            ' the list is present.
            m_Disability4_DisabilityLK = value
            If m_Disability4_DisabilityLK IsNot Nothing Then
                With Me
                    ' Disability4 is nullable, so when it is Nothing the <> comparison yields
                    ' Nothing rather than True, and If treats that as not true. The Is Nothing
                    ' test ensures an empty slot still receives the entry's ID.
                    If (.Disability4 <> m_Disability4_DisabilityLK.ID) OrElse ((.Disability4) Is Nothing) Then
                        .Disability4 = m_Disability4_DisabilityLK.ID
                        ' Modified is set only when the stored ID actually changes. Reassigning
                        ' the entry that is already selected leaves the record unmodified.
                        .Modified = True
                    End If
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property Disability4_DisplayName As String
        Get
            ' Design mode returns fixed placeholder text instead of reading the lookup entry.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when slot 4 has no ID or no entry in DisabilityLK matches it.
                Return Disability4_DisabilityLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability4_DisabilityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            Else
                Return Disability4_DisabilityLK?.DisabilityDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Disability4_DisabilityDsc_Label As String
        Get
            Dim s As String = ""
            ' All slots share the DisabilityDsc text key, so slots 4 to 7 show the same default
            ' caption unless a user label exists for the specific property name.
            If UserGetLabelDsc(NameOf(Disability4_DisabilityDsc), s) = False Then
                s = GetTextString("DisabilityDsc", "Disability")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability4_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability4_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode an empty description hides the field. The VB =
                            ' operator treats Nothing as equal to an empty string, so a slot with
                            ' no ID or no matching entry gives a Nothing description and is hidden
                            ' as well. Other view modes keep it visible.
                            If Disability4_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability4_RequiresAdditionalNotes As Boolean
        Get
            ' Returns False in design mode before any lookup is attempted.
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Read through the resolved slot 4 entry. With no entry, the null-conditional gives
            ' Nothing instead of accessing a member on a missing object.
            Return Disability4_DisabilityLK?.RequiresAdditionalNotes
        End Get
    End Property
    Public ReadOnly Property Disability4_RequiresAdditionalNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability4_RequiresAdditionalNotes), s) = False Then
                s = GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability4_RequiresAdditionalNotes_Visible As Boolean
        Get
            ' Apart from a user-code Hide, this flag is visible in every view mode, whether or not
            ' slot 4 holds an ID.
            Select Case UserCodeCheckVisibility(NameOf(Disability4_RequiresAdditionalNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability4_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Archive state comes from the lookup entry, not from the pupil record, so it changes
            ' when the slot points at a different entry.
            Return Disability4_DisabilityLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Disability4_Archive_Label As String
        Get
            Dim s As String = ""
            ' Same two-step label lookup as the other fields, with the shared Archive key as
            ' fallback.
            If UserGetLabelDsc(NameOf(Disability4_Archive), s) = False Then
                s = GetTextString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability4_Archive_Visible As Boolean
        Get
            ' Same rule as the other archive fields: a user-code Hide or Show decides, otherwise
            ' the field is shown.
            Select Case UserCodeCheckVisibility(NameOf(Disability4_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Slot 5 repeats the slot 4 resolution. It caches in m_Disability5_DisabilityLK, rescans
    ''' DisabilityLK only when the cache is empty or its ID differs from Disability5, and writes the
    ''' ID back on assignment.
    ''' </summary>
    Public Property Disability5_DisabilityLK As LKDisabilityViewModel
        Get
            If Disability5.HasValue = False Then
                Return Nothing
            Else
                With Me
                    ' Example: Disability5 is 12 and the cache already holds the entry with ID 12,
                    ' so no scan runs and the cached entry is returned. If the cache were Nothing,
                    ' the list would be walked from its start.
                    If DisabilityLK Is Nothing = False AndAlso (m_Disability5_DisabilityLK Is Nothing OrElse (Me.m_Disability5_DisabilityLK.ID <> Disability5)) Then
                        m_Disability5_DisabilityLK = Nothing
                        For Each v In DisabilityLK
                            ' HasValue was checked above, so this is a plain equality test, and
                            ' the first entry with the same ID is taken.
                            If v.ID = Disability5 Then
                                m_Disability5_DisabilityLK = v
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Disability5_DisabilityLK
                End With
            End If
        End Get
        Set(ByVal value As LKDisabilityViewModel)
            ' Assigning an entry also changes what slot 5's DisplayName, DisabilityDsc,
            ' RequiresAdditionalNotes and Archive properties return, because each reads through
            ' this property.
            m_Disability5_DisabilityLK = value
            If m_Disability5_DisabilityLK IsNot Nothing Then
                With Me
                    ' Example: Disability5 is 2 and the entry with ID 9 is assigned, so
                    ' Disability5 becomes 9 and Modified is set. Assigning the same entry again
                    ' changes nothing.
                    If (.Disability5 <> m_Disability5_DisabilityLK.ID) OrElse ((.Disability5) Is Nothing) Then
                        .Disability5 = m_Disability5_DisabilityLK.ID
                        .Modified = True
                    End If
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property Disability5_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Comes from the resolved entry, so an unmatched or empty slot 5 gives Nothing.
                Return Disability5_DisabilityLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability5_DisabilityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            Else
                ' Same design-mode placeholder pattern as DisplayName, with a different
                ' placeholder text.
                Return Disability5_DisabilityLK?.DisabilityDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Disability5_DisabilityDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability5_DisabilityDsc), s) = False Then
                s = GetTextString("DisabilityDsc", "Disability")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability5_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability5_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example: in read-only mode with Disability5 empty, the lookup gives
                            ' Nothing, Nothing = "" is True, and the description field is hidden.
                            If Disability5_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability5_RequiresAdditionalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' In design mode this line is not reached. Otherwise the value depends entirely on the
            ' slot 5 entry.
            Return Disability5_DisabilityLK?.RequiresAdditionalNotes
        End Get
    End Property
    Public ReadOnly Property Disability5_RequiresAdditionalNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability5_RequiresAdditionalNotes), s) = False Then
                s = GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability5_RequiresAdditionalNotes_Visible As Boolean
        Get
            ' The user-code result is checked first. The ViewMode branch is only reached when it
            ' is neither Hide nor Show.
            Select Case UserCodeCheckVisibility(NameOf(Disability5_RequiresAdditionalNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability5_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Follows the entry currently resolved for slot 5 through the cached lookup.
            Return Disability5_DisabilityLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Disability5_Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability5_Archive), s) = False Then
                s = GetTextString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability5_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability5_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Slot 6 version of the cached lookup, with its own cache field m_Disability6_DisabilityLK.
    ''' Its state is independent of the other slots, so two slots can resolve the same entry.
    ''' </summary>
    Public Property Disability6_DisabilityLK As LKDisabilityViewModel
        Get
            If Disability6.HasValue = False Then
                ' An empty slot 6 reports no entry even if an earlier assignment left one in the
                ' cache.
                Return Nothing
            Else
                With Me
                    ' The cache is trusted only while its ID matches Disability6. After
                    ' Disability6 changes, the next read rescans DisabilityLK.
                    If DisabilityLK Is Nothing = False AndAlso (m_Disability6_DisabilityLK Is Nothing OrElse (Me.m_Disability6_DisabilityLK.ID <> Disability6)) Then
                        m_Disability6_DisabilityLK = Nothing
                        For Each v In DisabilityLK
                            If v.ID = Disability6 Then
                                m_Disability6_DisabilityLK = v
                                Exit For
                            End If
                        Next
                    End If
                    ' The returned value may be Nothing when the list holds no entry with slot 6's
                    ' ID.
                    Return m_Disability6_DisabilityLK
                End With
            End If
        End Get
        Set(ByVal value As LKDisabilityViewModel)
            ' Storing Nothing here clears the cached entry only. The slot keeps its ID and is
            ' resolved again on the next read.
            m_Disability6_DisabilityLK = value
            If m_Disability6_DisabilityLK IsNot Nothing Then
                With Me
                    ' The explicit Is Nothing check handles a slot with no ID, where the lifted <>
                    ' comparison would not give True.
                    If (.Disability6 <> m_Disability6_DisabilityLK.ID) OrElse ((.Disability6) Is Nothing) Then
                        .Disability6 = m_Disability6_DisabilityLK.ID
                        .Modified = True
                    End If
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property Disability6_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Slot 6's display text is taken from the resolved entry's DisplayName.
                Return Disability6_DisabilityLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability6_DisabilityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            Else
                ' Outside design mode, the description of whichever entry slot 6 resolves to.
                Return Disability6_DisabilityLK?.DisabilityDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Disability6_DisabilityDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability6_DisabilityDsc), s) = False Then
                s = GetTextString("DisabilityDsc", "Disability")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability6_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability6_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Hides slot 6's description in read-only mode when it is empty or
                            ' Nothing, because VB compares Nothing equal to "".
                            If Disability6_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability6_RequiresAdditionalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Reads the flag from the resolved slot 6 entry, so there is no stored copy to keep in
            ' sync.
            Return Disability6_DisabilityLK?.RequiresAdditionalNotes
        End Get
    End Property
    Public ReadOnly Property Disability6_RequiresAdditionalNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability6_RequiresAdditionalNotes), s) = False Then
                s = GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability6_RequiresAdditionalNotes_Visible As Boolean
        Get
            ' UserCodeCheckVisibility receives the property name, so a user-code rule applies to
            ' slot 6's flag alone.
            Select Case UserCodeCheckVisibility(NameOf(Disability6_RequiresAdditionalNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability6_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Archive reflects the lookup entry selected for slot 6.
            Return Disability6_DisabilityLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Disability6_Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability6_Archive), s) = False Then
                s = GetTextString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability6_Archive_Visible As Boolean
        Get
            ' Unless user code returns Hide, slot 6's archive field is shown in every view mode.
            Select Case UserCodeCheckVisibility(NameOf(Disability6_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Slot 7, the last slot in this region, resolves its ID through the same cached scan of
    ''' DisabilityLK and writes the ID back on assignment.
    ''' </summary>
    Public Property Disability7_DisabilityLK As LKDisabilityViewModel
        Get
            If Disability7.HasValue = False Then
                ' No ID means no lookup, and dependent properties for slot 7 then read Nothing
                ' from the entry.
                Return Nothing
            Else
                With Me
                    ' Example: Disability7 changes from 4 to 8 while the cache holds entry 4. The
                    ' ID mismatch forces a rescan, and entry 8 is cached if present.
                    If DisabilityLK Is Nothing = False AndAlso (m_Disability7_DisabilityLK Is Nothing OrElse (Me.m_Disability7_DisabilityLK.ID <> Disability7)) Then
                        m_Disability7_DisabilityLK = Nothing
                        For Each v In DisabilityLK
                            If v.ID = Disability7 Then
                                m_Disability7_DisabilityLK = v
                                Exit For
                            End If
                        Next
                    End If
                    ' If DisabilityLK was Nothing, this is whatever the cache held before, which
                    ' may be Nothing.
                    Return m_Disability7_DisabilityLK
                End With
            End If
        End Get
        Set(ByVal value As LKDisabilityViewModel)
            ' The assigned entry is cached immediately, so a read right after the assignment
            ' returns it without scanning.
            m_Disability7_DisabilityLK = value
            If m_Disability7_DisabilityLK IsNot Nothing Then
                With Me
                    ' The comparison is between slot 7's nullable ID and the entry's ID, and the
                    ' Is Nothing test covers the empty slot.
                    If (.Disability7 <> m_Disability7_DisabilityLK.ID) OrElse ((.Disability7) Is Nothing) Then
                        .Disability7 = m_Disability7_DisabilityLK.ID
                        ' Only an actual ID change sets Modified.
                        .Modified = True
                    End If
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property Disability7_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Outside design mode, the display name of slot 7's resolved entry, or Nothing.
                Return Disability7_DisabilityLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability7_DisabilityDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            Else
                ' Nothing when slot 7 has no matching entry, which also drives the read-only
                ' visibility rule below.
                Return Disability7_DisabilityLK?.DisabilityDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Disability7_DisabilityDsc_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability7_DisabilityDsc), s) = False Then
                s = GetTextString("DisabilityDsc", "Disability")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability7_DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Disability7_DisabilityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An empty or Nothing description hides the field only in read-only
                            ' mode. Other modes always show it unless user code says Hide.
                            If Disability7_DisabilityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability7_RequiresAdditionalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Value comes from slot 7's entry. Design mode returns False above without a lookup.
            Return Disability7_DisabilityLK?.RequiresAdditionalNotes
        End Get
    End Property
    Public ReadOnly Property Disability7_RequiresAdditionalNotes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability7_RequiresAdditionalNotes), s) = False Then
                s = GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability7_RequiresAdditionalNotes_Visible As Boolean
        Get
            ' Same two-tier decision as the other additional-notes fields: user code first, then a
            ' ViewMode branch that shows the field.
            Select Case UserCodeCheckVisibility(NameOf(Disability7_RequiresAdditionalNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability7_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Reads the archive flag from slot 7's resolved entry.
            Return Disability7_DisabilityLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Disability7_Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(Disability7_Archive), s) = False Then
                s = GetTextString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Disability7_Archive_Visible As Boolean
        Get
            ' An explicit Show or Hide from user code decides first. Any other result leaves the
            ' field visible.
            Select Case UserCodeCheckVisibility(NameOf(Disability7_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

End Class
