' Lazily resolves up to six optional email references on a card schedule line (a notice, four
' numbered failures and a success) into contact activity lookup view models. Each reference is
' handled the same way, in a fixed order. First the contact activity item is looked up by its id
' and wrapped in a new item view model. Then that view model's ContactActivity value is used to
' look up the parent activity, which is attached to the item. Every await runs one after another,
' and the shared EmailDataLoaded flag stops later calls from repeating the work.
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Partial Public Class CardScheduleLineViewModel : Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


    ''' <summary>
    ''' Completes once every configured reference has been tried. Unsuccessful lookups are skipped
    ''' without raising anything, so callers cannot tell from the returned task which references
    ''' resolved and must inspect the item properties instead.
    ''' </summary>
    Public Async Function GetEmailData() As Task

        ' The flag is set only at the very end. A second call made while the first is still
        ' awaiting passes this check and repeats the lookups. A call made after a proxy has thrown
        ' also starts over.
        If Me.EmailDataLoaded Then
            Return
        End If

        ' Both proxies are reused for all six references within one call.
        Dim contactActivityProxy As New ContactActivityProxy
        Dim contactActivityItemproxy As New ContactActivityItemProxy

        ' A reference with no value leaves NoticeContactActivityItem untouched, so any value
        ' assigned earlier stays in place.
        If Me.CardTransactionNoticeEmail.HasValue Then
            Dim contactActivityItemResponse = Await contactActivityItemproxy.ContactActivityItemLookupItemAsync(Me.CardTransactionNoticeEmail.Value, False)


            If contactActivityItemResponse.Success Then

                ' The item view model is assigned before the activity lookup. If that second
                ' lookup is unsuccessful, the item remains set with no LKContactActivityViewModel.
                Me.NoticeContactActivityItem = New LKContactActivityItemViewModel With {
                    .LKContactActivityItemModel = contactActivityItemResponse.Model
                }

                ' The parent activity id comes from the item just loaded, so this lookup can only
                ' run after the item lookup has succeeded.
                Dim contactActivityResponse = Await contactActivityProxy.ContactActivityLookupItemAsync(Me.NoticeContactActivityItem.ContactActivity, False)


                If contactActivityResponse.Success Then

                    Me.NoticeContactActivityItem.LKContactActivityViewModel =
                    New LKContactActivityViewModel With {
                        .LKContactActivityModel = contactActivityResponse.Model
                    }

                End If

            End If


        End If


        ' The failure and success blocks below repeat the notice steps exactly, each writing only
        ' its own item property.
        If Me.CardTransaction1FailedEmail.HasValue Then
            Dim contactActivityItemResponse = Await contactActivityItemproxy.ContactActivityItemLookupItemAsync(Me.CardTransaction1FailedEmail.Value, False)

            If contactActivityItemResponse.Success Then

                Me.Fail1ContactActivityItem = New LKContactActivityItemViewModel With {
                .LKContactActivityItemModel = contactActivityItemResponse.Model
            }

                Dim contactActivityResponse = Await contactActivityProxy.ContactActivityLookupItemAsync(Me.Fail1ContactActivityItem.ContactActivity, False)

                If contactActivityResponse.Success Then

                    Me.Fail1ContactActivityItem.LKContactActivityViewModel =
                    New LKContactActivityViewModel With {
                        .LKContactActivityModel = contactActivityResponse.Model
                    }


                End If

            End If

        End If


        If Me.CardTransaction2FailedEmail.HasValue Then
            Dim contactActivityItemResponse = Await contactActivityItemproxy.ContactActivityItemLookupItemAsync(Me.CardTransaction2FailedEmail.Value, False)

            If contactActivityItemResponse.Success Then

                Me.Fail2ContactActivityItem = New LKContactActivityItemViewModel With {
                    .LKContactActivityItemModel = contactActivityItemResponse.Model
                }

                Dim contactActivityResponse = Await contactActivityProxy.ContactActivityLookupItemAsync(Me.Fail2ContactActivityItem.ContactActivity, False)


                If contactActivityResponse.Success Then

                    Me.Fail2ContactActivityItem.LKContactActivityViewModel =
                    New LKContactActivityViewModel With {
                        .LKContactActivityModel = contactActivityResponse.Model
                    }


                End If

            End If

        End If


        If Me.CardTransaction3FailedEmail.HasValue Then
            Dim contactActivityItemResponse = Await contactActivityItemproxy.ContactActivityItemLookupItemAsync(Me.CardTransaction3FailedEmail.Value, False)


            If contactActivityItemResponse.Success Then

                Me.Fail3ContactActivityItem = New LKContactActivityItemViewModel With {
                    .LKContactActivityItemModel = contactActivityItemResponse.Model
                }

                Dim contactActivityResponse = Await contactActivityProxy.ContactActivityLookupItemAsync(Me.Fail3ContactActivityItem.ContactActivity, False)

                If contactActivityResponse.Success Then

                    Me.Fail3ContactActivityItem.LKContactActivityViewModel =
                    New LKContactActivityViewModel With {
                        .LKContactActivityModel = contactActivityResponse.Model
                    }
                End If

            End If

        End If


        If Me.CardTransaction4FailedEmail.HasValue Then
            Dim contactActivityItemResponse = Await contactActivityItemproxy.ContactActivityItemLookupItemAsync(Me.CardTransaction4FailedEmail.Value, False)

            If contactActivityItemResponse.Success Then

                Me.Fail4ContactActivityItem = New LKContactActivityItemViewModel With {
                    .LKContactActivityItemModel = contactActivityItemResponse.Model
                }

                Dim contactActivityResponse = Await contactActivityProxy.ContactActivityLookupItemAsync(Me.Fail4ContactActivityItem.ContactActivity, False)

                If contactActivityResponse.Success Then

                    Me.Fail4ContactActivityItem.LKContactActivityViewModel =
                    New LKContactActivityViewModel With {
                        .LKContactActivityModel = contactActivityResponse.Model
                    }
                End If


            End If

        End If


        If Me.CardTransactionSuccessEmail.HasValue Then
            Dim contactActivityItemResponse = Await contactActivityItemproxy.ContactActivityItemLookupItemAsync(Me.CardTransactionSuccessEmail.Value, False)

            If contactActivityItemResponse.Success Then

                Me.SuccessContactActivityItem = New LKContactActivityItemViewModel With {
                    .LKContactActivityItemModel = contactActivityItemResponse.Model
                }

                Dim contactActivityResponse = Await contactActivityProxy.ContactActivityLookupItemAsync(Me.SuccessContactActivityItem.ContactActivity, False)

                If contactActivityResponse.Success Then

                    Me.SuccessContactActivityItem.LKContactActivityViewModel =
                    New LKContactActivityViewModel With {
                        .LKContactActivityModel = contactActivityResponse.Model
                    }


                End If

            End If

        End If

        ' Reached even when some lookups were unsuccessful. Later calls then return at once, so
        ' those references are not retried while the flag stays True.
        Me.EmailDataLoaded = True

    End Function
End Class
