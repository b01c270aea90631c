Option Explicit On
Option Infer On
Option Strict Off
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel : Inherits PupilActivityViewModel

    Public Overrides ReadOnly Property VATValue_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip("VATValue")
            If tt = "" Then tt = "" 'NO Standard Tooltip defined in model (Some dynamic tooltip text here /or define a standard one in model metadata?)
            Return tt

        End Get
    End Property

    Public ReadOnly Property LKGroupMemberViewModel As LKGroupMemberViewModel
        Get
            ' Option Strict Off makes this an implicit cast at run time, so if LKViewModel holds
            ' another lookup type the read throws InvalidCastException.
            Return LKViewModel
        End Get
    End Property

    Public Sub New(ByVal ParentCollection As XperiosListViewModels,
            ByVal Attach As Boolean,
            ByVal ItemModel As IBaseModel,
            Optional LKViewModel As ILKBaseViewModel = Nothing,
            Optional ComplexViewModel As Boolean = True)
        ' All members are assigned before InitialiseViewModel, the last step, so initialisation
        ' sees the parent collection, item model, lookup view model and flags.
        MyBase.New()
        m_MembershipIsExpanded = True
        Me.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' An attached view model registers itself in the parent's list during construction, before
        ' initialisation has run.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "GroupMembers"
        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' This calls GetItemAsync on every call; no check is made for an item that is already loaded.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await GetItemAsync()
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' A membership is keyed by its group and pupil, so its Guid is derived from GroupID and
        ' PupilID, and both must be set before loading.
        Dim p1 As Guid = GroupMemberModel.GetIDFromKeyFieldValues("GroupID", GroupID, "PupilID", PupilID)
        Return Await GetItemAsync(p1, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Core.ServerReplyContext)
        Return Await MyBase.GetItemAsync(ID, IncludeDependantsMask)
    End Function


    ''' <summary>
    ''' This Protected Friend wrapper lets code in the same assembly load the linked tables, which
    ''' the Protected LoadLinkedTablesAsync alone does not allow.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.LoadLinkedTablesAsync()
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.SaveDataAsync()
    End Function

    Protected Overrides Sub InitLookupViewModel()
        ' This replaces whatever LKViewModel held with a fresh lookup view model over an empty
        ' LKGroupMemberModel.
        Dim lk As New LKGroupMemberViewModel() With {.LKGroupMemberModel = New LKGroupMemberModel()}
        LKViewModel = lk
    End Sub

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await MyBase.LoadLookupsAsync()
    End Function

    Public Property AcademicYear_AcademicYearLK() As LKAcademicYearViewModel
        Get
            Dim ID As Guid
            ' With no academic year key there is no lookup item, even if a cached one is still
            ' held.
            If AcademicYear Is Nothing Then Return Nothing
            ' When the list belongs to an academic year screen (exact type match, not a subclass),
            ' that screen's own lookup item is returned as is, without comparing its ID to
            ' AcademicYear and without caching it.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                Return Nothing
            End If
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ID = m_AcademicYear_AcademicYearLK.ID
                ' AcademicYear is a nullable Guid that is known to be set here, so the lifted
                ' comparison has a value. The cached item is reused only when its ID equals
                ' AcademicYear, which avoids a scan of the list on every binding read.
                If Not (ID <> AcademicYear).GetValueOrDefault() Then
                    Return m_AcademicYear_AcademicYearLK
                End If
            End If
            If ParentCollection IsNot Nothing Then
                For Each itm As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                    ID = itm.ID
                    ' The scan stops at the first item whose ID matches, so any later item with
                    ' the same ID is never returned.
                    If ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            Else
                For Each itm As LKAcademicYearViewModel In AcademicYearLK
                    ID = itm.ID
                    If ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            End If
JustReturnLookupItem:
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' The field is stored first, so passing Nothing clears the cached item but leaves
            ' AcademicYear and the modified flags unchanged.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ' IsDifferent starts as Nothing, which If treats as False, so only the two cases
                ' below mark the record as changed.
                Dim IsDifferent? As Boolean
                If (AcademicYear IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID) Then _
                    IsDifferent = True
                If AcademicYear Is Nothing Then IsDifferent = True

                ' Re-selecting the item that already matches AcademicYear changes nothing and does
                ' not flag a modification.
                If IsDifferent Then
                    AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' An attached view model reports the change on its parent collection rather
                    ' than on itself, so ParentCollection must be set whenever Attached is True.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            Else
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            ' Design mode returns placeholder text so the designer can render without loaded data.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return AcademicYear_AcademicYearLK?.DisplayName
        End Get
    End Property

#Region "Linked Table Fields"

    'Unique LK Fields ViewExtensions for tblAcademicYear 

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcademicYearDsc Value)"
            Return AcademicYear_AcademicYearLK?.AcademicYearDsc

        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", tt) Then _
                tt = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get
            ' User code decides first. Hide and Show are final, Default falls back to the
            ' view-mode rule, and any other result hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    ' Only Dynamic mode hides empty values; every other mode shows the field.
                    If ViewMode = ViewModeEnum.Dynamic Then
                        ' In Visual Basic Nothing = "" is True, so in Dynamic mode a missing
                        ' lookup item hides the field just as an empty description does.
                        If AcademicYear_AcademicYearDsc = "" Then Return False Else Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' With Option Strict Off the nullable result is converted to Integer, so a missing
            ' lookup item gives 0. The Dynamic-mode check below relies on that.
            Return AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", tt) Then _
                tt = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        ' A value of 0 covers both a missing academic year item and a stored
                        ' number of 0.
                        If AcademicYear_AcademicYearNo = 0 Then Return False Else Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing lookup item converts to DateTime.MinValue, which the Dynamic-mode check
            ' treats as no date.
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim tt As String = ""
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", tt) Then _
                tt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", tt) Then _
                tt = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        If AcademicYear_DefaultFirstSession = DateTime.MinValue Then Return False Else Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup item becomes 0 here, but visibility does not test for it.
            Return AcademicYear_AcademicYearLK?.DefaultSessions

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", tt) Then _
                tt = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        'Do Default Dynamic Viewmode Logic
                    End If

                    ' Byte and Boolean fields have no Dynamic-mode rule, so under Default they
                    ' show in every mode, even when no academic year item is found.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup item reads as False, which cannot be told apart from a stored
            ' False.
            Return AcademicYear_AcademicYearLK?.OpenSchedule

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", tt) Then _
                tt = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        'Do Default Dynamic Viewmode Logic
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return AcademicYear_AcademicYearLK?.OpenPupilProgression

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenPupilProgression", tt) Then _
                tt = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        'Do Default Dynamic Viewmode Logic
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return AcademicYear_AcademicYearLK?.Archive

        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", tt) Then _
                tt = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return tt

        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        'Do Default Dynamic Viewmode Logic
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property ActivityRate_ActivityRateLK() As LKActivityRateViewModel
        Get
            Dim ID As Guid
            If ActivityRate Is Nothing Then Return Nothing
            ' The same rules apply as for the academic year lookup. An activity rate screen as
            ' parent supplies its own item unchecked, the cache is reused only on a matching ID,
            ' and the list searched is the parent collection's or this view model's own.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ActivityRateViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ActivityRateLK Is Nothing Then
                Return Nothing
            End If
            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                ID = m_ActivityRate_ActivityRateLK.ID
                If Not (ID <> ActivityRate).GetValueOrDefault() Then
                    Return m_ActivityRate_ActivityRateLK
                End If
            End If
            If ParentCollection IsNot Nothing Then
                For Each itm As LKActivityRateViewModel In ParentCollection.ActivityRateLK
                    ID = itm.ID
                    If ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            Else
                For Each itm As LKActivityRateViewModel In ActivityRateLK
                    ID = itm.ID
                    If ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = itm
                        GoTo JustReturnLookupItem
                    End If
                Next
            End If
JustReturnLookupItem:
            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' As for the academic year, Nothing only clears the cache, and only a changed ID
            ' updates ActivityRate and flags a modification.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                Dim IsDifferent? As Boolean
                If (ActivityRate IsNot Nothing AndAlso ActivityRate <> m_ActivityRate_ActivityRateLK.ID) Then _
                    IsDifferent = True
                If ActivityRate Is Nothing Then IsDifferent = True

                If IsDifferent Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            Else
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property

    'Unique LK Fields ViewExtensions for tblActivityRate 

    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            Return ActivityRate_ActivityRateLK?.ActivityRateDsc

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", tt) Then _
                tt = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            Return tt

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        If ActivityRate_ActivityRateDsc = "" Then Return False Else Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "D"
            Return ActivityRate_ActivityRateLK?.ActivityRateType

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
        Get
            Dim tt As String = ""
            ' Rate type codes map to fixed English text, not to language strings as the labels do.
            ' Nothing and unknown codes both give an empty string.
            If Not UserGetFormattedValue("ActivityRate_ActivityRateType", tt) Then
                If ActivityRate_ActivityRateType Is Nothing Then
                    tt = ""
                Else
                    Select Case ActivityRate_ActivityRateType
                        Case "D"
                            tt = "Direct Tuition Charge"
                        Case "G"
                            tt = "Group Membership Charge"
                        Case "H"
                            tt = "Hire Charge"
                        Case "S"
                            tt = "Indirect Tuition Charge"
                        Case "W"
                            tt = "Workshop"
                        Case Else
                            tt = ""
                    End Select
                End If
            End If
            Return tt

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label() As String
        Get
            Dim tt As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", tt) THEN _
                tt = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            Return tt

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.Dynamic Then
                        ' Nothing = "" is True here too, so a missing rate item hides the type in
                        ' Dynamic mode.
                        If ActivityRate_ActivityRateType = "" Then Return False Else Return True
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
