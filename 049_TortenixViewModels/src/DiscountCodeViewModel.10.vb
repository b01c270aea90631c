' Loads, looks up and saves a single discount code record through DiscountCodeProxy, keeping the
' view model's ID, ItemModel, LKViewModel and Modified flag in step with server replies. The ID
' overload of GetItem stores the ID and delegates to the mask overload, which fetches only when
' UpdateRequired allows. Save runs OKToSave, then BeforeUpdateUserCode, the server update and
' AfterUpdateUserCode in turn, stopping at the first failed reply, and then refreshes the
' console's lookup list.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.Collections
Imports Zendevio.Core.Interfaces
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels


Partial Public Class DiscountCodeViewModel
    Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

#Region " Fields "

#End Region

#Region " Properties "

#End Region

#Region " Methods "

#Region " Form Presentation Code "



#End Region

#Region "Lookups"

#End Region

#End Region

#Region " Events "

#End Region

#Region " Event Handlers "

#End Region

#Region " Interface Implementations "
#Region " IRecordCard "

    ''' <summary>
    ''' Me.ID is set first because the delegated overload reads Me.ID rather than a parameter.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required nothing is fetched and an empty ServerReplyContext is
        ' returned.
        If UpdateRequired() Then
            LookupsLoaded = Await LoadLookups()
            Me.BeforeGetItem()
            Dim proxy As New DiscountCodeProxy
            Dim reply = Await proxy.GetDiscountCodeAsync(Me.ID, False)

            If reply.Success Then
                ' A successful reply without a model is rewritten as a failure carrying a "not
                ' found" ErrorContext, so callers only need to check Success.
                If reply.Model Is Nothing Then
                    reply.ResultInformation = ""
                    reply.Success = False
                    reply.ErrorContext = New ErrorContext(String.Format("DiscountCode with ID {0} not found", Me.ID), "", "")
                    Return reply.ToServerReplyContext

                End If
                Me.ItemModel = reply.Model
                Me.LoadLinkedTables()
                Me.AfterGetItem()
                RaisePropertyChanged("")
                ' Modified is cleared after AfterGetItem and the notification, so the freshly
                ' loaded record does not read as edited.
                Me.Modified = False

            End If
            Return reply.ToServerReplyContext
        End If

        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' The lookup item is fetched only once; if the fetch fails LKViewModel stays Nothing and a
        ' later call retries.
        If LKViewModel Is Nothing Then
            Using proxy As New Tortenix.DataProxy.DiscountCodeProxy
                Dim reply = Await proxy.DiscountCodeLookupItemAsync(Me.ID, False)
                If reply.Success Then
                    Me.LKViewModel = New LKDiscountCodeViewModel With {.LKDiscountCodeModel = reply.Model}
                    Await LoadLookups()
                End If
                Return reply

            End Using
        End If

        Return New ServerReplyContext
    End Function

    Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply = OKToSave()
        If reply.Success Then
            StartScreenUpdate("Updating " & DisplayName, 0)

            reply = Await BeforeUpdateUserCode()
            If reply.Success Then
                Dim proxy As New Tortenix.DataProxy.DiscountCodeProxy

                ' With no added, modified or deleted rows no server call is made and the
                ' BeforeUpdateUserCode reply is returned.
                If ItemModel.IsAddedOrModifiedOrDeleted Then

                    UpdateStages += 1
                    'Update DiscountCode record

                    reply = Await proxy.UpdateDiscountCodeAsync(ItemModel, False)

                    UpdateProgress += 1

                    If reply.Success Then
                        Dim lk As Tortenix.ViewModels.LKDiscountCodeViewModelCollection = Nothing
                        ' lk stays Nothing unless the console currently shows discount code
                        ' lookups, in which case UpdateLKData gets Nothing and the list refresh is
                        ' skipped.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is Tortenix.ViewModels.LKDiscountCodeViewModelCollection Then
                            lk = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        reply = Await AfterUpdateUserCode()
                        If reply.Success Then
                            Modified = False
                            Await UpdateLKData(proxy, lk)
                            If lk IsNot Nothing Then
                                lk.RefreshLookupList()
                            End If
                            RaisePropertyChanged("LKViewModel")

                            ' Changes are accepted only after both the server update and
                            ' AfterUpdateUserCode succeed.
                            ItemModel.AcceptAllChanges()

                        End If


                    End If
                End If
            End If
            ' Reached on every normal path after StartScreenUpdate, including the failed inner
            ' steps.
            EndScreenUpdate()

        End If

        Return reply
    End Function

#End Region
#End Region


End Class
