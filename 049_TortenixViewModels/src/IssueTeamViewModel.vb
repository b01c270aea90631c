Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' The record card of a support issue team (tblIssueTeam) and its members: the team an issue
''' is passed to, shown by IssueTeamView. Issue teams live in the support (master) database.
''' Built as the other plain record cards (AreaViewModel) are.
''' </summary>
Public Class IssueTeamViewModel
    Inherits RecordCardBaseViewModel(Of IssueTeamModel)

#Region "Properties"
    <VSEditor("tblIssueTeam", "IssueTeam")>
    Public Property IssueTeam() As Guid
        Get
            If isDesignMode Then Return Guid.Empty
            If Not ItemModel Is Nothing Then Return ItemModel.IssueTeam
            If Not LKIssueTeamViewModel Is Nothing Then Return LKIssueTeamViewModel.ID
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            Dim OldValue = ItemModel.IssueTeam
            If ChangePropertyValue(ItemModel.IssueTeam, value, "IssueTeam") Then RaisePropertyChanged("IssueTeam")
            PropertyModified("IssueTeam", OldValue, True)
        End Set
    End Property

    <VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=50)>
    Public Property IssueTeamDsc() As String
        Get
            If isDesignMode Then Return "(IssueTeamDsc Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.IssueTeamDsc
            If Not LKIssueTeamViewModel Is Nothing Then Return LKIssueTeamViewModel.IssueTeamDsc
            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim OldValue = ItemModel.IssueTeamDsc
            If ChangePropertyValue(ItemModel.IssueTeamDsc, value, "IssueTeamDsc") Then RaisePropertyChanged("IssueTeamDsc")
            PropertyModified("IssueTeamDsc", OldValue, True)
        End Set
    End Property

    <VSEditor("tblIssueTeam", "TriageTeam")>
    Public Property TriageTeam() As Boolean
        Get
            If isDesignMode Then Return False
            If Not ItemModel Is Nothing Then Return ItemModel.TriageTeam
            If Not LKIssueTeamViewModel Is Nothing Then Return LKIssueTeamViewModel.GetValue(Of Boolean)("TriageTeam")
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue = ItemModel.TriageTeam
            If ChangePropertyValue(ItemModel.TriageTeam, value, "TriageTeam") Then RaisePropertyChanged("TriageTeam")
            PropertyModified("TriageTeam", OldValue, True)
        End Set
    End Property

    <VSEditor("tblIssueTeam", "CRMTeam")>
    Public Property CRMTeam() As Boolean
        Get
            If isDesignMode Then Return False
            If Not ItemModel Is Nothing Then Return ItemModel.CRMTeam
            If Not LKIssueTeamViewModel Is Nothing Then Return LKIssueTeamViewModel.GetValue(Of Boolean)("CRMTeam")
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim OldValue = ItemModel.CRMTeam
            If ChangePropertyValue(ItemModel.CRMTeam, value, "CRMTeam") Then RaisePropertyChanged("CRMTeam")
            PropertyModified("CRMTeam", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DisplayName() As String
        Get
            Dim name = GetDisplayName()
            If name = "" Then
                If LKViewModel Is Nothing Then
                    name = If(IssueTeamDsc, "")
                    If name = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then name = "Adding New Record"
                Else
                    name = LKViewModel.DisplayName
                End If
            End If
            Return name
        End Get
    End Property

    Public ReadOnly Property LKIssueTeamViewModel() As LKIssueTeamViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Property IssueTeamMemberViewModelCollection As IssueTeamMemberViewModelCollection
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub
#End Region

#Region "Methods"
    Public Overrides Sub DefineDependantViewModels()
        IssueTeamMemberViewModelCollection = New IssueTeamMemberViewModelCollection(Me, ParentContainerViewModel, Me, True)
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Protected Overrides Sub ClearDependencyLists()
        If IssueTeamMemberViewModelCollection IsNot Nothing Then IssueTeamMemberViewModelCollection.ClearCollection()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
        If IssueTeamMemberViewModelCollection IsNot Nothing Then IssueTeamMemberViewModelCollection.LoadDependantList(ItemModel.IssueTeamMemberModels)
    End Sub

    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        IssueTeam = ID
    End Sub

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads the team with its members from the support database.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not UpdateRequired() Then Return New ServerReplyContext
        LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim result = Await New IssueTeamProxy().GetIssueTeamAsync(ID, 1, True)
        If result.Success Then
            If result.Model Is Nothing Then
                result.Success = False
                result.ErrorContext = New ErrorContext($"Issue team with ID {Me.ID} not found", "", "")
                Return result.ToServerReplyContext
            End If
            Me.ItemModel = result.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            Modified = False
        End If
        Return result.ToServerReplyContext
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim result = OKToSave()
        If result.Success Then
            StartScreenUpdate($"Updating {DisplayName}", 0)
            result = Await BeforeUpdateUserCode()
            If result.Success AndAlso ItemModel.IsAddedOrModifiedOrDeleted Then
                Dim IssueTeamProxy As New IssueTeamProxy
                UpdateStages += 1
                result = Await IssueTeamProxy.UpdateIssueTeamAsync(ItemModel, True)
                UpdateProgress += 1
                If result.Success Then
                    result = Await AfterUpdateUserCode()
                    If result.Success Then
                        Me.Modified = False
                        If ItemModel.WasAddedOrModified Then
                            Await IssueTeamProxy.UpdateIssueTeamToSyncAsync(True, New syncIssueTeamModel With {.IssueTeam = IssueTeam, .IssueTeamDsc = IssueTeamDsc, .TriageTeam = TriageTeam, .CRMTeam = CRMTeam, .Archive = Archive}, True)
                        ElseIf ItemModel.WasDeleted Then
                            Await IssueTeamProxy.DeleteIssueTeamToSyncAsync(True, IssueTeam, True)
                        End If
                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            EndScreenUpdate()
        End If
        Return result
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
