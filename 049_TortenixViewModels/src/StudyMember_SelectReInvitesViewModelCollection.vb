' Wraps a list of re-invite study member view models fetched from the server for a given service
' type. GetItems creates a StudyMember proxy and awaits its SelectReInvitesAsync call. It then
' hands the reply to LoadList, which replaces vmList's contents on success, raises change
' notifications for vmList and vmFilteredList, and calls SetSelected. Each item view model is
' built with this collection as its first argument. The constructors only set the parent links,
' and no data is loaded until GetItems is awaited.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class StudyMember_SelectReInvitesViewModelCollection
    Inherits ListBaseViewModelCollection(Of StudyMember_SelectReInvitesViewModel)

#Region " Constructors "

    Sub New()
        'Default constructor

    End Sub

    ''' <summary>
    ''' Top level standalone Window List 'container'
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' A standalone window list has no record card, no parent view model and is not a
        ' dependency, so only the container link is kept.
        Me.ParentRecordCardViewModel = Nothing
        ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

    ''' <summary>
    ''' Use this constructor to create a new ViewModel
    ''' </summary>
    ''' <param name="ParentRecordCardViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel">Override this property to specify a new grandparent</param>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no grandparent override is passed, the record card doubles as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region " Methods "

    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of StudyMember_SelectReInvitesModel))
        ' On a failed reply the existing items are left untouched and no change notification is
        ' raised.
        If ServerReply.Success Then
            vmList.Clear()
            For Each modMember In ServerReply.ModelList
                Dim vmtmp = New StudyMember_SelectReInvitesViewModel(Me, True) With {.ItemModel = modMember}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        'select first item
        If vmList.Count > 0 Then
            ' This runs even after a failed reply, so a previously loaded list still gets
            ' SetSelected called.
            SetSelected(-1, True)
        End If
    End Sub

    Public Function Add(StudyMember_SelectReInvitesModel As StudyMember_SelectReInvitesModel) As StudyMember_SelectReInvitesViewModel
        ' The new item receives this collection and the given model, and the caller gets it back
        ' to work with directly.
        Dim vm As StudyMember_SelectReInvitesViewModel = New StudyMember_SelectReInvitesViewModel(Me, True) With {.ItemModel = StudyMember_SelectReInvitesModel}
        Return vm
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Called in DependancyViewModel Add Scenarios. Typically do nothing.
    End Sub

#End Region

#Region " Designer Constructors "

    Public Shared ReadOnly Property StudyMember_SelectReInvitesViewModelCollection_DesignMode As StudyMember_SelectReInvitesViewModelCollection
        Get
            ' Nothing matches only the one-argument container constructor, so the design-time
            ' instance has no parents at all.
            Dim vm = New StudyMember_SelectReInvitesViewModelCollection(Nothing)
            vm.vmList.Add(StudyMember_SelectReInvitesViewModel.StudyMember_SelectReInvitesViewModel_DesignMode)
            Return vm
        End Get
    End Property

#End Region

#Region "Data Access"

    Public Async Function GetItems(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of StudyMember_SelectReInvitesModel))

        Dim mProxy As New Tortenix.DataProxy.StudyMemberProxy
        ' The reply is returned after loading so callers can check Success themselves.
        Dim reply = Await mProxy.SelectReInvitesAsync(ServiceType, False)
        LoadList(reply)
        Return reply

    End Function

#End Region

#Region "Lookup Lists"

    ''' <summary>
    ''' No lookup lists exist for this model, so an already completed True is returned.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'Load lists for all lookup items in the model
        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
