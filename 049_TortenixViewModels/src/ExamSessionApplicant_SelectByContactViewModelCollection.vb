Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class ExamSessionApplicant_SelectByContactViewModelCollection

    Inherits ListBaseViewModelCollection(Of ExamSessionApplicant_SelectByContactViewModel)

#Region " Constructors "

    Public Sub New()

        ' Ensure this is the top most viewmodel and suppress several base properties
        MyBase.New()

    End Sub

    ' this would be the most common way to construct a dependant collection
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ' Ensure this is NOT the top most viewmodel and load the base properties
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        ' Only this constructor sets IsDependancyViewModel; the three-argument one leaves the
        ' base value.
        Me.IsDependancyViewModel = False ' this viewmodel is a dependant of the RecordCardviewmodel but is a container for cards so is not considered a dependant
        Me.ParentContainerViewModel = ParentContainerViewModel ' this parent passes its children to the collection container
    End Sub

    ' this would be the less common way to construct a dependant collection
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing)

        ' Ensure this is NOT the top most viewmodel and load the base properties
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' Without an explicit ParentViewModel, the record card doubles as the parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = Me.ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel ' this parent passes its children to the collection container
    End Sub

#End Region

#Region " Methods "

    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ExamSessionApplicant_SelectByContactModel))

        ' On a failed reply the list is left as it was, not cleared.
        If ServerReply.Success Then

            'clear the list if refresh or default uppon initial running
            vmList.Clear()

            ' now loop through the server list and add each item to our viewmodel list
            For Each mdlItem As ExamSessionApplicant_SelectByContactModel In ServerReply.ModelList
                ' The instance is not stored or added here; passing Me is its only link to
                ' this collection.
                Dim vm As New ExamSessionApplicant_SelectByContactViewModel(Me, True) With {.ItemModel = mdlItem} ' add and load the item without deferring the refresh until all sibling items are added
            Next

            ' dont forget to update the collection controls outside of the loop
            Me.RaisePropertyChanged(NameOf(vmList))
            Me.RaisePropertyChanged(NameOf(vmFilteredList))

        End If

        ' select the first item in the list if ther are any items to prevent the save button enabled issues
        ' moved from within the server reply success as we must always run this regardless of reply success
        If vmList.Count > 0 Then
            ' Runs even when the reply failed, so the items from the previous load stay in
            ' place and one of them is still selected.
            MyBase.SetSelected(-1, True)
        End If

    End Sub

    Public Function Add(ExamSessionApplicant_SelectByContactModel As ExamSessionApplicant_SelectByContactModel) As ExamSessionApplicant_SelectByContactViewModel
        ' As in LoadList, nothing here adds vm to vmList; Me is its only link to this
        ' collection.
        Dim vm As New ExamSessionApplicant_SelectByContactViewModel(Me, True) With {.ItemModel = ExamSessionApplicant_SelectByContactModel}
        Return vm
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' will be generated in inheriting classes as required

    End Sub

#End Region

#Region " Properties "


#End Region

#Region " Static Methods "



#End Region

#Region " Design Mode Support "

    Public Shared ReadOnly Property ExamSessionApplicant_SelectByContactViewModelCollection_DesignMode As ExamSessionApplicant_SelectByContactViewModelCollection
        Get
            ' Nothing goes to the single-argument constructor, so the design instance has no
            ' parent container.
            Dim vm As New ExamSessionApplicant_SelectByContactViewModelCollection(Nothing)
            vm.vmList.Add(ExamSessionApplicant_SelectByContactViewModel.ExamSessionApplicant_SelectByContactViewModel_DesignMode)
            Return vm
        End Get
    End Property

#End Region

#Region " Server Communication "

    ''' <summary>
    ''' Returns a refreshed list from the application server
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItems(SignedInContactID As Guid, Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicant_SelectByContactModel))

        Dim dp As New ExamSessionApplicantProxy
        Dim ServerReply As ServerModelListReplyContext(Of ExamSessionApplicant_SelectByContactModel) = Await dp.SelectByContactAsync(SignedInContactID, Debtor, False)

        ' The collection is loaded before the reply is returned, so callers already see the
        ' refreshed list.
        LoadList(ServerReply)

        ' return the server reply list to the calling viewmodel so that we may remotely load the list.
        Return ServerReply

    End Function


    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' This collection has no lookups, so loading always reports success.
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
