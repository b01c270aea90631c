' Holds the code-table lookup lists a group record card needs, and turns the group's stored Genre
' and ActivityRate codes into the matching lookup rows so their columns can be shown. Each list is
' a plain settable property that stays Nothing until something assigns it. The Available
' properties filter those lists for pick lists. The two reference properties scan GenreLK or
' ActivityRateLK for the row whose ID equals the stored code, and cache that row in a backing
' field. The per-column properties read through that cached row, and each column adds its own
' label, visibility and, for coded columns, formatted text, all of which defer to the User hooks
' before using built-in defaults.
#Region "Option Statements"

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region "Imports statements"

#End Region

Imports Zendevio.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.GroupModel)

#Region " Subviews "
#End Region

#Region " Properties "

#Region " Model Properties "

#End Region

#Region " ViewModel Properties "

    ''' <summary>
    ''' Full lookup lists, archived rows included, one per code table. They must be assigned before
    ''' the matching Available list or reference property can return anything but Nothing.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Public Property TeacherLK As List(Of LKTeacherViewModel)
    Public Property DepartmentLK As List(Of LKDepartmentViewModel)
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Public Property CentreLK As List(Of LKCentreViewModel)
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)
    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)
    Public Property SubjectLK As List(Of LKSubjectViewModel)
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Public Property RemissionLK As List(Of LKRemissionViewModel)
    Public Property BursaryLK As List(Of LKBursaryViewModel)

#Region " Get Filtered List Properties - used by the time based filters - since objects have From&To dates "

#Region " CodeGen: LKs Filtered by Time "
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            ' An item is offered while it is not archived. An unloaded VATCodeLK gives
            ' Nothing rather than an empty list, and each read builds a new list. The other
            ' Available properties below follow the same rule.
            Return If(VATCodeLK Is Nothing, Nothing, VATCodeLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' VATCodeAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            Return If(TeacherLK Is Nothing, Nothing, TeacherLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' TeacherAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableDepartmentLK As List(Of LKDepartmentViewModel)
        Get
            Return If(DepartmentLK Is Nothing, Nothing, DepartmentLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' DepartmentAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return If(LedgerCodeLK Is Nothing, Nothing, LedgerCodeLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' LedgerCodeAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            Return If(CentreLK Is Nothing, Nothing, CentreLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' CentreAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return If(ServiceTypeLK Is Nothing, Nothing, ServiceTypeLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' ServiceTypeAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            Return If(ActivitySectionLK Is Nothing, Nothing, ActivitySectionLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' ActivitySectionAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            Return If(ActivityLevelLK Is Nothing, Nothing, ActivityLevelLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' ActivityLevelAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Return If(SubjectLK Is Nothing, Nothing, SubjectLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' SubjectAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return If(LeaveReasonLK Is Nothing, Nothing, LeaveReasonLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' LeaveReasonAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            Return If(RemissionLK Is Nothing, Nothing, RemissionLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' RemissionAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Return If(BursaryLK Is Nothing, Nothing, BursaryLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' BursaryAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            ' GenreLK and ActivityRateLK also feed Genre_GenreLK and ActivityRate_ActivityRateLK
            ' below. Those look codes up in the full list, so a group whose stored code points at
            ' an archived row still resolves it, even though that row is left out of this pick
            ' list.
            Return If(GenreLK Is Nothing, Nothing, GenreLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' GenreAvailableLK
    ' --------------------------------------------------------------------------------------------------------

    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Return If(ActivityRateLK Is Nothing, Nothing, ActivityRateLK.Where(Function(a) a.Archive = False).ToList)
        End Get
    End Property ' ActivityRateAvailableLK
#End Region

#End Region

#End Region ' End of View Model Properties 

#Region " Reference Data - one for each Code Table used "

    ' ------------------------------------------------------------------------------------------------------------------------
    '  Genre_GenreLK - LKGenre Look Up values - from Table tblGenre
    ' ------------------------------------------------------------------------------------------------------------------------
    Public Property Genre_GenreLK As LKGenreViewModel
        Get
            ' A group with no Genre code never resolves a row, whatever GenreLK holds.
            If Not Genre Is Nothing Then
                ' With no lookup list loaded there is nothing to search, so the cache is left as
                ' it is and Nothing is returned.
                If GenreLK Is Nothing Then Return Nothing
                ' The cached row is reused only while its ID still equals Genre. For example, with
                ' Genre 5 and a cached row of ID 3, the cache is cleared and GenreLK is rescanned.
                ' A row with ID 5 becomes the new cache.
                If m_Genre_GenreLK Is Nothing OrElse m_Genre_GenreLK.ID <> Genre Then
                    m_Genre_GenreLK = Nothing
                    ' Linear scan. The first row with a matching ID wins, so duplicate IDs later
                    ' in the list are never returned.
                    For Each row As LKGenreViewModel In GenreLK
                        If row.ID = Genre Then
                            m_Genre_GenreLK = row
                            Exit For
                        End If
                    Next
                End If
                ' If no row matched, this is Nothing and the cache stays empty, so every later
                ' read repeats the full scan until a matching row appears.
                Return m_Genre_GenreLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKGenreViewModel)
            ' Assigning a row updates Genre to its ID and flags the record as modified, but only
            ' when the code actually changes or was empty. Re-assigning the current row leaves
            ' Modified untouched. Assigning Nothing clears only the cached row and leaves Genre
            ' unchanged, so the next read looks up the same row again.
            m_Genre_GenreLK = value
            ' When Genre is Nothing, the lifted <> yields Nothing, and the Genre Is Nothing test
            ' is what makes the condition true, so a first assignment still sets the code.
            If (Not m_Genre_GenreLK Is Nothing) AndAlso (Genre <> m_Genre_GenreLK.ID OrElse Genre Is Nothing) Then
                Genre = m_Genre_GenreLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each column property here returns a fixed sample under Bootstrapper.isDesignMode without
    ''' touching the lookup. At run time, the ?. operator makes it yield Nothing when no Genre row
    ''' resolves.
    ''' </summary>
    Public ReadOnly Property Genre_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return Me.Genre_GenreLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblGenre",
              "GenreDsc",
              MaxLength:=30)>
    Public ReadOnly Property Genre_GenreDsc() As String
        Get
            ' The description comes from the resolved row. It is Nothing when Genre is empty, the
            ' list is unloaded or no row matches.
            If Bootstrapper.isDesignMode Then Return "(GenreDsc Value)"
            Return Me.Genre_GenreLK?.GenreDsc
        End Get
    End Property

    Public ReadOnly Property Genre_GenreDsc_Label() As String
        Get
            Dim val As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption through val. Only when
            ' it returns False is the text fetched by column name from
            ' EnsembleViewModel.GetTextString, with a readable caption passed alongside. Every
            ' _Label property follows this pattern.
            If Not UserGetLabelDsc("Genre_GenreDsc", val) Then
                val = EnsembleViewModel.GetTextString("GenreDsc", "Genre")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Genre_GenreDsc_Visible() As Boolean
        Get
            ' Visibility is decided by UserCodeCheckVisibility first. ForceHidden and ForceVisible
            ' win outright. UseDefault hides the column only in list view when it has no value,
            ' and shows it otherwise. Any other result falls through to the final Return False.
            Select Case UserCodeCheckVisibility("Genre_GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' VB string equality treats Nothing as equal to "", so an unresolved genre
                        ' (description Nothing) is also hidden in list view.
                        If Me.Genre_GenreDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value not handled above, which hides the
            ' column.
            Return False
        End Get
    End Property

    <VSEditor("tblGenre",
              "Archive")>
    Public ReadOnly Property Genre_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' A nullable Boolean comes back from ?. here, and If(…, False) reports an unresolved
            ' row as not archived.
            Return If(Me.Genre_GenreLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property Genre_Archive_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Genre_Archive", val) Then
                val = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Genre_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so under UseDefault the Archive column is shown
                    ' in every view mode, even when no genre resolves.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblGenre",
              "Position")>
    Public ReadOnly Property Genre_Position() As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' An unresolved row reads as position 0, the same as a row whose Position really is 0.
            Return If(Me.Genre_GenreLK?.Position, 0)
        End Get
    End Property

    Public ReadOnly Property Genre_Position_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Genre_Position", val) Then
                val = EnsembleViewModel.GetTextString("Position", "Position")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Genre_Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Because of the 0 fallback above, list view hides Position both when no
                        ' genre resolves and when the row's Position is 0.
                        If Me.Genre_Position = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ' ------------------------------------------------------------------------------------------------------------------------
    '  ActivityRate_ActivityRateLK - LKActivityRate Look Up values - from Table tblActivityRate
    ' ------------------------------------------------------------------------------------------------------------------------
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            ' Same lookup-and-cache scheme as Genre_GenreLK, keyed by ActivityRate and searching
            ' ActivityRateLK, with m_ActivityRate_ActivityRateLK as the cache.
            If Not ActivityRate Is Nothing Then
                If ActivityRateLK Is Nothing Then Return Nothing
                If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                    m_ActivityRate_ActivityRateLK = Nothing
                    For Each row As LKActivityRateViewModel In ActivityRateLK
                        If row.ID = ActivityRate Then
                            m_ActivityRate_ActivityRateLK = row
                            Exit For
                        End If
                    Next
                End If
                Return m_ActivityRate_ActivityRateLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKActivityRateViewModel)
            ' Mirrors the Genre setter: it writes the row's ID into ActivityRate and sets Modified
            ' only when the code changes or was empty. Nothing clears just the cache.
            m_ActivityRate_ActivityRateLK = value
            If (Not m_ActivityRate_ActivityRateLK Is Nothing) AndAlso (ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse ActivityRate Is Nothing) Then
                ActivityRate = m_ActivityRate_ActivityRateLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Yields Nothing when ActivityRate is empty, ActivityRateLK is unloaded or no row
            ' carries that ID.
            Return Me.ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblActivityRate",
              "ActivityRateDsc",
              MaxLength:=50)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ActivityRateDsc Value)"
            Return Me.ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label() As String
        Get
            Dim val As String = ""
            ' Falls back to the "ActivityRateDsc" text when no user label is supplied.
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", val) Then
                val = EnsembleViewModel.GetTextString("ActivityRateDsc", "Activity Rate")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.ActivityRate_ActivityRateDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate",
              "ActivityRateType",
              MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType() As String
        Get
            ' The design-mode sample "C" is one of the codes mapped by the _Formatted property
            ' below, so the designer shows a real caption there.
            If Bootstrapper.isDesignMode Then Return "C"
            Return Me.ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
        Get
            Dim val As String = ""
            ' UserGetFormattedValue can supply the display text. Otherwise the single-letter code
            ' stored on the rate row is translated here.
            If Not UserGetFormattedValue("ActivityRate_ActivityRateType", val) Then
                If Me.ActivityRate_ActivityRateType Is Nothing Then
                    val = ""
                Else
                    ' Example: a row with ActivityRateType "G" displays as "Group Membership". A
                    ' missing row and an unlisted letter both display as "".
                    Select Case Me.ActivityRate_ActivityRateType
                        Case "C" : val = "School Charge for Time"
                        Case "D" : val = "Charge to Payer"
                        Case "G" : val = "Group Membership"
                        Case "H" : val = "Instrument Hire"
                        Case "P" : val = "Schoole Charge per Pupil"
                        Case Else : val = ""
                    End Select
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", val) Then
                val = EnsembleViewModel.GetTextString("ActivityRateType", "Activity Rate Type")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' In list view, an unresolved rate gives Nothing, which compares equal to
                        ' "" and hides the column, the same as a blank code.
                        If Me.ActivityRate_ActivityRateType = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate",
              "ActivityRateChargeBasis",
              MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis() As String
        Get
            ' Design-mode sample "H" maps to "Hourly Rate" in the formatted property.
            If Bootstrapper.isDesignMode Then Return "H"
            Return Me.ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted() As String
        Get
            Dim val As String = ""
            ' User formatting takes priority, as for ActivityRateType.
            If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", val) Then
                If Me.ActivityRate_ActivityRateChargeBasis Is Nothing Then
                    val = ""
                Else
                    ' Example: ChargeBasis "S" gives "Session Rate". Nothing or any letter outside
                    ' H, P and S gives "".
                    Select Case Me.ActivityRate_ActivityRateChargeBasis
                        Case "H" : val = "Hourly Rate"
                        Case "P" : val = "ProvisionRate"
                        Case "S" : val = "Session Rate"
                        Case Else : val = ""
                    End Select
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label() As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", val) Then
                val = EnsembleViewModel.GetTextString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' This tests the raw code, not the formatted text, so a non-empty but
                        ' unmapped letter stays visible in list view with an empty caption.
                        If Me.ActivityRate_ActivityRateChargeBasis = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate",
              "Archive")>
    Public ReadOnly Property ActivityRate_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' False when no rate row resolves, as with Genre_Archive.
            Return If(Me.ActivityRate_ActivityRateLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Label() As String
        Get
            Dim val As String = ""
            ' No _Visible property accompanies this label, so visibility for the rate's Archive
            ' column is not decided here.
            If Not UserGetLabelDsc("ActivityRate_Archive", val) Then
                val = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return val
        End Get
    End Property

#End Region ' End of region for Individual Codes LK References

#Region " Methods "

#End Region ' Methods

#Region " Synchronisation handlers for Code Tables "

#End Region ' Synchronisation handlers for Code Tables

#End Region

End Class
