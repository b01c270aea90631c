' Saves a study member list and then its dependent child collections in a fixed order, stopping at
' the first reply that is not successful. Each step runs only when the previous reply succeeded,
' and that reply is passed back to the caller. Child collections are found through the current
' list item. The contact activity collection is released once it has been saved.
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class StudyMemberViewModelCollection
    Inherits PupilActivityViewModelCollection

    Enum vmStudyMemberListLookupEnum
        ContactTag
    End Enum
#Region "Update"

    ''' <summary>
    ''' The result is the reply from the last step that ran: the first failing reply, or the last
    ''' successful one.
    ''' </summary>
    Public Async Function UpdateMembersAsync() As Task(Of ServerReplyContext)
        '*** update list
        Dim lvReply As ServerReplyContext = Await UpdateListAsync()
        ' When the list save fails, nothing else is attempted and that failure is returned.
        If lvReply.Success = True Then
            '*** update finance manager
            If Me.FinanceManager IsNot Nothing Then
                ' Overwriting the reply means a finance manager failure stops every later step.
                lvReply = Await Me.FinanceManager.UpdateAsync
            End If
            ' When there is no finance manager, the list's own successful reply carries forward.
            If lvReply.Success = True Then
                '*** check whether there is debt and credit list
                If Me.CurrentListViewModel IsNot Nothing AndAlso
                    Me.CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing AndAlso
                    Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                    Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel IsNot Nothing AndAlso
                    Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified Then
                    '*** update debt and credit list
                    lvReply = Await Me.CurrentListViewModel.DLInvoiceViewModelCollection.UpdateListAsync
                End If
                If lvReply.Success = True Then
                    ' The whole chain down to the card schedule item is checked for Nothing before
                    ' its Modified flag is read.
                    If Me.CurrentListViewModel IsNot Nothing AndAlso
                        Me.CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing AndAlso
                        Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                        Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection IsNot Nothing AndAlso
                        Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.CurrentListViewModel IsNot Nothing Then
                        ' The card schedule list is saved only when its current item is modified.
                        If Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.CurrentListViewModel.Modified = True Then
                            lvReply = Await Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.UpdateListAsync
                        End If
                    End If
                    If lvReply.Success = True Then
                        If Me.ContactActivityViewModelCollection IsNot Nothing Then
                            lvReply = Await Me.ContactActivityViewModelCollection.UpdateListAsync
                            If lvReply.Success = True Then
                                ' After a successful save the collection is emptied and dropped,
                                ' so a later call skips this step unless it is set again.
                                Me.ContactActivityViewModelCollection.ClearCollection()
                                Me.ContactActivityViewModelCollection = Nothing
                            End If
                        End If
                        If lvReply.Success = True Then
                            '*** study transfer
                            If Me.TransferStudyMemberViewModelCollection IsNot Nothing Then
                                lvReply = Await Me.TransferStudyMemberViewModelCollection.UpdateListAsync
                                ' Only a transfer failure is shown to the user here; failures from
                                ' earlier steps are returned without a message.
                                If lvReply.Success = False Then
                                    BaseViewModel.DisplayErrorMessage("Update Study Transfers", lvReply.ErrorContext, Nothing)
                                    Return lvReply
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return lvReply
    End Function

#End Region


End Class
