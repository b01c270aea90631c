' Holds the related-pupil item view models for one contact and loads them from the server through
' ContactProxy. GetItemsLookupAsync appends items without clearing the list and then raises
' Relations_Visible. GetItemsAsync replaces the list on success, awaits each item's data-load
' initialisation in turn, and always refreshes the current record to the first. Items join VmList
' because they are constructed with Attach set to True. Column header labels are fixed English
' text.
Imports Tortenix.Xperios.ClientCore
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Contact_SelectRelatedPupilsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectRelatedPupilsViewModel)

    Public Sub New()
        ' The parameterless constructor marks the collection as not a dependency view model before
        ' initialising.
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        ' Root and parent are set before InitialiseViewModel so that initialisation can see them.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    Public Overloads Function Add(Contact_SelectRelatedPupilsModel As Contact_SelectRelatedPupilsModel) As Contact_SelectRelatedPupilsViewModel
        ' Constructing with Attach True already puts the item into VmList. The model is assigned
        ' afterwards by the With initializer, and the new item is returned.
        Add = New Contact_SelectRelatedPupilsViewModel(Me, True) With {.ItemModel = Contact_SelectRelatedPupilsModel}
    End Function

    '----------------------------------
    'Column headers
    '----------------------------------

    Public ReadOnly Property FirstName_ColLabel() As String
        Get
            ' Unlike the per-item labels, these headers bypass language strings and user
            ' overrides.
            Return "First Name"
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel() As String
        Get
            Return "Last Name"
        End Get
    End Property

    Public ReadOnly Property RelationshipTypeDsc_ColLabel() As String
        Get
            Return "Relationship"
        End Get
    End Property

    Public ReadOnly Property Relations_Visible As Boolean
        Get
            ' Counts VmFilteredList, not VmList, so a filter that excludes every item makes this
            ' False.
            Return VmFilteredList.Count > 0
        End Get
    End Property

    Public Async Function GetItemsLookupAsync(ContactID As Guid) As Task(Of ServerReplyContext)

        Dim UserServerReply As ServerModelListReplyContext(Of Contact_SelectRelatedPupilsModel)

        ' The Using block disposes the proxy on both the success path and the early failure
        ' return.
        Using ContactProxy As New ContactProxy

            'Read from server
            UserServerReply = Await ContactProxy.SelectLookupRelatedPupilsAsync(ContactID)

            ' On failure, the server reply is converted and returned before Relations_Visible is
            ' raised, and the items already in the list stay as they were.
            If UserServerReply.Success Then
                ' The list is not cleared first, so each successful call appends the returned
                ' items to the existing ones.
                For Each ContactModel In UserServerReply.ModelList
                    ' The variable is not used again; the constructor's attach step is what adds
                    ' the item to VmList.
                    Dim ContactVM As New Contact_SelectRelatedPupilsViewModel(Me, True) With {.ItemModel = ContactModel}
                Next
            Else
                'success = false - get out
                Return UserServerReply.ToServerReplyContext
            End If
        End Using

        RaisePropertyChanged("Relations_Visible")
        Return New ServerReplyContext

    End Function

    Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_SelectRelatedPupilsModel))
        ' The proxy is created with the collection's UseMaster flag. The raw reply is returned to
        ' the caller after loading, whether it succeeded or not.
        Dim ServerReply As ServerModelListReplyContext(Of Contact_SelectRelatedPupilsModel) = Await (New ContactProxy(UseMaster, False)).SelectRelatedPupilsAsync(ContactID)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_SelectRelatedPupilsModel)) As Task
        If ServerReply.Success Then
            ' The list is cleared only when the reply succeeds, so a failed load keeps the
            ' previous items.
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Items are initialised one at a time, each awaited before the next is created.
                Await (New Contact_SelectRelatedPupilsViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
        End If
        ' This runs even when the reply failed, so the current record is reset to the first of
        ' whatever the list holds.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
End Class
