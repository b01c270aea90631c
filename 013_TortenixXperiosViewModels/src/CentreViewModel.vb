' Backs a centre record card for data binding. Each field property reads from ItemModel when a
' record is loaded and falls back to the centre lookup row when it is not; its setter writes
' through ChangePropertyValue, raises change notifications for the field and the properties that
' depend on it, and records the change with PropertyModified. Each field also has companion
' _Label, _ToolTip and _Visible properties, which let user-level overrides win over language
' strings and view-mode defaults. The parameterised constructor sets the root, parent and optional
' contact first, then creates the venue room collection before InitialiseViewModel runs. The
' lookup lists are assigned from outside and filtered on each read through FilterLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class CentreViewModel
    Inherits RecordCardBaseViewModel(Of CentreModel)
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

    Private m_Area_AreaLK As LKAreaViewModel
    Private m_Prospectus_ProspectusLK As LKProspectusViewModel
    Private m_Manager_TeacherLK As LKTeacherViewModel
    Private ProspectusLoaded As Boolean = False
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ProspectusItemViewModelCollection As ProspectusItemViewModelCollection
    Private m_ShowContactInfomation As Boolean

#Region " Public Database Update Properties "
#Region "Select Table Fields"
    ''' <summary>
    ''' Read order: in design mode, the empty Guid. With ItemModel loaded, its Area, or Nothing if
    ''' that is empty; the lookup is not consulted in that case. With no ItemModel, the lookup row's
    ''' "Area" column.
    ''' </summary>
    <VSEditor("tblCentre", "Area")>
    Public Overloads Property Area As Guid?
        Get
            ' The design surface gets a non-null value, so bindings that depend on Area still
            ' render.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Area.HasValue Then Return ItemModel.Area
            Else
                If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Guid?)("Area")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The setter does nothing when no record model is loaded, so it cannot write to the
            ' lookup row.
            If ItemModel IsNot Nothing Then
                ' The value before the change is captured first, so PropertyModified gets the
                ' value as it was before the edit.
                Dim xOriginal As Guid? = ItemModel.Area
                If ChangePropertyValue(ItemModel.Area, value, "Area") Then
                    ' Area_Visible depends on Area in Blank view mode, and the selected lookup
                    ' item mirrors it, so both must be re-read.
                    RaisePropertyChanged("Area")
                    RaisePropertyChanged("Area_Visible")
                    RaisePropertyChanged("Area_AreaLK")
                End If
                ' Runs whether or not ChangePropertyValue reported a change.
                PropertyModified(Of Guid?) _
                   ("Area", xOriginal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label, filled into xName by UserGetLabelDsc, wins over the language string,
    ''' which defaults to "Area".
    ''' </summary>
    Public ReadOnly Property Area_Label As String
        Get
            Dim xName As String = ""
            If UserGetLabelDsc("Area", xName) = False Then xName = XperiosLanguage.GetLanguageString("Area", "Area")
            Return xName
        End Get
    End Property


    ''' <summary>
    ''' Checked means Area holds a value. Unchecking clears Area. Checking selects the first
    ''' available area, or shows a message and leaves Area unchanged when the filtered list is
    ''' empty. AreaLK must be assigned before checking, because AvailableAreaLK returns Nothing
    ''' while it is unset.
    ''' </summary>
    Public Property Area_IsChecked As Boolean
        Get
            Return (Me.Area IsNot Nothing)
        End Get

        Set(value As Boolean)
            ' The previous checked state is captured before any change, so PropertyModified sees
            ' the transition.
            Dim xtmpValue As Boolean = Area.HasValue
            If value = False Then
                Area = Nothing
            Else
                If (Me.AvailableAreaLK.Count = 0) Then
                    DisplayMessage("Select " & Me.Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
                Else
                    Area_AreaLK = Me.AvailableAreaLK(0)
                    RaisePropertyChanged("Area_AreaLK")
                End If
            End If
            ' These notifications are raised on every path, including the no-areas message path,
            ' so a bound checkbox re-reads its state.
            RaisePropertyChanged("Area_IsChecked")
            RaisePropertyChanged("Area_Visible")
            PropertyModified(Of Boolean) _
                                     ("Area_IsChecked", xtmpValue, True)
        End Set
    End Property



    ''' <summary>
    ''' A user visibility rule (Hide or Show) wins. With no rule, the field is hidden only in Blank
    ''' view mode while Area is empty. For example, Blank mode with Area = Nothing gives False, and
    ''' any other mode gives True. Any unexpected enum value hides it.
    ''' </summary>
    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Check code section....
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (Area Is Nothing) Then
                                Return False
                            End If
                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' An empty user tooltip falls back to the language string, which defaults to "Enter Area".
    ''' </summary>
    Public ReadOnly Property Area_ToolTip As String
        Get
            Dim xTip As String = UserDefinedToolTip("Area")
            If xTip = "" Then
                xTip = XperiosLanguage.GetLanguageString("Area_ToolTip", "Enter Area")
            End If
            Return xTip
        End Get
    End Property


    ''' <summary>
    ''' Same read and write pattern as Area, but for a non-nullable key. When nothing is loaded, the
    ''' getter's Nothing becomes Guid.Empty.
    ''' </summary>
    <VSEditor("tblCentre", "CentreID")>
    Public Overloads Property CentreID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.CentreID
            ' The lookup row stores the key under "ID", not "CentreID".
            If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim xOriginal As Guid = ItemModel.CentreID
                If ChangePropertyValue(ItemModel.CentreID, value, "CentreID") Then
                    RaisePropertyChanged("CentreID")
                    ' No visibility notification is raised here, because CentreID_Visible does not
                    ' depend on the value.
                    RaisePropertyChanged("CentreID_CentreIDLK")
                End If
                PropertyModified(Of Guid) _
                   ("CentreID", xOriginal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim xName As String = ""
            If UserGetLabelDsc("CentreID", xName) = False Then xName = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            Return xName
        End Get
    End Property



    ''' <summary>
    ''' With no user rule, the identifier is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Check code section....
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property CentreID_ToolTip As String
        Get
            Dim xTip As String = UserDefinedToolTip("CentreID")
            If xTip = "" Then
                xTip = XperiosLanguage.GetLanguageString("CentreID_ToolTip", "Enter Centre ID")
            End If
            Return xTip
        End Get
    End Property


    ''' <summary>
    ''' Same read and write pattern as Area. The selected item is a teacher lookup.
    ''' </summary>
    <VSEditor("tblCentre", "Manager")>
    Public Overloads Property Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Manager.HasValue Then Return ItemModel.Manager
            Else
                If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Guid?)("Manager")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim xOriginal As Guid? = ItemModel.Manager
                If ChangePropertyValue(ItemModel.Manager, value, "Manager") Then
                    RaisePropertyChanged("Manager")
                    RaisePropertyChanged("Manager_Visible")
                    RaisePropertyChanged("Manager_TeacherLK")
                End If
                PropertyModified(Of Guid?) _
                   ("Manager", xOriginal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Manager_Label As String
        Get
            Dim xName As String = ""
            If UserGetLabelDsc("Manager", xName) = False Then xName = XperiosLanguage.GetLanguageString("Manager", "Manager")
            Return xName
        End Get
    End Property


    ''' <summary>
    ''' Same check and uncheck behaviour as Area_IsChecked, drawing from the teacher lookup.
    ''' Checking expects TeacherLK to be assigned.
    ''' </summary>
    Public Property Manager_IsChecked As Boolean
        Get
            Return (Me.Manager IsNot Nothing)
        End Get

        Set(value As Boolean)
            Dim xtmpValue As Boolean = Manager.HasValue
            If value = False Then
                Manager = Nothing
            Else
                If (Me.AvailableTeacherLK.Count = 0) Then
                    DisplayMessage("Select " & Me.Manager_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    Manager_TeacherLK = Me.AvailableTeacherLK(0)
                    RaisePropertyChanged("Manager_TeacherLK")
                End If
            End If
            RaisePropertyChanged("Manager_IsChecked")
            RaisePropertyChanged("Manager_Visible")
            PropertyModified(Of Boolean) _
                                     ("Manager_IsChecked", xtmpValue, True)
        End Set
    End Property



    ''' <summary>
    ''' Hidden by default only in Blank view mode while Manager is empty.
    ''' </summary>
    Public ReadOnly Property Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Check code section....
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (Manager Is Nothing) Then
                                Return False
                            End If
                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property Manager_ToolTip As String
        Get
            Dim xTip As String = UserDefinedToolTip("Manager")
            If xTip = "" Then
                xTip = XperiosLanguage.GetLanguageString("Manager_ToolTip", "Enter Manager")
            End If
            Return xTip
        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as Area, backed by the prospectus lookup.
    ''' </summary>
    <VSEditor("tblCentre", "Prospectus")>
    Public Overloads Property Prospectus As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Prospectus.HasValue Then Return ItemModel.Prospectus
            Else
                If LKCentreViewModel IsNot Nothing Then Return LKCentreViewModel.GetValue(Of Guid?)("Prospectus")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim xOriginal As Guid? = ItemModel.Prospectus
                If ChangePropertyValue(ItemModel.Prospectus, value, "Prospectus") Then
                    RaisePropertyChanged("Prospectus")
                    RaisePropertyChanged("Prospectus_Visible")
                    RaisePropertyChanged("Prospectus_ProspectusLK")
                End If
                PropertyModified(Of Guid?) _
                   ("Prospectus", xOriginal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim xName As String = ""
            If UserGetLabelDsc("Prospectus", xName) = False Then xName = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            Return xName
        End Get
    End Property


    ''' <summary>
    ''' Same check and uncheck behaviour as Area_IsChecked, drawing from AvailableProspectusLK.
    ''' Checking expects ProspectusLK to be assigned.
    ''' </summary>
    Public Property Prospectus_IsChecked As Boolean
        Get
            Return (Me.Prospectus IsNot Nothing)
        End Get

        Set(value As Boolean)
            Dim xtmpValue As Boolean = Prospectus.HasValue
            If value = False Then
                Prospectus = Nothing
            Else
                If (Me.AvailableProspectusLK.Count = 0) Then
                    DisplayMessage("Select " & Me.Prospectus_Label, "No 'Prospectuss' found. Please close this form and define at least one 'Prospectus' in order to select this option")
                Else
                    Prospectus_ProspectusLK = Me.AvailableProspectusLK(0)
                    RaisePropertyChanged("Prospectus_ProspectusLK")
                End If
            End If
            RaisePropertyChanged("Prospectus_IsChecked")
            RaisePropertyChanged("Prospectus_Visible")
            PropertyModified(Of Boolean) _
                                     ("Prospectus_IsChecked", xtmpValue, True)
        End Set
    End Property



    ''' <summary>
    ''' Hidden by default only in Blank view mode while Prospectus is empty.
    ''' </summary>
    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Check code section....
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (Prospectus Is Nothing) Then
                                Return False
                            End If
                    End Select
                    Return True

                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim xTip As String = UserDefinedToolTip("Prospectus")
            If xTip = "" Then
                xTip = XperiosLanguage.GetLanguageString("Prospectus_ToolTip", "Enter Prospectus")
            End If
            Return xTip
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Created only by the parameterised constructor when IncludeContact is True, and otherwise
    ''' Nothing. DisplayName dereferences it whenever there is no lookup view model.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel

    ''' <summary>
    ''' Precedence: the design-mode "AB", then GetAbbrv. If that is empty, the lookup's abbreviation
    ''' is used; with no lookup, an abbreviation derived from DisplayName is used.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim xAbbrv As String = GetAbbrv()
            If xAbbrv = "" Then
                If (Me.LKViewModel Is Nothing) Then
                    xAbbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    xAbbrv = Me.LKViewModel.AbbrvDsc
                End If
            End If
            Return xAbbrv
        End Get
    End Property

    ''' <summary>
    ''' Precedence: GetDisplayName, then the lookup's name. With no lookup, the contact name is
    ''' used, then "Adding New Record" for a record that was just added. Otherwise the result is "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim xName As String = GetDisplayName()
            If xName = "" Then
                If (Me.LKViewModel Is Nothing) Then
                    ' This line requires ContactViewModel, so a view model without a lookup must
                    ' be built with IncludeContact = True.
                    xName = If(Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
                    If xName = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                            xName = "Adding New Record"
                        End If
                    End If
                Else
                    xName = Me.LKViewModel.DisplayName
                End If
            End If
            Return xName
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Created in DefineDependantViewModels. Until then it is Nothing, and
    ''' CurrentVenueRoomViewModel cannot be read.
    ''' </summary>
    Public Property VenueRoomViewModelCollection As VenueRoomViewModelCollection
    ''' <summary>
    ''' Delegates to the collection's current item. The empty name passed to ChangePropertyValue
    ''' means this property raises its own notification instead.
    ''' </summary>
    Public Property CurrentVenueRoomViewModel As VenueRoomViewModel
        Get
            Return Me.VenueRoomViewModelCollection.CurrentListViewModel
        End Get
        Set(value As VenueRoomViewModel)
            If ChangePropertyValue(Me.VenueRoomViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentVenueRoomViewModel")
            End If
        End Set
    End Property

    Public Property IncludeContact As Boolean
    ''' <summary>
    ''' Exposes the base LKViewModel as the centre lookup. The field getters fall back to it when no
    ''' ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKCentreViewModel() As LKCentreViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    Private Property ParentExtractViewModel As CentreViewModel

    ''' <summary>
    ''' Does no setup, so ContactViewModel and VenueRoomViewModelCollection stay Nothing unless
    ''' assigned later.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' The root is set first because DefineDependantViewModels passes RootViewModel to the venue
    ''' room collection.
    ''' </summary>
    Public Sub New(IncludeContact As Boolean, RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.IncludeContact = IncludeContact
        ' The contact view model shares the same root, parent and complexity flag as this view
        ' model.
        If IncludeContact Then Me.ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)
        ' The venue room collection exists before InitialiseViewModel runs.
        Me.DefineDependantViewModels()
        Me.InitialiseViewModel()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' The collection is parented to this view model.
        VenueRoomViewModelCollection = New VenueRoomViewModelCollection(RootViewModel, Me, True)

    End Sub

    ''' <summary>
    ''' Only empties the venue room collection, and always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim xOK As Boolean = True
        VenueRoomViewModelCollection.ClearCollection(True)
        Return xOK
    End Function


    ''' <summary>
    ''' The extract parent is only stored here, typed as CentreViewModel.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        Me.VenueRoomViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    ''' Requires a loaded ItemModel. The model creates the room, the new view model is attached to
    ''' this card's collection, and the card is marked Modified.
    ''' </summary>
    Public Function AddVenueRoom() As VenueRoomViewModel
        Dim xItem As VenueRoomModel = Me.ItemModel.AddVenueRoom()
        AddVenueRoom = New VenueRoomViewModel(Me.VenueRoomViewModelCollection, True, xItem, Nothing, False)
        Modified = True
        'Have to call set current here as 'Added' records fall to the bottom of the list and therefore not set the current record correctly
        VenueRoomViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToLast)
    End Function

    ''' <summary>
    ''' Routed through the CentreID setter, so it has no effect while no ItemModel is loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.CentreID = ID
    End Sub

#Region "LookupLists"
#Region "AreaLK"
    ''' <summary>
    ''' Each lookup list in this region is assigned from outside. Its Available counterpart passes
    ''' it through FilterLookup under a key, or returns Nothing while the list is unset, so callers
    ''' must handle Nothing as well as an empty list.
    ''' </summary>
    Public Property AreaLK As List(Of LKAreaViewModel)

    Public ReadOnly Property AvailableAreaLK As List(Of LKAreaViewModel)
        Get
            If Not Me.AreaLK Is Nothing Then
                Return Me.FilterLookup("Area", Me.AreaLK)
            End If
            Return Nothing
        End Get
    End Property


#End Region

#Region "ProspectusLK"
    Public Property ProspectusLK As List(Of LKProspectusViewModel)

    Public ReadOnly Property AvailableProspectusLK As List(Of LKProspectusViewModel)
        Get
            If Not Me.ProspectusLK Is Nothing Then
                Return Me.FilterLookup("Prospectus", Me.ProspectusLK)
            End If
            Return Nothing
        End Get
    End Property


#End Region

#Region "TeacherLK"
    Public Property TeacherLK As List(Of LKTeacherViewModel)

    ''' <summary>
    ''' The manager field filters on the "Teacher" key rather than "Manager".
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If Not Me.TeacherLK Is Nothing Then
                Return Me.FilterLookup("Teacher", Me.TeacherLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "AcademicYearLK"
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)

    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Not Me.AcademicYearLK Is Nothing Then
                Return Me.FilterLookup("AcademicYear", Me.AcademicYearLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "JobRoleLK"
    Public Property JobRoleLK As List(Of LKJobRoleViewModel)

    Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If Not Me.JobRoleLK Is Nothing Then
                Return Me.FilterLookup("JobRole", Me.JobRoleLK)
            End If
            Return Nothing
        End Get
    End Property


#End Region

#Region "ActivityLK"
    Public Property ActivityLK As List(Of LKActivityViewModel)

    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If Not Me.ActivityLK Is Nothing Then
                Return Me.FilterLookup("Activity", Me.ActivityLK)
            End If
            Return Nothing
        End Get
    End Property


#End Region

#Region "ServiceTypeLK"
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If Not Me.ServiceTypeLK Is Nothing Then
                Return Me.FilterLookup("ServiceType", Me.ServiceTypeLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "SubjectLK"
    Public Property SubjectLK As List(Of LKSubjectViewModel)

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If Not Me.SubjectLK Is Nothing Then
                Return Me.FilterLookup("Subject", Me.SubjectLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "LedgerCodeLK"
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If Not Me.LedgerCodeLK Is Nothing Then
                Return Me.FilterLookup("LedgerCode", Me.LedgerCodeLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "ActivityCancelReasonLK"
    Public Property ActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)

    Public ReadOnly Property AvailableActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)
        Get
            If Not Me.ActivityCancelReasonLK Is Nothing Then
                Return Me.FilterLookup("ActivityCancelReason", Me.ActivityCancelReasonLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "GroupLK"
    Public Property GroupLK As List(Of LKGroupViewModel)

    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            If Not Me.GroupLK Is Nothing Then
                Return Me.FilterLookup("Group", Me.GroupLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "ActivitySectionLK"
    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)

    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            If Not Me.ActivitySectionLK Is Nothing Then
                Return Me.FilterLookup("ActivitySection", Me.ActivitySectionLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "ActivityLevelLK"
    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)

    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            If Not Me.ActivityLevelLK Is Nothing Then
                Return Me.FilterLookup("ActivityLevel", Me.ActivityLevelLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "UserLK"
    Public Property UserLK As List(Of LKUserViewModel)

    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If Not Me.UserLK Is Nothing Then
                Return Me.FilterLookup("User", Me.UserLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#Region "VenueRoomLK"
    Public Property VenueRoomLK As List(Of LKVenueRoomViewModel)

    Public ReadOnly Property AvailableVenueRoomLK As List(Of LKVenueRoomViewModel)
        Get
            If Not Me.VenueRoomLK Is Nothing Then
                Return Me.FilterLookup("VenueRoom", Me.VenueRoomLK)
            End If
            Return Nothing
        End Get
    End Property



#End Region

#End Region

#Region "Integrity Check Properties"

    ''' <summary>
    ''' The description of the selected area, or Nothing when no area item is selected. The
    ''' attribute caps its editor length at 30.
    ''' </summary>
    <VSEditor("tblArea", "AreaDsc", MaxLength:=30)>
    Public ReadOnly Property Area_AreaDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AreaDsc Value)"
            Return (Me.Area_AreaLK?.AreaDsc)
        End Get
    End Property

#End Region

#Region "Implementation of changes to other view models"
#Region "Centre(Changes)"
#End Region


#End Region
End Class
