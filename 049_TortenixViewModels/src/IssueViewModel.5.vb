' Extends the issue list item view model with derived, bindable properties. For team and area, a
' resolver turns the foreign key into a lookup row and caches the match. It prefers the owning
' record card when that card is of the matching type, then the parent collection's lookup list,
' then the item's own list. The display name, description, archive, label and visibility
' properties all read through that resolver. The status code drives an icon geometry, colours and
' the visibility of the rating and resolution areas, while the rating drives five star flags;
' async helpers load the issue's events and the customer lookup.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core

Partial Public Class IssueViewModel
        Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Resolves the team lookup row for the IssueTeam foreign key. Without a key value it returns
    ''' Nothing at once and leaves the cache untouched.
    ''' </summary>
    Public Property IssueTeam_IssueTeamLK As LKIssueTeamViewModel
        Get
            If IssueTeam.HasValue Then
                ' When the owning record card is a team record, its own lookup view model wins
                ' regardless of the key, so a team's child list shows the parent team. The exact
                ' type test means a card of a derived type does not take this path.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(IssueTeamViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, IssueTeamViewModel).LKIssueTeamViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.IssueTeamLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso IssueTeamLK Is Nothing Then
                    Return Nothing
                End If
                ' Try to get the IssueTeam LK record if we don't already have it, or if it no longer corresponds to the FK
                If m_IssueTeam_IssueTeamLK Is Nothing OrElse m_IssueTeam_IssueTeamLK.ID <> IssueTeam Then
                    ' Clearing first means a key with no matching row yields Nothing rather than
                    ' the stale row, and the next read searches again because the cache is still
                    ' empty. Example: the cache holds ID 4 and the key changes to 7; if the list
                    ' has no 7, the result is Nothing.
                    m_IssueTeam_IssueTeamLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        ' Linear search in enumeration order. The first row whose ID equals the
                        ' key is taken, so duplicate IDs resolve to the earliest one.
                        For Each lk In ParentCollection.IssueTeamLK
                            If lk.ID = IssueTeam Then
                                m_IssueTeam_IssueTeamLK = lk
                                Exit For
                            End If
                        Next
                    Else
                        For Each lk In IssueTeamLK
                            If lk.ID = IssueTeam Then
                                m_IssueTeam_IssueTeamLK = lk
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_IssueTeam_IssueTeamLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKIssueTeamViewModel)
            ' The cache is replaced even with Nothing. Clearing it leaves the foreign key
            ' unchanged, so the next read re-resolves the old key.
            m_IssueTeam_IssueTeamLK = value
            ' The key is rewritten, and the item flagged, only when the chosen row differs from
            ' the current key or the key is empty. Re-selecting the same row changes nothing.
            If m_IssueTeam_IssueTeamLK IsNot Nothing AndAlso (IssueTeam <> m_IssueTeam_IssueTeamLK.ID OrElse Not IssueTeam.HasValue) Then
                IssueTeam = m_IssueTeam_IssueTeamLK.ID ' I guess how we do FKs now. In case we ever need to change the underlying codes for some reason, this will be maintained
                ' An attached item marks its parent collection modified so the collection saves
                ' it; a detached item marks itself instead.
                If Attached = True Then
                    ParentCollection.Modified = True ' Trigger parent save
                Else
                    Me.Modified = True ' Or track this if unattached
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property IssueTeam_DisplayName As String
        Get
            ' Design-time placeholder so the designer shows text without any lookup data.
            If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"

            ' Reads through the resolver, so it follows the same card, collection and own-list
            ' precedence and shares the same cache.
            Dim lk = Me.IssueTeam_IssueTeamLK
            If lk IsNot Nothing Then
                Return lk.DisplayName
            Else
                Return Nothing
            End If
        End Get
    End Property
    <VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=30)> Public ReadOnly Property IssueTeam_IssueTeamDsc As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(IssueTeamDsc Value)"

            Dim lk = Me.IssueTeam_IssueTeamLK
            If lk IsNot Nothing Then
                Return lk.IssueTeamDsc
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property IssueTeam_IssueTeamDsc_Label As String
        Get
            Dim l_Label As String = ""
            ' User code may supply a label for this field. When it reports False, the text
            ' resource keyed by the column name is used, with the given English default.
            If Me.UserGetLabelDsc("IssueTeam_IssueTeamDsc", l_Label) = False Then
                l_Label = EnsembleViewModel.GetTextString("IssueTeamDsc", "Issue Team")
            End If
            Return l_Label
        End Get
    End Property
    Public ReadOnly Property IssueTeam_IssueTeamDsc_Visible As Boolean
        Get
            ' Maps the user-code verdict to visibility. NoChange and ForceMakeNotVisible hide the
            ' field, ForceMakeVisible shows it, and StandardVisibility applies the rule below; any
            ' other value falls through to hidden.
            Select Case Me.UserCodeCheckVisibility("IssueTeam_IssueTeamDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardVisibility
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
                        ' In browse mode an empty description hides the field. VB string equality
                        ' treats Nothing as equal to an empty string, so a key with no resolved
                        ' team hides it too. In every other mode the field is shown.
                        If IssueTeam_IssueTeamDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblIssueTeam", "Archive")> Public ReadOnly Property IssueTeam_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False

            ' Returning Nothing from a Boolean property yields False, so a missing lookup row
            ' reads as not archived, the same as design time.
            Dim lk = Me.IssueTeam_IssueTeamLK
            If lk IsNot Nothing Then
                Return lk.Archive
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property IssueTeam_Archive_Label As String
        Get
            Dim l_Label As String = ""
            If Me.UserGetLabelDsc("IssueTeam_Archive", l_Label) = False Then
                l_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return l_Label
        End Get
    End Property
    Public ReadOnly Property IssueTeam_Archive_Visible As Boolean
        Get
            ' Same verdict mapping as the description field, but under standard visibility the
            ' archive flag is shown in every view mode, whether or not a lookup row exists.
            Select Case Me.UserCodeCheckVisibility("IssueTeam_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardVisibility
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Area counterpart of the team resolver, with the same precedence and caching. It has no
    ''' key-has-value check up front; the cache test and the search compare row IDs against
    ''' IssueArea directly.
    ''' </summary>
    Public Property IssueArea_IssueAreaLK As LKIssueAreaViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(IssueAreaViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, IssueAreaViewModel).LKIssueAreaViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.IssueAreaLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso IssueAreaLK Is Nothing Then
                Return Nothing
            End If
            ' Try to get the IssueArea LK record if we don't already have it, or if it no longer corresponds to the FK
            If m_IssueArea_IssueAreaLK Is Nothing OrElse m_IssueArea_IssueAreaLK.ID <> IssueArea Then
                m_IssueArea_IssueAreaLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each lk In ParentCollection.IssueAreaLK
                        If lk.ID = IssueArea Then
                            m_IssueArea_IssueAreaLK = lk
                            Exit For
                        End If
                    Next
                Else
                    For Each lk In IssueAreaLK
                        If lk.ID = IssueArea Then
                            m_IssueArea_IssueAreaLK = lk
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_IssueArea_IssueAreaLK
        End Get
        Set(value As LKIssueAreaViewModel)
            m_IssueArea_IssueAreaLK = value
            ' Same write-back rule as the team setter: the key is rewritten and a modification
            ' flagged only when the row's ID differs from IssueArea.
            If m_IssueArea_IssueAreaLK IsNot Nothing AndAlso IssueArea <> m_IssueArea_IssueAreaLK.ID Then
                IssueArea = m_IssueArea_IssueAreaLK.ID ' I guess how we do FKs now. In case we ever need to change the underlying codes for some reason, this will be maintained
                If Attached = True Then
                    ParentCollection.Modified = True ' Trigger parent save
                Else
                    Me.Modified = True ' Or track this if unattached
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property IssueArea_DisplayName As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"

            ' Resolves through the area resolver, so a missing row gives Nothing.
            Dim lk = Me.IssueArea_IssueAreaLK
            If lk IsNot Nothing Then
                Return lk.DisplayName
            Else
                Return Nothing
            End If
        End Get
    End Property
    <VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)> Public ReadOnly Property IssueArea_IssueAreaDsc As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(IssueAreaDsc Value)"

            Dim lk = Me.IssueArea_IssueAreaLK
            If lk IsNot Nothing Then
                Return lk.IssueAreaDsc
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property IssueArea_IssueAreaDsc_Label As String
        Get
            Dim l_Label As String = ""
            ' User-supplied label first; otherwise the text resource for the area description
            ' column with its English default.
            If Me.UserGetLabelDsc("IssueArea_IssueAreaDsc", l_Label) = False Then
                l_Label = EnsembleViewModel.GetTextString("IssueAreaDsc", "Issue Area")
            End If
            Return l_Label
        End Get
    End Property
    Public ReadOnly Property IssueArea_IssueAreaDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueArea_IssueAreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardVisibility
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
                        ' In browse mode an empty or unresolved area description hides the field,
                        ' because Nothing compares equal to an empty string.
                        If IssueArea_IssueAreaDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblIssueArea", "Archive")> Public ReadOnly Property IssueArea_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False

            Dim lk = Me.IssueArea_IssueAreaLK
            If lk IsNot Nothing Then
                Return lk.Archive
            Else
                ' As for the team flag, Nothing converts to False for this Boolean result.
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property IssueArea_Archive_Label As String
        Get
            Dim l_Label As String = ""
            If Me.UserGetLabelDsc("IssueArea_Archive", l_Label) = False Then
                l_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return l_Label
        End Get
    End Property
    Public ReadOnly Property IssueArea_Archive_Visible As Boolean
        Get
            ' Same mapping as the team archive flag. Under standard visibility it is shown in both
            ' browse and other modes.
            Select Case Me.UserCodeCheckVisibility("IssueArea_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoChange
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceMakeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardVisibility
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds a throwaway instance for the designer from a new, empty collection as parent and a
    ''' fresh, empty model, so bindings have an object with default values. Each read creates a new
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property IssueViewModel_DesignMode As IssueViewModel
        Get
            Dim l_ItemViewModel = New IssueViewModel(New IssueViewModelCollection, True)
            Dim l_ItemModel = New IssueModel
            l_ItemViewModel.ItemModelBase = l_ItemModel
            Return l_ItemViewModel
        End Get
    End Property

    Public ReadOnly Property IssueStatusIconPath As String
        Get
            ' Picks a fixed icon geometry string for each of the status codes H, U, R and C. Any
            ' other code, including an empty or missing status, gives an empty string.
            Select Case Me.IssueStatus
                Case "H"
                    Return "M10.8,25.299999L13.3,25.299999 12,27.5z M16.400001,23.799999C16.400001,23.799999,23.3,25.4,23.900001,31.999999L0,31.999999C0,31.999999,2.0000005,24.799999,7.9000002,24.099999L9.5000005,31 10.7,31 12,27.5 13.5,30.9 14.400001,30.9z M22.6,10.2L23.400001,10.2C23.8,10.2,24,10.7,24,11.2L24,17.4C24,17.9,23.900001,18.7,23.400001,18.7L22.6,18.7C22.200001,18.7,21.900001,17.9,21.900001,17.4L21.900001,11.2C21.900001,10.7,22.1,10.2,22.6,10.2z M0.80000019,10.2L1.6000004,10.2C2.0000005,10.2,2.1000004,10.7,2.1000004,11.2L2.1000004,17.4C2.1000004,17.9,2.0000005,18.7,1.6000004,18.7L0.80000019,18.7C0.40000057,18.7,0,17.9,0,17.4L0,11.2C0.10000038,10.7,0.40000057,10.2,0.80000019,10.2z M11.8,9.7999997C15.400001,9.7999997 18.400001,12.799999 18.400001,16.4 18.400001,20 15.400001,23 11.8,23 8.2000003,23 5.2000003,20 5.2000005,16.4 5.2000003,12.799999 8.1000004,9.7999997 11.8,9.7999997z M12.1,0C17.900001,0,22.6,3.8999996,23.3,8.7999997L21.8,8.7999997C21.200001,5.2999992 17.1,1.3999996 12.2,1.3999996 7.3000003,1.3999996 3.2000003,5.2999992 2.6000004,8.7999997L0.90000057,8.7999997C1.6000004,3.8999996,6.3000004,0,12.1,0z"
                Case "U"
                    Return "M17.399999,26.300016L17.399999,30.300018 24.399997,30.300018 24.399997,26.300016z M9.200003,19.200007L20.000003,19.200007C25.099994,19.200007,29.199998,23.300015,29.199998,28.399992L29.199998,32 0,32 0,28.399992C-2.3261737E-07,23.300015,4.100005,19.200007,9.200003,19.200007z M14.599996,0C19.099994,0 22.800006,3.6999987 22.800006,8.2000008 22.800006,12.700003 19.099994,16.399986 14.599996,16.399986 10.100004,16.399986 6.4000004,12.800009 6.4000004,8.2000008 6.4000004,3.5999926 10.100004,0 14.599996,0z"
                Case "R"
                    Return "M17.718002,25.411965L18.337006,27.314979C16.945999,27.767005,15.491013,27.996986,14.014008,27.999L14.012009,25.999002C15.279999,25.996987,16.527008,25.799966,17.718002,25.411965z M6.9589996,23.718974C7.9840088,24.462016,9.1090088,25.033975,10.304001,25.420999L9.6890106,27.322974C8.2920074,26.871987,6.9790039,26.204019,5.7850037,25.337991z M23.712006,21.04997L25.32901,22.225995C24.464005,23.415019,23.424011,24.457011,22.237,25.322976L21.059006,23.704997C22.077011,22.963969,22.970001,22.070966,23.712006,21.04997z M2.5910032,17.730027C2.9830017,18.926009,3.5580139,20.049972,4.302002,21.069013L2.6870115,22.247968C1.8190002,21.059003,1.1470032,19.746993,0.69100934,18.350997z M28,13.947987L28,13.999989C28,15.476976,27.772003,16.931993,27.320007,18.32402L25.417007,17.707017C25.804001,16.515,26,15.267016,26,13.999989z M0.67401105,9.7000037L2.5760038,10.316032C2.1950073,11.499991,2,12.73998,2,13.999989L0,14.027027 0,13.999989C0,12.530995,0.227005,11.083975,0.67401105,9.7000037z M5.7410126,2.6950053L6.9230042,4.3079797C5.9049988,5.0530353,5.0140076,5.9479929,4.2740021,6.9700256L2.6549985,5.7960158C3.5180054,4.6060143,4.5559998,3.5620087,5.7410126,2.6950053z M18.285004,0.66802915C19.686005,1.118041,21,1.7830184,22.193008,2.6459936L21.021011,4.2670251C19.999008,3.5280121,18.872009,2.9580053,17.674011,2.5729955z M30.993576,0.0010261533C31.249706,-0.00072383427 31.50646,0.095028481 31.702463,0.28853314 32.09547,0.6765426 32.099472,1.3105579 31.712463,1.7035676L26.258173,7.2322446 26.327307,7.3573705C26.718416,8.0820323,27.04438,8.8399011,27.302002,9.6240149L25.402008,10.247001C25.255009,9.7996283,25.081993,9.362239,24.883701,8.9365207L24.781855,8.728696 13.152133,20.517024 5.5969987,12.729835C5.2129917,12.332825 5.221992,11.70081 5.618999,11.315801 6.0150061,10.930791 6.6480174,10.940791 7.0330243,11.336801L13.164133,17.657954 23.717722,6.9594656 23.685013,6.9130193 23.968988,6.7047492 30.288439,0.29853337C30.481941,0.10202866,30.737446,0.0027762548,30.993576,0.0010261533z M13.958008,0L13.964005,1.9999981C12.697006,2.0040265,11.450012,2.2030011,10.259003,2.5939916L9.6360016,0.69403013C11.028,0.23803683,12.48201,0.0040282364,13.958008,0z"
                Case "C"
                    Return "M30.49788,3.0910078L31.999873,4.4820083 14.811948,23.051016 5.3329883,12.811012 6.8339816,11.420011 14.811948,20.040014z M14.574,0C18.976962,-9.4518327E-08,22.927043,2.0010055,25.600997,5.1530112L24.241986,6.6220044 24.163007,6.6220044C21.862954,3.8280002 18.419955,2.0460189 14.574,2.0460192 7.6670061,2.0460189 2.0460241,7.7830141 2.0460244,14.835011 2.0460241,21.887985 7.6670061,27.624981 14.574,27.624981 21.480996,27.624981 27.101001,21.887985 27.101001,14.835011 27.101001,14.125996 27.041064,13.431997 26.92998,12.754995L28.617971,10.930992C28.954032,12.176993 29.148002,13.482992 29.148002,14.835011 29.148002,23.016004 22.610026,29.670999 14.574,29.670999 6.5379754,29.670999 0,23.016004 0,14.835011 0,6.6549939 6.5379754,-9.4518327E-08 14.574,0z"
            End Select
            Return ""
        End Get
    End Property
    Public ReadOnly Property IssueStatusIconFillColour As Tortenix.Core.ViewModels.TortenixCoreEnums.StandardColoursEnum
        Get
            ' Pairs with the icon: each known code has its own fill colour, and any other status
            ' falls back to the muted colour.
            Select Case Me.IssueStatus
                Case "H" : Return TortenixCoreEnums.StandardColoursEnum.DangerColour
                Case "U" : Return TortenixCoreEnums.StandardColoursEnum.WrongColour
                Case "R" : Return TortenixCoreEnums.StandardColoursEnum.WarningColour
                Case "C" : Return TortenixCoreEnums.StandardColoursEnum.SuccessColour
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.MutedColour
            End Select
        End Get
    End Property
    Public ReadOnly Property IssueStatusIconForeColour As Tortenix.Core.ViewModels.TortenixCoreEnums.StandardColoursEnum
        Get
            ' Every branch, unknown codes included, returns the main background colour.
            Select Case Me.IssueStatus
                Case "H" : Return TortenixCoreEnums.StandardColoursEnum.MainBackground
                Case "U" : Return TortenixCoreEnums.StandardColoursEnum.MainBackground
                Case "R" : Return TortenixCoreEnums.StandardColoursEnum.MainBackground
                Case "C" : Return TortenixCoreEnums.StandardColoursEnum.MainBackground
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.MainBackground
            End Select
        End Get
    End Property

    Public ReadOnly Property LastUpdatedDsc As String
        Get
            ' Checks the coarsest unit first, measured against the current time on each read. A
            ' last update 30 hours ago passes the one-day test and gives "1 days ago". One 90
            ' minutes ago fails it, passes the one-hour test and gives "1 hours ago". One 45
            ' minutes ago gives "45 minutes ago".
            If LastUpdateDateTime.AddDays(1) < DateTime.Now Then Return (DateTime.Now - LastUpdateDateTime).Days & " days ago"
            If LastUpdateDateTime.AddHours(1) < DateTime.Now Then Return (DateTime.Now - LastUpdateDateTime).Hours & " hours ago"
            Return (DateTime.Now - LastUpdateDateTime).Minutes & " minutes ago"
        End Get
    End Property

    Public ReadOnly Property Star1Visible As Boolean
        Get
            ' Each star flag tests Rating against its own position. A rating of 3 shows stars 1 to
            ' 3 and hides 4 and 5; a rating of 0 or below shows none, and one above 5 shows all
            ' five.
            If Me.Rating >= 1 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property Star2Visible As Boolean
        Get
            If Me.Rating >= 2 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property Star3Visible As Boolean
        Get
            If Me.Rating >= 3 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property Star4Visible As Boolean
        Get
            If Me.Rating >= 4 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property Star5Visible As Boolean
        Get
            If Me.Rating >= 5 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property RatingVisible As Boolean
        Get
            ' The rating area appears only for status code C.
            Return Me.IssueStatus = "C"
        End Get
    End Property

    Public ReadOnly Property ResolvedVisible As Boolean
        Get
            ' The resolution area appears for status codes R and C; both comparisons run because
            ' Or does not short-circuit.
            Return Me.IssueStatus = "R" Or Me.IssueStatus = "C"
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc As String
        Get
            ' Reads straight from the issue lookup view model, which must be set before this is
            ' read, since there is no null guard here.
            Return Me.LKIssueViewModel.IssueSeverityDsc
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc As String
        Get
            Return Me.LKIssueViewModel.IssueClassificationDsc
        End Get
    End Property

    Public ReadOnly Property IssueAreaDsc As String
        Get
            Return Me.LKIssueViewModel.IssueAreaDsc
        End Get
    End Property

    ''' <summary>
    ''' Opacity for the issue detail view. The setter raises change notification only when
    ''' ChangePropertyValue reports that the value actually changed, so assigning the same value
    ''' again stays silent.
    ''' </summary>
    Public Property IssueDetailOpacity As Double
        Get
            Return m_IssueDetailOpacity
        End Get
        Set(value As Double)
            If ChangePropertyValue(Of Double)(m_IssueDetailOpacity, value, "") Then
                RaisePropertyChanged("IssueDetailOpacity")
            End If
        End Set
    End Property


    Private Async Function InitAfterAttach() As Task

    End Function

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The base overload is called without an ID, so the ID is stored first for the base load
        ' to use.
        Me.ID = ID
        Return Await MyBase.GetItem(IncludeDependantsMask:=IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads the issue's events from the lookup table (from the support database when the list
    ''' holds support issues) for the issue detail view.
    ''' </summary>
    Public Async Function LoadIssueEventsAsync() As Task(Of ServerReplyContext)
        ' An unattached item has no collection to take the mode from, so it defaults to
        ' support-issue mode.
        Dim OperationMode As TortenixEnums.OperationModeEnum = If(ParentCollection Is Nothing, TortenixEnums.OperationModeEnum.SupportIssue, ParentCollection.OperationMode)
        ' Each call builds a new collection, owned by this item, that replaces any earlier one.
        IssueEventViewModelCollection = New IssueEventViewModelCollection(OperationMode, Me)
        Dim Reply = Await IssueEventViewModelCollection.LoadLookupEventItemsAsync(IssueID)
        ' A failure is shown to the user, but the reply is still returned. The change notification
        ' below is raised either way, so bindings see the new, possibly empty, collection.
        If Not Reply.Success Then DisplayErrorMessage("Load Issue Events", Reply.ErrorContext, Nothing)
        RaisePropertyChanged("IssueEventViewModelCollection")
        Return Reply
    End Function

    Public Async Function LoadCustomerID_CustomerLKAsync() As Task
        Dim ID As Guid? = CustomerID
        ' With no customer key there is nothing to look up, and the cached customer lookup is left
        ' as it is.
        If ID Is Nothing Then Exit Function
        Dim Reply = Await New CustomerProxy().CustomerLookupItemAsync(ID.Value, False)
        If Reply.Success Then
            ' Writes the backing field directly, then raises notifications for the lookup and its
            ' display name so bindings re-read both.
            m_CustomerID_CustomerLK = New LKCustomerViewModel With {.LKCustomerModel = Reply.Model}
            RaisePropertyChanged("CustomerID_CustomerLK")
            RaisePropertyChanged("CustomerID_DisplayName")
        Else
            ' On failure the error is shown and the cached customer lookup keeps its previous
            ' value.
            DisplayErrorMessage("Lookup Customer", Reply.ErrorContext, Nothing)
        End If
    End Function

    ' The lookup rows offered for choice: those not archived.
    Private Function IsAvailableIssueSeverity(x As LKIssueSeverityViewModel) As Boolean
        Return Not x.Archive
    End Function

    Private Function IsAvailableIssueClassification(x As LKIssueClassificationViewModel) As Boolean
        Return Not x.Archive
    End Function

    Private Function IsAvailableIssueTeam(x As LKIssueTeamViewModel) As Boolean
        Return Not x.Archive
    End Function

    Private Function IsAvailableIssueArea(x As LKIssueAreaViewModel) As Boolean
        Return Not x.Archive
    End Function

End Class
