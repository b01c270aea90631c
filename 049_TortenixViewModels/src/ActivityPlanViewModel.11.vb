' Exposes read-only display data for one activity plan row, drawn from two looked-up records: the
' pupil through PupilID_PupilLK and the group through GroupID_GroupLK. GroupID_GroupLK finds the
' group from the parent record card, the parent collection's GroupLK list or the row's own GroupLK
' list, and caches the match in m_GroupID_GroupLK until GroupID changes. Most fields come as a
' value, a label and a visibility flag. Labels ask UserGetLabelDsc before falling back to a
' text-string default, and visibility follows UserCodeCheckVisibility, where Auto can hide an
' empty value only in View mode. In design mode each value getter here returns a placeholder and
' skips the lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Specifying Group"
    ''' <summary>
    ''' Resolves GroupID to its group lookup item, and every GroupID_* value below reads through it.
    ''' Reads can return an item straight from the parent card, bail out when no lookup list exists,
    ''' reuse the cached m_GroupID_GroupLK, or rescan a list. Writes push the chosen item's ID back
    ''' into GroupID and raise a modified flag.
    ''' </summary>
    Public Property GroupID_GroupLK As LKGroupViewModel
        Get
            ' A row with no GroupID never resolves to a group, even when a parent group card is
            ' present, because this test comes first.
            If GroupID IsNot Nothing Then
                ' Check local groups first
                If ParentCollection?.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(GroupViewModel) Then
                    ' The test is an exact runtime type match (GetType Is), so a card whose type
                    ' only derives from GroupViewModel falls through to the list search. When it
                    ' matches, the card's own LKGroupViewModel is returned without comparing its
                    ' ID to GroupID and without touching the cache.
                    Return CType(ParentCollection.ParentRecordCardViewModel, GroupViewModel).LKGroupViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.GroupLK Is Nothing Then
                    ' A parent collection without a GroupLK list means there is nothing to search.
                    ' Nothing is returned and the cache keeps whatever it held.
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso GroupLK Is Nothing Then
                    ' A detached row falls back to its own GroupLK list. If that list is also
                    ' missing, no group can be found.
                    Return Nothing
                End If

                '  Need to refresh?
                If m_GroupID_GroupLK Is Nothing OrElse m_GroupID_GroupLK.ID <> GroupID Then
                    ' The cache is cleared before scanning, so a GroupID with no match in the list
                    ' yields Nothing and not a stale item. For example, if the cache holds ID 5
                    ' and GroupID is now 7, the item for 5 is dropped and the scan looks for 7.
                    m_GroupID_GroupLK = Nothing
                    ' The collection's shared GroupLK list takes precedence over the row's own
                    ' list whenever the row belongs to a collection.
                    If ParentCollection IsNot Nothing Then
                        For Each item In ParentCollection.GroupLK
                            If item.ID = GroupID Then
                                m_GroupID_GroupLK = item
                                ' The first item with a matching ID wins, so a duplicate ID later
                                ' in the list is never reached. The scan is linear, but it runs
                                ' again only after a cache miss or an ID change.
                                Exit For
                            End If
                        Next
                    Else
                        ' This is the same first-match scan over the row's own GroupLK list, used
                        ' only when there is no parent collection.
                        For Each item In GroupLK
                            If item.ID = GroupID Then
                                m_GroupID_GroupLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' The result can be Nothing when no list item carries GroupID. Callers below use
                ' ?. for that reason.
                Return m_GroupID_GroupLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKGroupViewModel)
            ' The assigned value is cached as it is, even Nothing. Assigning Nothing leaves
            ' GroupID and the modified flags alone, so the next read rescans and finds the item
            ' again from GroupID.
            m_GroupID_GroupLK = value
            ' When GroupID is Nothing, the nullable <> comparison yields Nothing, which an If
            ' treats as false. The explicit Is Nothing test is therefore needed so that a first
            ' assignment still copies the ID. Assigning an item whose ID already equals GroupID
            ' changes nothing and marks nothing modified.
            If m_GroupID_GroupLK IsNot Nothing AndAlso (GroupID <> m_GroupID_GroupLK.ID OrElse GroupID Is Nothing) Then
                GroupID = m_GroupID_GroupLK.ID
                ' An attached row reports the change on its ParentCollection, while a detached row
                ' flags only itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
#End Region

#Region "Properties"
#Region " Pupil "
    ''' <summary>
    ''' Decides whether the pupil's second address line is shown. It uses the same rule as the other
    ''' *_Visible properties: the user-code override first, then Auto decides by view mode and
    ''' content.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the property name, so renaming a property
            ' without updating this string silently breaks any override.
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB treats Nothing as equal to "", so in View mode a line that is missing
                        ' or empty is hidden. In edit modes it stays visible so it can be filled
                        ' in.
                        If PupilID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    ' Any enum value other than the three handled ones hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblContact Town column with a 50-character limit. The property
    ''' itself is read-only and only mirrors the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            ' In design mode a fixed placeholder text is returned, so layouts show something
            ' without any pupil lookup being loaded.
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            ' The null-conditional makes a missing pupil lookup return Nothing. The Town_Visible
            ' Auto rule then treats that as empty.
            Return PupilID_PupilLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Produces the caption for the Town field.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim labelDsc As String = ""
            ' UserGetLabelDsc fills labelDsc and returns True when a user-specific caption exists.
            ' Otherwise the caption comes from GetTextString using the key "Town" with "Town" as
            ' default text.
            If Not UserGetLabelDsc("PupilID_Town", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Town", "Town")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a pupil whose Town is "" is hidden in View mode but still
                        ' shown in any other view mode.
                        If PupilID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            ' Like Town, this returns a placeholder in design mode and Nothing when no pupil
            ' lookup is resolved.
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Return PupilID_PupilLK?.County
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_County", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("County", "County")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing county hides the field only while viewing.
                        If PupilID_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag read from the pupil lookup, with no label-time empty test because a Boolean
    ''' has no empty state.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' The design-mode placeholder for a flag is False, so designers see the unchecked
            ' state.
            If Bootstrapper.isDesignMode Then Return False
            Return PupilID_PupilLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_BlockAllCommunication", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto yields True in both branches, so this flag is hidden only by an
                    ' explicit Hidden or an unhandled enum value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This comes from tblPupil, not tblContact, but it is still read through the same
    ''' PupilID_PupilLK lookup.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return PupilID_PupilLK?.Archive
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_Archive", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As with the other flags, Auto always shows Archive.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post codes are limited to 10 characters by the attribute. The value is still only what the
    ''' pupil lookup holds.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim labelDsc As String = ""
            ' The default caption "Post Code" is used only when no user-specific label is found.
            If Not UserGetLabelDsc("PupilID_PostCode", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty post code hides the field in View mode.
                        If PupilID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits country codes to 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_CountryCode", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty country code hides the field when viewing.
                        If PupilID_CountryCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email is mirrored from the pupil lookup and limited to 100 characters by the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Return PupilID_PupilLK?.Email
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_Email", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Email", "Email")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A pupil with no email shows no Email field in View mode.
                        If PupilID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first mobile number is taken from the pupil lookup, with a 20-character limit on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_Mobile1", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden when viewing if no mobile number is held.
                        If PupilID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first landline is taken from the pupil lookup, with the same 20-character limit as
    ''' Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_LandLine1", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid read from the pupil lookup. Nothing results both when the pupil is missing
    ''' and when the lookup holds no value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' The design-mode placeholder is a parsed Guid with a value, so HasValue is True in
            ' the designer and the field shows.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PupilID_ZendevioContactID", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a Guid, emptiness is tested with HasValue and not against "".
                        If Not PupilID_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Relationships"
#Region " Group "
    ''' <summary>
    ''' The group's display name comes from the resolved group lookup. It has no label or visibility
    ''' partner here and yields Nothing when GroupID does not resolve.
    ''' </summary>
    Public ReadOnly Property GroupID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Each GroupID_* read goes through the GroupID_GroupLK getter, so a cache miss
            ' triggers a list scan on that read.
            Return GroupID_GroupLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupID_GroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(GroupDsc Value)"
            ' Returns Nothing when GroupID is unset or not found in the applicable lookup list.
            Return GroupID_GroupLK?.GroupDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_GroupDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' The caption defaults to "Group", keyed by "GroupDsc", unless UserGetLabelDsc
            ' supplies one.
            If Not UserGetLabelDsc("GroupID_GroupDsc", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("GroupDsc", "Group")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no resolved group, GroupDsc is Nothing, which VB compares equal to
                        ' "". The field is therefore hidden in View mode.
                        If GroupID_GroupDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FullDsc allows up to 10000 characters according to the attribute, and is read from the group
    ''' lookup.
    ''' </summary>
    <VSEditor("tblGroup", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property GroupID_FullDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FullDsc Value)"
            Return GroupID_GroupLK?.FullDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_FullDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' The fallback caption is "Full" for the FullDsc key.
            If Not UserGetLabelDsc("GroupID_FullDsc", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("FullDsc", "Full")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty full description hides the field only while viewing.
                        If GroupID_FullDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Audience is read from the group lookup, with the same 10000 limit as FullDsc.
    ''' </summary>
    <VSEditor("tblGroup", "Audience", MaxLength:=10000)>
    Public ReadOnly Property GroupID_Audience As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Audience Value)"
            Return GroupID_GroupLK?.Audience
        End Get
    End Property

    Public ReadOnly Property GroupID_Audience_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("GroupID_Audience", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Audience", "Audience")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an empty or missing audience hides this field.
                        If GroupID_Audience = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Minimum requirements come from the group lookup as free text of up to 10000 characters.
    ''' </summary>
    <VSEditor("tblGroup", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property GroupID_MinimumRequirements As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MinimumRequirements Value)"
            Return GroupID_GroupLK?.MinimumRequirements
        End Get
    End Property

    Public ReadOnly Property GroupID_MinimumRequirements_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("GroupID_MinimumRequirements", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden in View mode when no requirements text is held.
                        If GroupID_MinimumRequirements = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Instructions come from the group lookup, following the same pattern as the other long-text
    ''' group fields.
    ''' </summary>
    <VSEditor("tblGroup", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property GroupID_Instructions As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Instructions Value)"
            Return GroupID_GroupLK?.Instructions
        End Get
    End Property

    Public ReadOnly Property GroupID_Instructions_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("GroupID_Instructions", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty instructions are hidden only in View mode.
                        If GroupID_Instructions = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Genre is a nullable Guid on the group. In design mode it returns a fixed parsed Guid so that
    ''' the field counts as having a value.
    ''' </summary>
    <VSEditor("tblGroup", "Genre")>
    Public ReadOnly Property GroupID_Genre As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.Genre
        End Get
    End Property

    Public ReadOnly Property GroupID_Genre_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("GroupID_Genre", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Genre", "Genre")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Genre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An absent Genre Guid hides the field when viewing.
                        If Not GroupID_Genre.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Chargeable is a Boolean on the group and uses False as its design-mode placeholder.
    ''' </summary>
    <VSEditor("tblGroup", "Chargeable")>
    Public ReadOnly Property GroupID_Chargeable As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return GroupID_GroupLK?.Chargeable
        End Get
    End Property

    Public ReadOnly Property GroupID_Chargeable_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("GroupID_Chargeable", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("Chargeable", "Chargeable")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Chargeable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Chargeable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Like the pupil flags, Chargeable is never hidden by Auto.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate is a nullable Guid read from the group lookup.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityRate")>
    Public ReadOnly Property GroupID_ActivityRate As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return GroupID_GroupLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityRate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityRate", labelDsc) Then labelDsc = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Without a rate Guid, the field is hidden in View mode.
                        If Not GroupID_ActivityRate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The enrolment fee is a Decimal read from the group lookup. Unlike the other values, it has
    ''' no label or visibility companion here.
    ''' </summary>
    <VSEditor("tblGroup", "EnrolmentFee")>
    Public ReadOnly Property GroupID_EnrolmentFee As Decimal
        Get
            ' In design mode the placeholder fee is 1.
            If Bootstrapper.isDesignMode Then Return 1
            Return GroupID_GroupLK?.EnrolmentFee
        End Get
    End Property


#End Region
#End Region

#End Region

End Class
