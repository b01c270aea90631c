''' <summary>
''' Loads the pupils returned for one debtor into a bindable list. GetItems calls
''' ApplicationProxy.SelectPupilsByDebtorAsync with the debtor ID and passes the reply to LoadList,
''' which clears vmList and constructs an Application_SelectPupilsByDebtorViewModel for each
''' returned model, handing it this collection and True. LoadList and Add never insert rows into
''' vmList themselves, so placing a row in the list rests with the row constructor. Constructor
''' overloads record the owning record card, parent view model and container, and a design-mode
''' property supplies a one-row sample.
''' </summary>
Public Class Application_SelectPupilsByDebtorViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of Application_SelectPupilsByDebtorViewModel)


#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' With only a container given, there is no record card or parent view model, and the list is
    ''' not a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel)
        MyBase.New()
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' A missing ParentViewModel defaults to the record card.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel, ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

    Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Application_SelectPupilsByDebtorModel))
        ' On failure the old rows remain, but the selection step below still runs if any rows
        ' exist.
        If ServerReply.Success = True Then
            vmList.Clear()
            For Each model In ServerReply.ModelList
                ' No Add call follows; the row is given this collection and True, and new_item
                ' itself is not used again.
                Dim new_item As New Application_SelectPupilsByDebtorViewModel(Me, True) With {
                    .ItemModel = model
                }
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    Public Function Add(ByVal Application_SelectPupilsByDebtorModel As Models.Application_SelectPupilsByDebtorModel) As Application_SelectPupilsByDebtorViewModel

        ' Returned without any change notification, unlike LoadList.
        Dim new_vm As New Application_SelectPupilsByDebtorViewModel(Me, True) With {
                .ItemModel = Application_SelectPupilsByDebtorModel
            }

        Return new_vm

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)


    End Sub

    Public Shared ReadOnly Property Application_SelectPupilsByDebtorViewModelCollection_DesignMode() As Application_SelectPupilsByDebtorViewModelCollection
        Get

            Dim mc As New Application_SelectPupilsByDebtorViewModelCollection(Nothing)

            ' The sample row is appended to vmList directly rather than through LoadList or Add.
            mc.vmList.Add(Application_SelectPupilsByDebtorViewModel.Application_SelectPupilsByDebtorViewModel_DesignMode)

            Return mc

        End Get
    End Property


    Public Overloads Async Function GetItems(ByVal Debtor As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Application_SelectPupilsByDebtorModel))

        Dim DataProxy As New DataProxy.ApplicationProxy

        ' The reply is both loaded and returned, so the caller can inspect Success.
        Dim Reply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Application_SelectPupilsByDebtorModel) = Await DataProxy.SelectPupilsByDebtorAsync(Debtor, False)

        LoadList(Reply)

        Return Reply

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Nothing is loaded; the task always completes with True.
        Dim result = Await Task.FromResult(True)

        Return result

    End Function

End Class
