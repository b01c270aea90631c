' Binds one issue-team record to the screen. Each field has a value property plus label,
' visibility and tooltip properties. A value is read from the loaded ItemModel when there is one,
' otherwise from the LKIssueTeamViewModel, otherwise a default is returned. GetItemAsync loads the
' record through IssueTeamProxy, LoadLinkedTablesAsync fills the member collection from it, and
' LoadLookupsAsync fills the user list behind AvailableUserLK and RemainingUserLK. SaveDataAsync
' writes the model, then UpdateLKDataAsync sends a sync copy and adjusts the LK collection of the
' console's display container before each member's own sync data is updated. The setters do
' nothing while no ItemModel is loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Record-card view model whose ItemModel is an IssueTeamModel; its editable fields are CRMTeam,
''' IssueTeam, IssueTeamDsc and TriageTeam, and its dependant list holds the team's member rows.
''' </summary>
Public Class IssueTeamViewModel
    Inherits RecordCardBaseViewModel(Of IssueTeamModel)

#Region "Properties 'CRMTeam' of tblIssueTeam"
    ''' <summary>
    ''' The attribute carries the table name and field name that match this region's title.
    ''' </summary>
    <VSEditor("tblIssueTeam", "CRMTeam")>
    Public Property CRMTeam As Boolean
        Get
            '
            'Check if this is design mode, if so return the default value
            '
            If (Bootstrapper.IsDesignMode) Then
                ' Returned before ItemModel or LKViewModel is touched, so the designer gets a
                ' value without any loaded data.
                Return False
            End If

            '
            'if this data view, get the data from the current data model
            '
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.CRMTeam
            Else
                '
                'if this lookup view, get the data from the current lookup model
                '
                If (Me.LKIssueTeamViewModel IsNot Nothing) Then
                    ' The LK view model is read by the string key "CRMTeam", so the compiler does
                    ' not check this literal against the LK record.
                    Return Me.LKIssueTeamViewModel.GetValue(Of Boolean)("CRMTeam")
                End If
            End If

            'return default value
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '
            'If this is a data view with a current data model, set the value in the model
            '
            If (Me.ItemModel IsNot Nothing) Then

                ' The old value is read before ChangePropertyValue runs, so PropertyModified gets
                ' the value the field had before this assignment.
                Dim CurrentValue As Boolean = Me.ItemModel.CRMTeam
                ' A True result only controls the change notification; PropertyModified below runs
                ' even when the new value equals the old one.
                If (ChangePropertyValue(Me.ItemModel.CRMTeam, Value, "CRMTeam")) Then
                    'SELECT AUTO ACTION 'CRMTeam' OF 'tblIssueTeam'
                    Me.RaisePropertyChanged("CRMTeam")
                End If

                '
                'Update the modified status
                '
                Me.PropertyModified(Of Boolean)("CRMTeam", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Custom label text wins: the language string, with "CRMTeam" as its fallback text, is used
    ''' only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property CRMTeam_Label As String
        Get
            Dim sLabel As String = ""

            ' When this call returns True, sLabel is returned in whatever state the call left it,
            ' which is "" unless the call set it.
            If (Not Me.UserGetLabelDsc("CRMTeam", sLabel)) Then
                'SELECT AUTO ACTION 'CRMTeam' OF 'tblIssueTeam'

                sLabel = XperiosLanguage.GetLanguageString("CRMTeam", "CRMTeam")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. For Notspecified both
    ''' view-mode branches return True, so the field shows in every mode, and any other result hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property CRMTeam_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CRMTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CRMTeam_ToolTip As String
        Get

            ' In Visual Basic a Nothing string compares equal to "", so a Nothing or empty user
            ' tooltip both fall back to the language string.
            Dim sTooltip As String = Me.UserDefinedToolTip("CRMTeam")

            If (sTooltip = "") Then
                'SELECT AUTO ACTION 'CRMTeam' OF CRMTeam_ToolTip OF 'tblIssueTeam'

                sTooltip = XperiosLanguage.GetLanguageString("CRMTeam_ToolTip", "Enter CRMTeam")
            End If

            Return sTooltip

        End Get
    End Property


#End Region

#Region "Properties 'IssueTeam' of tblIssueTeam"
    ''' <summary>
    ''' Primary key of the record; SetRecordID writes through this property.
    ''' </summary>
    <VSEditor("tblIssueTeam", "IssueTeam")>
    Public Property IssueTeam As System.Guid
        Get
            '
            'Check if this is design mode, if so return the default value
            '
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            '
            'if this data view, get the data from the current data model
            '
            If (Me.ItemModel IsNot Nothing) Then
                ' In a data view the key comes from the loaded model.
                Return Me.ItemModel.IssueTeam
            Else
                '
                'if this lookup view, get the data from the current lookup model
                '
                If (Me.LKIssueTeamViewModel IsNot Nothing) Then
                    ' The LK record holds the key under "ID", not under "IssueTeam" as the data
                    ' model does.
                    Return Me.LKIssueTeamViewModel.GetValue(Of System.Guid)("ID")
                End If
            End If

            'return default value
            Return Guid.Empty
        End Get
        Set(ByVal Value As System.Guid)
            '
            'If this is a data view with a current data model, set the value in the model
            '
            If (Me.ItemModel IsNot Nothing) Then

                ' Old key saved for PropertyModified, as in CRMTeam.
                Dim CurrentValue As System.Guid = Me.ItemModel.IssueTeam
                ' Only an actual change of key raises PropertyChanged for "IssueTeam".
                If (ChangePropertyValue(Me.ItemModel.IssueTeam, Value, "IssueTeam")) Then
                    'SELECT AUTO ACTION 'IssueTeam' OF 'tblIssueTeam'
                    Me.RaisePropertyChanged("IssueTeam")
                End If

                '
                'Update the modified status
                '
                Me.PropertyModified(Of System.Guid)("IssueTeam", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the text "Issue Team" when user code gives no label.
    ''' </summary>
    Public ReadOnly Property IssueTeam_Label As String
        Get
            Dim sLabel As String = ""

            If (Not Me.UserGetLabelDsc("IssueTeam", sLabel)) Then
                'SELECT AUTO ACTION 'IssueTeam' OF 'tblIssueTeam'

                sLabel = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as CRMTeam_Visible: shown in every view mode unless user code returns Hide or a
    ''' value other than Show or Notspecified.
    ''' </summary>
    Public ReadOnly Property IssueTeam_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to "Enter Issue Team" through the language string.
    ''' </summary>
    Public ReadOnly Property IssueTeam_ToolTip As String
        Get

            Dim sTooltip As String = Me.UserDefinedToolTip("IssueTeam")

            If (sTooltip = "") Then
                'SELECT AUTO ACTION 'IssueTeam' OF IssueTeam_ToolTip OF 'tblIssueTeam'

                sTooltip = XperiosLanguage.GetLanguageString("IssueTeam_ToolTip", "Enter Issue Team")
            End If

            Return sTooltip

        End Get
    End Property


#End Region

#Region "Properties 'IssueTeamDsc' of tblIssueTeam"
    ''' <summary>
    ''' The limit of 30 is held only in the attribute; nothing in the setter checks the length.
    ''' </summary>
    <VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=30)>
    Public Property IssueTeamDsc As String
        Get
            '
            'Check if this is design mode, if so return the default value
            '
            If (Bootstrapper.IsDesignMode) Then
                ' Sample text shown in the designer instead of record data.
                Return "(IssueTeamDsc Value)"
            End If

            '
            'if this data view, get the data from the current data model
            '
            If (Me.ItemModel IsNot Nothing) Then
                ' The data model's description may be Nothing; DisplayName and OKToSaveAsync both
                ' allow for that.
                Return Me.ItemModel.IssueTeamDsc
            Else
                '
                'if this lookup view, get the data from the current lookup model
                '
                If (Me.LKIssueTeamViewModel IsNot Nothing) Then
                    ' Read from the LK record under the same key name as the field.
                    Return Me.LKIssueTeamViewModel.GetValue(Of String)("IssueTeamDsc")
                End If
            End If

            'return default value
            Return Nothing
        End Get
        Set(ByVal Value As String)
            '
            'If this is a data view with a current data model, set the value in the model
            '
            If (Value IsNot Nothing) Then
                ' Reached only for a non-Nothing value: assigning Nothing leaves the model
                ' unchanged and records no modification, while "" is still written through.
                If (Me.ItemModel IsNot Nothing) Then

                    ' Old description kept for PropertyModified.
                    Dim CurrentValue As String = Me.ItemModel.IssueTeamDsc
                    ' A real change raises PropertyChanged for "IssueTeamDsc"; an equal string
                    ' does not.
                    If (ChangePropertyValue(Me.ItemModel.IssueTeamDsc, Value, "IssueTeamDsc")) Then
                        'SELECT AUTO ACTION 'IssueTeamDsc' OF 'tblIssueTeam'
                        Me.RaisePropertyChanged("IssueTeamDsc")
                    End If

                    '
                    'Update the modified status
                    '
                    Me.PropertyModified(Of String)("IssueTeamDsc", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label falls back to "Issue Team", the same text used for the IssueTeam label.
    ''' </summary>
    Public ReadOnly Property IssueTeamDsc_Label As String
        Get
            Dim sLabel As String = ""

            If (Not Me.UserGetLabelDsc("IssueTeamDsc", sLabel)) Then
                'SELECT AUTO ACTION 'IssueTeamDsc' OF 'tblIssueTeam'

                sLabel = XperiosLanguage.GetLanguageString("IssueTeamDsc", "Issue Team")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, this one depends on its own value when user code returns
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property IssueTeamDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueTeamDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In ViewMode a blank description hides the field; for example a
                            ' Nothing description compares equal to "" and gives False. In any
                            ' other mode it is shown.
                            If (IssueTeamDsc = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to "Enter Issue Team".
    ''' </summary>
    Public ReadOnly Property IssueTeamDsc_ToolTip As String
        Get

            Dim sTooltip As String = Me.UserDefinedToolTip("IssueTeamDsc")

            If (sTooltip = "") Then
                'SELECT AUTO ACTION 'IssueTeamDsc' OF IssueTeamDsc_ToolTip OF 'tblIssueTeam'

                sTooltip = XperiosLanguage.GetLanguageString("IssueTeamDsc_ToolTip", "Enter Issue Team")
            End If

            Return sTooltip

        End Get
    End Property


#End Region

#Region "Properties 'TriageTeam' of tblIssueTeam"
    ''' <summary>
    ''' Boolean flag stored on tblIssueTeam; defaults to False in design mode, with no model, or
    ''' with no LK record.
    ''' </summary>
    <VSEditor("tblIssueTeam", "TriageTeam")>
    Public Property TriageTeam As Boolean
        Get
            '
            'Check if this is design mode, if so return the default value
            '
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If

            '
            'if this data view, get the data from the current data model
            '
            If (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.TriageTeam
            Else
                '
                'if this lookup view, get the data from the current lookup model
                '
                If (Me.LKIssueTeamViewModel IsNot Nothing) Then
                    ' The LK record holds this flag under the key "TriageTeam".
                    Return Me.LKIssueTeamViewModel.GetValue(Of Boolean)("TriageTeam")
                End If
            End If

            'return default value
            Return False
        End Get
        Set(ByVal Value As Boolean)
            '
            'If this is a data view with a current data model, set the value in the model
            '
            If (Me.ItemModel IsNot Nothing) Then

                ' Old flag saved for PropertyModified.
                Dim CurrentValue As Boolean = Me.ItemModel.TriageTeam
                ' Only a change of flag raises PropertyChanged for "TriageTeam".
                If (ChangePropertyValue(Me.ItemModel.TriageTeam, Value, "TriageTeam")) Then
                    'SELECT AUTO ACTION 'TriageTeam' OF 'tblIssueTeam'
                    Me.RaisePropertyChanged("TriageTeam")
                End If

                '
                'Update the modified status
                '
                Me.PropertyModified(Of Boolean)("TriageTeam", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to "Triage Team" when user code gives no label.
    ''' </summary>
    Public ReadOnly Property TriageTeam_Label As String
        Get
            Dim sLabel As String = ""

            If (Not Me.UserGetLabelDsc("TriageTeam", sLabel)) Then
                'SELECT AUTO ACTION 'TriageTeam' OF 'tblIssueTeam'

                sLabel = XperiosLanguage.GetLanguageString("TriageTeam", "Triage Team")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code returns Hide or a value other than Show or
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property TriageTeam_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TriageTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to "Enter Triage Team".
    ''' </summary>
    Public ReadOnly Property TriageTeam_ToolTip As String
        Get

            Dim sTooltip As String = Me.UserDefinedToolTip("TriageTeam")

            If (sTooltip = "") Then
                'SELECT AUTO ACTION 'TriageTeam' OF TriageTeam_ToolTip OF 'tblIssueTeam'

                sTooltip = XperiosLanguage.GetLanguageString("TriageTeam_ToolTip", "Enter Triage Team")
            End If

            Return sTooltip

        End Get
    End Property


#End Region

#Region "Properties 'Archive' of tblIssueTeam"


#End Region

    ''' <summary>
    ''' Tries GetAbbrv() first. If that gives "", it uses the LK view model's own AbbrvDsc, or, with
    ''' no LK view model, an abbreviation built from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            '
            'Check if this is design mode, if so return the default value
            '
            If (Bootstrapper.IsDesignMode) Then
                Return "AB"
            End If

            Dim sAbbreviation As String = GetAbbrv()

            If (sAbbreviation = "") Then
                If (Me.LKViewModel Is Nothing) Then
                    ' DisplayName may itself be "Adding New Record" or "", and the abbreviation is
                    ' built from that text.
                    sAbbreviation = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    sAbbreviation = Me.LKViewModel.AbbrvDsc
                End If
            End If
            Return sAbbreviation
        End Get
    End Property

    ''' <summary>
    ''' Fallback order: GetDisplayName(); then, with no LK view model, the description; then "Adding
    ''' New Record" for a model flagged as added. With an LK view model, its DisplayName replaces
    ''' the last two steps.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sDisplayName As String = GetDisplayName()

            If (sDisplayName = "") Then
                If (LKViewModel Is Nothing) Then
                    ' A Nothing description is mapped to "" so the empty test below covers both
                    ' cases.
                    sDisplayName = If(IssueTeamDsc Is Nothing, "", IssueTeamDsc)

                    If (sDisplayName = "") Then
                        If (Me.ItemModel IsNot Nothing) Then
                            '
                            'Check the 'Record Added' flag in the model to determine if this is a new record
                            '
                            If (Me.ItemModel.IsAdded) Then
                                ' Only a new record gets this text; an existing record with a
                                ' blank description returns "".
                                sDisplayName = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    sDisplayName = LKViewModel.DisplayName
                End If
            End If

            Return sDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Backing field for the member rows, created by DefineDependantViewModels.
    ''' </summary>
    Private _IssueTeamMemberViewModelCollection As IssueTeamMemberViewModelCollection
    Public Property IssueTeamMemberViewModelCollection As IssueTeamMemberViewModelCollection
        Get
            Return _IssueTeamMemberViewModelCollection
        End Get
        Set(ByVal value As IssueTeamMemberViewModelCollection)
            _IssueTeamMemberViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Both accessors go straight to the collection's CurrentListViewModel, so the collection must
    ''' already exist.
    ''' </summary>
    Public Property CurrentIssueTeamMemberViewModel As IssueTeamMemberViewModel
        Get
            Return Me.IssueTeamMemberViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal Value As IssueTeamMemberViewModel)
            ' An empty name is passed to ChangePropertyValue, so this property's notification
            ' comes only from the RaisePropertyChanged call below.
            If (Me.ChangePropertyValue(Me.IssueTeamMemberViewModelCollection.CurrentListViewModel, Value, "")) Then
                Me.RaisePropertyChanged("CurrentIssueTeamMemberViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives LKViewModel as LKIssueTeamViewModel, the type GetLookupItemAsync assigns to it.
    ''' </summary>
    Public ReadOnly Property LKIssueTeamViewModel As LKIssueTeamViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Set only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As IssueTeamViewModel

    ''' <summary>
    ''' Sets no root or parent view model and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are set before MyBase.InitialiseViewModel, so
    ''' initialisation runs with them in place.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' This view model is passed as the parent, so member rows are tied to this team.
        Me.IssueTeamMemberViewModelCollection = New IssueTeamMemberViewModelCollection(RootViewModel, Me, True)

    End Sub

    '==================================================================================================================================
    'SET LOOKUP VALUES CALLED FROM 'MyBase.Initialise'
    '==================================================================================================================================

    Protected Overrides Function SetLookupValues() As Boolean

        'LOAD LOOKUP LISTS FOR DEPENDANT LISTS IF THERE ARE ANY

        '
        'clear all dependant lists in this model
        '
        Me.IssueTeamMemberViewModelCollection.ClearCollection(True)

        ' Always reports success; its only work is emptying the member list.
        Return True

    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws if the argument is not an IssueTeamViewModel, so callers must pass the same
        ' type.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, IssueTeamViewModel)
    End Sub

    '==================================================================================================================================
    'CLEAR DEPENDANCY LISTS
    '==================================================================================================================================

    Protected Overrides Sub ClearDependencyLists()
        ' Empties the member rows together with any other dependency clearing the base class does.
        Me.IssueTeamMemberViewModelCollection.ClearCollection(True)

    End Sub

    '==================================================================================================================================
    'BUILD DEPENDANT DATA
    '==================================================================================================================================

    Public Function AddIssueTeamMember() As IssueTeamMemberViewModel
        '
        'create and tie a model to this view model
        '
        Dim NewMemberModel As IssueTeamMemberModel = Me.ItemModel.AddIssueTeamMember()
        ' ItemModel must be loaded. The new member model comes from ItemModel.AddIssueTeamMember,
        ' so it lives in this record's model, and its view model is created with the member
        ' collection as owner.
        Dim NewMemberViewModel As New IssueTeamMemberViewModel(Me.IssueTeamMemberViewModelCollection, True, NewMemberModel, Nothing, False)

        ' The record is marked modified because its model gained a child, even though no field of
        ' its own changed.
        Me.Modified = True

        '
        'set the list current record
        '
        Me.IssueTeamMemberViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.PreserveCurrent)

        ' The caller gets the new member view model; the list refresh above keeps the current row
        ' as it was.
        Return NewMemberViewModel
    End Function

    '==================================================================================================================================
    'BUILD LOOKUP METHODS
    '==================================================================================================================================

    Public Overrides Sub SetRecordID(ByVal ID As System.Guid)
        ' Goes through the IssueTeam setter, so the ID is ignored while no ItemModel is loaded.
        Me.IssueTeam = ID
    End Sub

    ''' <summary>
    ''' Filled by LoadLookupsAsync; holds an empty list after a failed load, never a partial one.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)

    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If (Me.UserLK IsNot Nothing) Then
                ' FilterLookup is given the key "User" and the full user list.
                Return FilterLookup(Of LKUserViewModel)("User", Me.UserLK)
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each read: Nothing entries are dropped and the rest are sorted by
    ''' LastName.
    ''' </summary>
    Public ReadOnly Property RemainingUserLK As IEnumerable(Of LKUserViewModel)
        Get
            If (Me.AvailableUserLK Is Nothing) Then
                Return Nothing
            End If

            ' Nothing is returned instead of an empty list when the user lookup has not been
            ' loaded.
            Return (From Record In Me.AvailableUserLK
                    Where Record IsNot Nothing
                    Order By Record.LastName).ToList()
        End Get
    End Property

    '==================================================================================================================================
    'TRANSLATIONS
    '==================================================================================================================================

    Public ReadOnly Property TeamMembers_Label As String
        Get
            ' Heading text for the member area, taken from the language strings.
            Return XperiosLanguage.GetLanguageString("TeamMembers_Label", "Team Members")
        End Get
    End Property

    Public ReadOnly Property Drag_Label As String
        Get
            ' Instruction text for the drag-and-drop user lists.
            Return XperiosLanguage.GetLanguageString("Drag_Label", "Drag and drop members to or from the Selected Users List")
        End Get
    End Property

    Public ReadOnly Property Drag_ToolTip As String
        Get
            ' Tooltip for the drag area, keyed "Drag_ToolTip".
            Return XperiosLanguage.GetLanguageString("Drag_ToolTip", "List of available users")
        End Get
    End Property

    Public ReadOnly Property AvaliableUsers_ToolTip As String
        Get
            ' The language key here is "Available_ToolTip", which differs from the property name.
            Return XperiosLanguage.GetLanguageString("Available_ToolTip", "Available Users")
        End Get
    End Property

    ''' <summary>
    ''' Summary of the filtered member list. Fewer than four members are all listed by name; four or
    ''' more show only the first two plus a count.
    ''' </summary>
    Public ReadOnly Property TeamMembersFormatted As String
        Get
            If (Me.IssueTeamMemberViewModelCollection IsNot Nothing AndAlso Me.IssueTeamMemberViewModelCollection.VmFilteredList.Count > 0) Then
                Dim TeamMemberSummary As String = ""
                ' For example, with 3 members the result is "A B, C D, E F". With 5 it is "A B, C
                ' D + 3 Others", since 5 - 2 = 3.
                If (Me.IssueTeamMemberViewModelCollection.VmFilteredList.Count < 4) Then
                    For Each o In Me.IssueTeamMemberViewModelCollection.VmFilteredList
                        If (TeamMemberSummary <> "") Then
                            TeamMemberSummary &= ", "
                        End If

                        TeamMemberSummary &= o.UserID_FirstName & " " & o.UserID_LastName
                    Next
                Else
                    ' Safe to index 0 and 1 here because this branch needs at least four entries.
                    Dim OMember As IssueTeamMemberViewModel = Me.IssueTeamMemberViewModelCollection.VmFilteredList.Item(0)
                    Dim OMember2 As IssueTeamMemberViewModel = Me.IssueTeamMemberViewModelCollection.VmFilteredList.Item(1)

                    TeamMemberSummary = OMember.UserID_FirstName & " " & OMember.UserID_LastName & ", " & OMember2.UserID_FirstName & " " & OMember2.UserID_LastName & " + " & (Me.IssueTeamMemberViewModelCollection.VmFilteredList.Count - 2).ToString() & " " & XperiosLanguage.GetLanguageString("Others", "Others")
                End If
                Return TeamMemberSummary
            End If

            ' No collection or an empty filtered list gives "".
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Column heading for the users that can still be added.
    ''' </summary>
    Public ReadOnly Property AvaliableUsers_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvaliableUsers_ColLabel", "Available Users")
        End Get
    End Property

    Public ReadOnly Property SelectedUsers_ColLabel As String
        Get
            ' Column heading for the users already in the team.
            Return XperiosLanguage.GetLanguageString("SelectedUsers_ColLabel", "Selected Users")
        End Get
    End Property

    '==================================================================================================================================
    'BEFORE GET ITEM EVENT CALLED PRIOR TO GETTING A DATA RECORD
    '==================================================================================================================================

    Public Overrides Sub BeforeGetItem()
        '
        'The default action is to include dependant tables for all 1:1 relationships only
        '
        Me.IncludeDependantsMask = TortenixCoreEnums.DependantTableEnum.Complex

    End Sub

    '==================================================================================================================================
    'This method is run when the view mode is changed
    '==================================================================================================================================

    Public Overrides Sub ViewModeChanged()

        ' Dragging members is allowed only in EditMode and is switched off on every change to
        ' another mode.
        Me.AllowDrag = (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode)

    End Sub

    '==================================================================================================================================
    'GET DATA
    '==================================================================================================================================

    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the overload below loads by Me.ID.
        Me.ID = ID

        Return Await Me.GetItemAsync(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Sequence: skip if no update is needed, load lookups, set the mask, run BeforeGetItem, fetch,
    ''' then set the model, load linked tables and run AfterGetItemAsync. The model is only replaced
    ''' on success.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        '
        'Exit if nothing to do
        '
        If (Not Await Me.UpdateRequiredAsync()) Then
            'EXIT EARLY - No update required
            Return New ServerReplyContext()
        End If

        '
        'Load any required lookups
        '
        Me.LookupsLoaded = (Await Me.LoadLookupsAsync())

        '
        'Set the dependant include mask for the dependent models that must be loaded
        '
        Me.IncludeDependantsMask = IncludeDependantsMask

        '
        'Run the data events before the data is actually loaded
        '
        Me.BeforeGetItem()

        '
        'Load the record from the datastore
        '
        Dim oIssueTeamProxy As New IssueTeamProxy(Me.UseMaster)
        ' BeforeGetItem has already run, so Me.IncludeDependantsMask is the Complex value it sets,
        ' whatever mask the caller passed.
        Dim GetReplyContext As ServerModelReplyContext(Of IssueTeamModel) = Await oIssueTeamProxy.GetIssueTeamModelAsync(Me.ID, Me.IncludeDependantsMask)

        ' A successful call with no model is turned into a failure here, so callers only have to
        ' check Success.
        If (GetReplyContext.Success) Then
            If (GetReplyContext.Model Is Nothing) Then
                '
                'No records found
                '
                GetReplyContext.ResultInformation = ""
                GetReplyContext.Success = False
                GetReplyContext.ErrorContext = New ErrorContext(String.Format("IssueTeam with ID {0} not found", Me.ID))

                ' The earlier ItemModel stays in place when the record is not found.
                Return GetReplyContext.ToServerReplyContext()
            End If

            '
            'load the data model into this view model
            '
            Me.ItemModel = GetReplyContext.Model

            '
            'Load the linked tables
            '
            Await Me.LoadLinkedTablesAsync()

            '
            'Run the data events after the data is loaded
            '
            Await Me.AfterGetItemAsync()

            '
            'the model now has no changes in it
            '
            Me.Modified = False

        End If

        ' On proxy failure the reply is returned as is, and ItemModel and Modified keep their
        ' previous values.
        Return GetReplyContext.ToServerReplyContext()

    End Function

    '==================================================================================================================================
    'GET LOOKUP DATA
    '==================================================================================================================================

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Declared outside the Using block so the reply can be returned after the proxy is
        ' disposed.
        Dim IssueTeamLKReplyContext As ServerLKModelReplyContext(Of LKIssueTeamModel)
        ' The proxy is disposed at End Using, including on the early return below.
        Using oIssueTeamProxy As New IssueTeamProxy(Me.UseMaster)
            '
            'Exit if nothing to do
            '
            If (Me.LKViewModel IsNot Nothing) Then
                'EXIT EARLY - No update required
                Return New ServerReplyContext()
            End If

            '
            'get the model from the data source
            '
            IssueTeamLKReplyContext = Await oIssueTeamProxy.IssueTeamLookupItemAsync(Me.ID)

            ' A failed lookup leaves LKViewModel as Nothing, so a later call tries again.
            If (IssueTeamLKReplyContext.Success) Then
                '
                'tie a viewmodel to this lookup model
                '
                Me.LKViewModel = New LKIssueTeamViewModel With
                {
                    .LKIssueTeamModel = IssueTeamLKReplyContext.Model
                }
                ' Lookups are loaded only after the LK view model has been set.
                Await Me.LoadLookupsAsync()
            End If
        End Using
        ' The reply is returned in both cases, successful or not.
        Return IssueTeamLKReplyContext
    End Function

    '==================================================================================================================================
    'GET LINKED TABLES - CAN BE OVERRRIDEN BY ITEM SPECIFIC CODE
    '==================================================================================================================================

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        '
        'Load dependant lists
        '
        If (IncludeDependantsMask And TortenixCoreEnums.DependantTableEnum.Complex) <> 0 Then
            ' Runs only when the mask has the Complex bit, which BeforeGetItem sets during
            ' GetItemAsync; the members come from the model that was just loaded.
            Await Me.IssueTeamMemberViewModelCollection.LoadDependantListAsync(Me.ItemModel.IssueTeamMemberModels)

            ' After loading, the first member becomes the current row.
            Me.IssueTeamMemberViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SelectFirstRecord)
        End If

        ' Always reports success; load errors are not passed back through this reply.
        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Order: process-level user code, record update through the proxy, after-update user code,
    ''' then LK sync and member sync, and finally AfterUpdateProcessUserCodeAsync.
    ''' </summary>
    Public Overloads Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' A failure here skips the whole save and is returned to the caller.
        Dim UpdateReplyContext As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync

        If (UpdateReplyContext.Success) Then

            '
            'create the object model
            '
            Dim oIssueTeamProxy As New IssueTeamProxy(Me.UseMaster)

            '
            'add, update or delete the record
            '
            If (Me.ItemModel.IsAddedOrModifiedOrDeleted) Then
                '
                'run any 'before update' application code
                '
                UpdateReplyContext = Await Me.BeforeUpdateUserCodeAsync()

                ' UpdateStages and UpdateProgress are each raised by one around the single proxy
                ' write, so progress can be shown against stages.
                Me.UpdateStages += 1
                ' The whole ItemModel is sent in one call, including its member models.
                UpdateReplyContext = Await oIssueTeamProxy.UpdateIssueTeamModelAsync(Me.ItemModel)
                Me.UpdateProgress += 1

                If (UpdateReplyContext.Success) Then
                    '
                    'run any 'after update' application code
                    '
                    UpdateReplyContext = Await Me.AfterUpdateUserCodeAsync()

                    If (UpdateReplyContext.Success) Then
                        '
                        'set the model modified flags
                        '
                        Me.Modified = False

                        ' The console's LK collection is used only when it holds issue teams;
                        ' otherwise Nothing is passed and only the sync writes happen.
                        Dim LKIssueTeamViewModelCollection As LKIssueTeamViewModelCollection = Nothing
                        If (TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKIssueTeamViewModelCollection) Then
                            LKIssueTeamViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKIssueTeamViewModelCollection)
                        End If

                        ' Runs before AcceptAllChanges so the model's added, modified and deleted
                        ' flags still describe this save.
                        Await Me.UpdateLKDataAsync(oIssueTeamProxy, LKIssueTeamViewModelCollection)

                        If (LKIssueTeamViewModelCollection IsNot Nothing) Then
                            ' Refreshes the list the user sees after the LK record was added,
                            ' replaced or removed.
                            LKIssueTeamViewModelCollection.RefreshLookupList()
                        End If

                        ' One proxy is shared by all member rows in the loop.
                        Dim oMemberProxy As New IssueTeamMemberProxy(Me.UseMaster)

                        ' Only rows in the filtered list are synced; rows without a model are
                        ' skipped.
                        For Each oMember As IssueTeamMemberViewModel In Me.IssueTeamMemberViewModelCollection.VmFilteredList
                            If (oMember.ItemModel IsNot Nothing) Then
                                Await oMember.UpdateLKDataAsync(oMemberProxy)
                            End If
                        Next

                        Me.IssueTeamMemberViewModelCollection.RefreshDependantList()

                        Me.RaisePropertyChanged("LKViewModel")

                        ' Last step, after every sync call that reads the model's change state.
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If

            End If

            ' Also runs when the record had no changes, as long as nothing before it failed.
            If (UpdateReplyContext.Success) Then
                UpdateReplyContext = Await Me.AfterUpdateProcessUserCodeAsync()

            End If
        End If

        Return UpdateReplyContext

    End Function

    ''' <summary>
    ''' After an add or modify, sends a sync copy and adds or replaces the matching LK entry. After
    ''' a delete, removes the entry and sends a sync delete. Any other state changes nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal IssueTeamProxy As IssueTeamProxy, ByVal LKIssueTeamViewModelCollection As LKIssueTeamViewModelCollection) As Task
        '
        'update the lookup record
        '
        If (Me.ItemModel.WasAddedOrModified) Then
            ' The sync copy holds only these five fields; member rows are not included.
            Dim LKIssueTeamModel As New IssueTeamModel With
            {
                .IssueTeam = Me.IssueTeam,
                .IssueTeamDsc = Me.IssueTeamDsc,
                .TriageTeam = Me.TriageTeam,
                .CRMTeam = Me.CRMTeam,
                .Archive = Me.Archive
            }

            ' The True argument is passed to both sync calls, for update and for delete.
            Await IssueTeamProxy.UpdateIssueTeamToSyncAsync(True, LKIssueTeamModel)

            If (LKIssueTeamViewModelCollection IsNot Nothing) Then
                '
                'retrieve the lookup replacement for this data record
                '
                Dim LKIssueTeamReplyContext As ServerLKModelReplyContext(Of LKIssueTeamModel) = Await IssueTeamProxy.IssueTeamLookupItemAsync(Me.IssueTeam)
                ' If the fetch fails or finds nothing, the collection is left unchanged.
                If (LKIssueTeamReplyContext.Success AndAlso LKIssueTeamReplyContext.Model IsNot Nothing) Then
                    Dim LKIssueTeamModelNew As LKIssueTeamModel = LKIssueTeamReplyContext.Model

                    '
                    'add/update the new lookup record
                    '
                    If (Me.ItemModel.WasAdded) Then
                        ' A new record is appended to the LK list and made current, but only when
                        ' the list exists.
                        If (LKIssueTeamViewModelCollection.VMLK IsNot Nothing) Then
                            Dim LKIssueTeamViewModel As New LKIssueTeamViewModel With
                                {
                                    .LKIssueTeamModel = LKIssueTeamModelNew
                                }
                            LKIssueTeamViewModelCollection.VMLK.Add(LKIssueTeamViewModel)
                            Await LKIssueTeamViewModelCollection.SetCurrentLKViewModelAsync(LKIssueTeamViewModel)
                        End If
                    ElseIf (LKIssueTeamViewModelCollection IsNot Nothing AndAlso LKIssueTeamViewModelCollection.VMLK IsNot Nothing) Then
                        'look for a matching view model
                        Dim LKIssueTeamViewModel As LKIssueTeamViewModel = (From o In LKIssueTeamViewModelCollection.VMLK
                                                                            Where o IsNot Nothing AndAlso
                                                                        o.ID = Me.IssueTeam).FirstOrDefault()
                        ' For an existing record the matching entry gets the new LK model in
                        ' place; no entry means no change.
                        If (LKIssueTeamViewModel IsNot Nothing) Then
                            LKIssueTeamViewModel.LKIssueTeamModel = LKIssueTeamModelNew
                        End If
                    End If
                End If
            End If
        ElseIf (Me.ItemModel.WasDeleted) Then
            ' Stays Nothing when no collection was passed, so only the sync delete runs.
            Dim LKIssueTeamViewModel As LKIssueTeamViewModel = Nothing

            If (LKIssueTeamViewModelCollection IsNot Nothing) Then
                'find the view model to remove
                LKIssueTeamViewModel = (From o In LKIssueTeamViewModelCollection.VMLK
                                        Where o IsNot Nothing AndAlso
                                    o.ID = Me.IssueTeam).FirstOrDefault()
                Dim LKIssueTeamModel As LKIssueTeamModel = If(LKIssueTeamViewModel Is Nothing, Nothing, LKIssueTeamViewModel.LKIssueTeamModel)

                'remove the view model
                LKIssueTeamViewModelCollection.VMLK.Remove(LKIssueTeamViewModel)

                ' After the removal, an empty filtered list clears the current LK item; otherwise
                ' the first entry, index 0, is selected.
                If (LKIssueTeamViewModelCollection.VMFilteredLK.Count = 0) Then
                    Await LKIssueTeamViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKIssueTeamViewModelCollection.SetSelectedAsync(0)
                End If
            End If

            ' The sync delete is sent with or without a collection.
            Await IssueTeamProxy.DeleteIssueTeamToSyncAsync(True, Me.IssueTeam)
        End If
    End Function

    ''' <summary>
    ''' Does the same sync writes as the overload above without touching any LK collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal IssueTeamProxy As IssueTeamProxy) As Task
        '
        'update the lookup record
        '
        If (Me.ItemModel.WasAddedOrModified) Then
            ' Same five-field copy as the other overload.
            Dim LKIssueTeamModel As New IssueTeamModel With
            {
                .IssueTeam = Me.IssueTeam,
                .IssueTeamDsc = Me.IssueTeamDsc,
                .TriageTeam = Me.TriageTeam,
                .CRMTeam = Me.CRMTeam,
                .Archive = Me.Archive
            }

            Await IssueTeamProxy.UpdateIssueTeamToSyncAsync(True, LKIssueTeamModel)
        ElseIf (Me.ItemModel.WasDeleted) Then
            ' Sync delete by key alone.
            Await IssueTeamProxy.DeleteIssueTeamToSyncAsync(True, Me.IssueTeam)
        End If
    End Function

    ''' <summary>
    ''' Runs once per view model: the flag is set before the first await, so a second call while
    ''' loading returns True at once.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If (Not Me.LookupsLoaded) Then
            '
            'Flag that the lookups are loaded
            '
            Me.LookupsLoaded = True


            ' After ConfigureAwait(False) the rest of this method may run on a thread-pool thread
            ' instead of the caller's context, including the property change notification below.
            Dim UserLKReplyContext As ServerLKModelListReplyContext(Of LKUserModel) = Await New UserProxy(Me.UseMaster).UserLookupAsync("").ConfigureAwait(False)
            Dim oNewLK As New List(Of LKUserViewModel)
            If (UserLKReplyContext.Success) Then
                For Each LKModel As LKUserModel In UserLKReplyContext.ModelList
                    oNewLK.Add(New LKUserViewModel With
                {
                    .LKUserModel = LKModel
                })
                Next

                Me.UserLK = oNewLK
            Else
                ' A failed load still leaves a list, so AvailableUserLK goes through FilterLookup
                ' instead of returning Nothing.
                Me.UserLK = New List(Of LKUserViewModel)
            End If
            Me.RaisePropertyChanged("AvailableUserLK")

            ' Completion is signalled whether or not the user load succeeded.
            Await Me.LoadLookupsCompletedAsync()
        End If

        ' Always True, so GetItemAsync always stores True in LookupsLoaded.
        Return True
    End Function

    ''' <summary>
    ''' A blank or Nothing team name stops the save before the base checks run; for example a
    ''' description of "" returns this error reply.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        '
        'Check all required fields are specified
        '
        Dim oReply As New ServerReplyContext
        If (IssueTeamDsc = "") Then
            oReply.SetError("Save Issue Team", "Please enter a Team Name", "")
            Return oReply
        End If

        ' With a name present, the base checks decide the result.
        Return (Await MyBase.OKToSaveAsync())

    End Function

    Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task

        ' Only hands the drop to the base class; there is no team-specific handling of dropped
        ' members here.
        Await MyBase.DropExecuteAsync(DropDetail)
    End Function
End Class
