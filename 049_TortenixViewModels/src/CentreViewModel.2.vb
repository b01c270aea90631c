' Exposes the Area and Manager selections of a centre record as lookup objects, plus read-only
' fields copied from the selected lookup item with a caption, visibility flag and, for some, a
' formatted string for each, and Archive-filtered copies of several lookup lists. Each selection
' property keeps a cached item that is re-checked against the stored ID on every read, and all the
' field properties read through that cache. Captions, visibility and formatting first ask the
' per-field user hooks and only fall back to built-in rules when a hook declines or returns
' Standard. In design mode the field properties return fixed placeholder values instead of reading
' the lookups.
Imports Tortenix.Core.ViewModels

Partial Public Class CentreViewModel
Inherits RecordCardBaseViewModel(Of Models.CentreModel)
Implements IContactTypeViewModel

#Region "Properties"

#Region "Area"

#Region "Pick Lists"

    ''' <summary>
    ''' Resolves the Area ID to its lookup item. A cached item whose ID still equals Area is reused,
    ''' so repeated reads from bindings do not rescan the list; otherwise AreaLK is searched from
    ''' the start.
    ''' </summary>
    Public Property Area_AreaLK As LKAreaViewModel
        Get
            ' With no Area value the result is Nothing, and the cache is left untouched, so it is
            ' checked again once Area gets a value.
            If Area.HasValue Then
                ' The list may not be loaded yet; Nothing is returned and the cache is kept as it
                ' is until the list arrives.
                If AreaLK Is Nothing Then Return Nothing
                ' The ID check catches an Area changed directly, not through this setter, since
                ' the last read. The cache is cleared first so an Area with no matching entry
                ' yields Nothing, not the old item.
                If m_Area_AreaLK Is Nothing OrElse m_Area_AreaLK.ID <> Area Then
                    m_Area_AreaLK = Nothing
                    ' Takes the first item with a matching ID. AreaLK is searched as given, not an
                    ' Archive-filtered copy, so a record pointing at an archived area still
                    ' resolves here.
                    For Each Item As LKAreaViewModel In AreaLK
                        If Item.ID = Area Then
                            m_Area_AreaLK = Item
                            Exit For
                        End If
                    Next
                End If
                ' When nothing matched this is Nothing, and the next read scans the list again
                ' because the cache is empty.
                Return m_Area_AreaLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKAreaViewModel)
            ' Assigning Nothing only clears the cache; Area keeps its value, so the next read
            ' finds the same item again by its ID.
            m_Area_AreaLK = value
            ' With Area empty, Area <> ID gives Nothing rather than True, so the separate Is
            ' Nothing test is what lets a first selection be stored.
            If m_Area_AreaLK IsNot Nothing AndAlso (Area <> m_Area_AreaLK.ID OrElse Area Is Nothing) Then
                Area = m_Area_AreaLK.ID
                ' Modified is raised only when the stored ID really changes, so picking the
                ' already selected area leaves the record unmodified.
                Modified = True
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Gives Nothing when no area is selected or found.
    ''' </summary>
    Public ReadOnly Property Area_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)" Else Return Area_AreaLK?.DisplayName
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
    Public ReadOnly Property Area_AreaDsc As String
        Get
            ' Reads through Area_AreaLK, so the value follows whatever Area currently holds; with
            ' no area it is Nothing.
            If Bootstrapper.isDesignMode Then Return "(AreaDsc Value)" Else Return Area_AreaLK?.AreaDsc
        End Get
    End Property

    ''' <summary>
    ''' A caption supplied by UserGetLabelDsc wins. Otherwise GetTextString is asked with the field
    ''' key and a default caption.
    ''' </summary>
    Public ReadOnly Property Area_AreaDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' LabelDsc is only replaced when the hook returns False, so a caption the hook set is
            ' kept.
            If Not UserGetLabelDsc("Area_AreaDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("AreaDsc", "Area")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first: NotVisible and Visible are final, and only Standard applies the
    ''' built-in rule.
    ''' </summary>
    Public ReadOnly Property Area_AreaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area_AreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' In View mode an empty description hides the field; in any other mode it is
                    ' always shown so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, Nothing = "" is True, so a missing area (Area_AreaDsc is Nothing)
                        ' hides the field too.
                        If Area_AreaDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                ' Any hook result outside the three known values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblArea", "Archive")>
    Public ReadOnly Property Area_Archive As Boolean
        Get
            ' A missing area or lookup gives False, the same as an area that is not archived.
            If Bootstrapper.isDesignMode Then Return False Else Return If(Area_AreaLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property Area_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Area_Archive", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, a Boolean has no empty state, so under Standard both branches show
    ''' it in every mode.
    ''' </summary>
    Public ReadOnly Property Area_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Manager"

#Region "Pick Lists"

    ''' <summary>
    ''' Same lookup-and-cache pattern as Area_AreaLK, here resolving Manager against TeacherLK.
    ''' </summary>
    Public Property Manager_TeacherLK As LKTeacherViewModel
        Get
            If Manager.HasValue Then
                ' An unloaded teacher list yields Nothing without touching the cache.
                If TeacherLK Is Nothing Then Return Nothing
                ' A stale cache, one whose ID no longer matches Manager, is dropped and TeacherLK
                ' is scanned again for the first matching ID.
                If m_Manager_TeacherLK Is Nothing OrElse m_Manager_TeacherLK.ID <> Manager Then
                    m_Manager_TeacherLK = Nothing
                    For Each Item As LKTeacherViewModel In TeacherLK
                        If Item.ID = Manager Then
                            m_Manager_TeacherLK = Item
                            Exit For
                        End If
                    Next
                End If
                Return m_Manager_TeacherLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTeacherViewModel)
            ' As with Area, assigning Nothing clears only the cache and leaves Manager unchanged.
            m_Manager_TeacherLK = value
            ' The Is Nothing test is needed because comparing an empty Manager with an ID gives
            ' Nothing, not True.
            If m_Manager_TeacherLK IsNot Nothing AndAlso (Manager <> m_Manager_TeacherLK.ID OrElse Manager Is Nothing) Then
                Manager = m_Manager_TeacherLK.ID
                Modified = True
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Nothing when no manager is selected or the teacher is not found in TeacherLK.
    ''' </summary>
    Public ReadOnly Property Manager_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)" Else Return Manager_TeacherLK?.DisplayName
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Manager_LastName As String
        Get
            ' Each Manager_ field reads through Manager_TeacherLK, so changing Manager changes all
            ' of them on the next read.
            If Bootstrapper.isDesignMode Then Return "(LastName Value)" Else Return Manager_TeacherLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Manager_LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_LastName", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing counts as "" here, so a manager with no last name, or no manager
                        ' at all, is hidden in View mode.
                        If Manager_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property Manager_DateStarted As Nullable(Of DateTime)
        Get
            ' Nullable, so a missing manager gives Nothing rather than a default date.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000") Else Return Manager_TeacherLK?.DateStarted
        End Get
    End Property

    ''' <summary>
    ''' A string from UserGetFormattedValue is used as is; otherwise the date is formatted with the
    ''' current UI culture.
    ''' </summary>
    Public ReadOnly Property Manager_DateStarted_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Manager_DateStarted", FormattedValue) Then
                ' Pattern dd-MMM-yy gives a two-digit day, the culture's short month name and a
                ' two-digit year. With no date the result stays "".
                If Manager_DateStarted.HasValue Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DateStarted)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Manager_DateStarted_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_DateStarted", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Standard in View mode an empty start date hides the field; in edit
                        ' modes it is shown.
                        If Not Manager_DateStarted.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property Manager_DateFinished As Nullable(Of DateTime)
        Get
            ' Returns Nothing when no manager is resolved, so the formatted and visibility
            ' properties treat it as an unset date.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000") Else Return Manager_TeacherLK?.DateFinished
        End Get
    End Property

    Public ReadOnly Property Manager_DateFinished_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Manager_DateFinished", FormattedValue) Then
                ' Same culture-aware dd-MMM-yy formatting as the start date; an unset date gives
                ' "".
                If Manager_DateFinished.HasValue Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DateFinished)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Manager_DateFinished_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_DateFinished", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty finish date hides the field in View mode only.
                        If Not Manager_DateFinished.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property Manager_PayReference As String
        Get
            ' Nothing when no manager is resolved, which the visibility check treats as "".
            If Bootstrapper.isDesignMode Then Return "(PayReference Value)" Else Return Manager_TeacherLK?.PayReference
        End Get
    End Property

    Public ReadOnly Property Manager_PayReference_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_PayReference", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Manager_PayReference = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property Manager_ContractBasis As Integer
        Get
            ' A missing manager gives 0, which cannot be told apart from a real basis of 0.
            If Bootstrapper.isDesignMode Then Return 0 Else Return If(Manager_TeacherLK?.ContractBasis, 0)
        End Get
    End Property

    ''' <summary>
    ''' The hook may supply its own text; otherwise the code is mapped to a fixed English name that
    ''' is not passed through GetTextString.
    ''' </summary>
    Public ReadOnly Property Manager_ContractBasis_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Manager_ContractBasis", FormattedValue) Then
                ' Example: 1 gives "Contract". A missing manager gives 0 and so reads "Claims".
                Select Case Manager_ContractBasis
                    Case 0
                        FormattedValue = "Claims"
                    Case 1
                        FormattedValue = "Contract"
                    Case 2
                        FormattedValue = "Sub Contract"
                    ' Codes other than 0, 1 and 2 show as an empty string.
                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Manager_ContractBasis_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_ContractBasis", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_ContractBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because 0 is treated as empty, a manager whose basis is 0 ("Claims") is
                        ' hidden in View mode, as is a record with no manager.
                        If Manager_ContractBasis = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property Manager_QualifiedTeacher As Boolean
        Get
            ' A missing manager or lookup gives False.
            If Bootstrapper.isDesignMode Then Return False Else Return If(Manager_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property

    Public ReadOnly Property Manager_QualifiedTeacher_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_QualifiedTeacher", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Booleans are always shown under Standard, whatever the view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property Manager_DfEENo As String
        Get
            ' Text fields from the teacher lookup below follow the same pattern: placeholder in
            ' design mode, otherwise Nothing when no manager is resolved.
            If Bootstrapper.isDesignMode Then Return "(DfEENo Value)" Else Return Manager_TeacherLK?.DfEENo
        End Get
    End Property

    Public ReadOnly Property Manager_DfEENo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_DfEENo", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or when no manager is resolved.
                        If Manager_DfEENo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property Manager_TravelBase As String
        Get
            ' Reads the manager's TravelBase through the cached teacher lookup.
            If Bootstrapper.isDesignMode Then Return "(TravelBase Value)" Else Return Manager_TeacherLK?.TravelBase
        End Get
    End Property

    Public ReadOnly Property Manager_TravelBase_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_TravelBase", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule: View mode hides an empty value, and other modes show it.
                        If Manager_TravelBase = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public ReadOnly Property Manager_StdPayCode As String
        Get
            ' Nothing when Manager is unset or not found in TeacherLK.
            If Bootstrapper.isDesignMode Then Return "(StdPayCode Value)" Else Return Manager_TeacherLK?.StdPayCode
        End Get
    End Property

    Public ReadOnly Property Manager_StdPayCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Manager_StdPayCode", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Manager_StdPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_StdPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty; always shown in other modes.
                        If Manager_StdPayCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Availability of Listed Objects"

#Region "SubjectLK"
    ''' <summary>
    ''' Returns a new filtered list on each call, so adding to or removing from the result never
    ''' changes SubjectLK. It is Nothing while SubjectLK is unset. Only entries that are not
    ''' archived are kept.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Return SubjectLK?.Where(Function(x) Not x.Archive)?.ToList()
        End Get
    End Property
#End Region

#Region "LedgerCodeLK"
    ''' <summary>
    ''' Holds the full list, archived entries included; pickers should bind to the Available copy
    ''' below.
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    ''' <summary>
    ''' Builds a new list on each read, keeping entries whose Archive is False. It is Nothing while
    ''' LedgerCodeLK is unset, and changing the result never alters LedgerCodeLK.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return LedgerCodeLK?.Where(Function(x) Not x.Archive)?.ToList()
        End Get
    End Property
#End Region

#Region "ActivityCancelReasonLK"
    ''' <summary>
    ''' Full list, archived entries included.
    ''' </summary>
    Public Property ActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)

    Public ReadOnly Property AvailableActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
        Get
            ' A fresh list of non-archived reasons on each read, or Nothing while the source is
            ' unset.
            Return ActivityCancelReasonLK?.Where(Function(x) Not x.Archive)?.ToList()
        End Get
    End Property
#End Region

#Region "GroupLK"
    Public Property GroupLK As List(Of LKGroupViewModel)

    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            ' Archive = False and Not Archive filter the same way; each read allocates a new list.
            Return GroupLK?.Where(Function(x) x.Archive = False)?.ToList()
        End Get
    End Property
#End Region

#Region "ActivitySectionLK"
    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)

    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            ' Nothing while ActivitySectionLK is unset; otherwise a new list of the non-archived
            ' sections.
            Return ActivitySectionLK?.Where(Function(x) x.Archive = False)?.ToList()
        End Get
    End Property
#End Region

#Region "ActivityLevelLK"
    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)

    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            ' Same filtering as the other Available lists; an empty source gives an empty list,
            ' not Nothing.
            Return ActivityLevelLK?.Where(Function(x) x.Archive = False)?.ToList()
        End Get
    End Property
#End Region

#Region "UserLK"
    Public Property UserLK As List(Of LKUserViewModel)

    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            ' Only users whose Archive is False; the result is rebuilt on every read.
            Return UserLK?.Where(Function(x) x.Archive = False)?.ToList()
        End Get
    End Property
#End Region

#Region "VenueRoomLK"
    Public Property VenueRoomLK As List(Of LKVenueRoomViewModel)

    Public ReadOnly Property AvailableVenueRoomLK As List(Of LKVenueRoomViewModel)
        Get
            ' Non-archived rooms as a new list, or Nothing while VenueRoomLK is unset.
            Return VenueRoomLK?.Where(Function(x) Not x.Archive)?.ToList()
        End Get
    End Property
#End Region

#End Region

#End Region 'Properties

End Class
