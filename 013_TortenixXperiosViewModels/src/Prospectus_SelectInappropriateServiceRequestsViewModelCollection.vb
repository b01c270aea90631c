' Holds the list of prospectus inappropriate service request row view models and loads it from the
' server. GetItemsAsync calls the prospectus data proxy and passes the reply to LoadListAsync,
' which wraps each returned model in an attached row view model and initialises it. The collection
' also supplies column header labels that fall back to language strings.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class Prospectus_SelectInappropriateServiceRequestsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Prospectus_SelectInappropriateServiceRequestsViewModel)

    ''' <summary>
    ''' This parameterless constructor sets no root or parent view model. It only marks the
    ''' collection as not a dependency view model.
    ''' </summary>
    Public Sub New()
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Passing True for Attach makes the row's constructor append it to VmList. The model is
    ''' assigned through the With initializer after that constructor has run.
    ''' </summary>
    Public Function Add(Prospectus_SelectInappropriateServiceRequestsModel As Prospectus_SelectInappropriateServiceRequestsModel) As Prospectus_SelectInappropriateServiceRequestsViewModel

        Dim NewVM As New Prospectus_SelectInappropriateServiceRequestsViewModel(Me, True) With {.ItemModel = Prospectus_SelectInappropriateServiceRequestsModel}

        Return NewVM

    End Function

    Public ReadOnly Property ActivityDsc_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            ' Note UserLabel is data dependent so may change between rows
            If UserGetLabelDsc("ActivityDsc", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            ' Note UserLabel is data dependent so may change between rows
            If UserGetLabelDsc("ProspectusItem", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceRequest_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            ' Note UserLabel is data dependent so may change between rows
            If UserGetLabelDsc("ServiceRequest", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")
            End If
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The server reply is returned to the caller even when loading adds nothing, so the caller can
    ''' check Success. With ClearList left False, new rows are appended after the existing ones.
    ''' </summary>
    Public Async Function GetItemsAsync(VenueID As Guid, LanguageCode As String, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectInappropriateServiceRequestsModel))
        Dim ServerReply = Await New DataProxy.ProspectusProxy(UseMaster, False).SelectInappropriateServiceRequestsAsync(VenueID, LanguageCode)
        Await LoadListAsync(ServerReply, ClearList)
        Return ServerReply
    End Function
    ''' <summary>
    ''' Rows are created and initialised one at a time, awaiting each InitialiseDataloadAsync before
    ''' the next. If the reply is unsuccessful, the list is left untouched.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Prospectus_SelectInappropriateServiceRequestsModel), ClearList As Boolean) As Task
        If ServerReply.Success Then

            If ClearList Then VmList.Clear()

            For Each ListItemModel As Prospectus_SelectInappropriateServiceRequestsModel In ServerReply.ModelList

                Dim NewVM As ListItemBaseViewModel = New Prospectus_SelectInappropriateServiceRequestsViewModel(Me, True) With {.ItemModel = ListItemModel}
                Await NewVM.InitialiseDataloadAsync

            Next

            ' A single VmList change notification is raised after all rows are added, rather than
            ' one per row.
            RaisePropertyChanged("VmList")

        End If
        ' Set row/Select after list refresh
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRow)
        Return

    End Function

End Class
