' Event record card view model that keeps the event's picture in blob storage and charts its
' delegates. After a save, AfterUpdateUserCode runs the delegate save, the picture upload or
' delete, and the appointment step in a chain that stops at the first failed reply. GetMediaData
' and UpdateMediaData both address the picture by the current customer's number, the "Media/Event"
' folder and the event ID, so each reads what the other writes. CalculateStatisticsAsync loads any
' unloaded delegates, then rebuilds the income and attendee chart data from scratch.
Imports System.Threading.Tasks
Imports System.Collections.Generic
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Interfaces
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.Models.Interfaces
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.ViewModels.EventViewModel
Imports Tortenix.ViewModels.EventViewModel.TabIndexEnum

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region "Enumerations"
    ''' <summary>
    ''' With no explicit values, the members take 0 to 5 in the order declared.
    ''' </summary>
    Public Enum TabIndexEnum
        tabDetail
        tabDelegates
        tabInstructions
        tabEvidenceRequirement
        tabCatalogue
        tabStatistics
    End Enum

    Public Enum vmEventListLookupEnum
        VenueRoom = 0
        DiscountCode = 1
        LeaveReason = 2
    End Enum

#End Region

#Region "Database CRUD Override"
    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)

        Dim mServerReply As ServerReplyContext = Await MyBase.AfterUpdateUserCode()
        ' When the base save succeeded and a delegate collection exists, its save result
        ' replaces the base reply, so the steps below depend on both saves.
        If mServerReply.Success AndAlso Me.EventDelegateViewModelCollection IsNot Nothing Then mServerReply = Await Me.EventDelegateViewModelCollection.UpdateDelegatesAsync()
        ' Each later step runs only while the reply so far reports success. The reply returned is
        ' the first failing step's reply, or the last step's reply when every step succeeds.
        If mServerReply.Success Then mServerReply = Await UpdateMediaData() 'update media data after updating
        If mServerReply.Success Then mServerReply = Await UpdateAppointmentDate()
        Return mServerReply

    End Function


#End Region


#Region "Media Data"
    Private Async Function GetMediaData() As Task

        If Me.ImageExists Then
            Dim AzureBlobManager As New AzureBlobManagerProxy
            Dim mServerReply As ServerObjectReplyContext(Of Byte())
            mServerReply = Await AzureBlobManager.ReadByteArrayAsync(AzureStoreAccountEnum.TortenixSubscriberContent,
                                                                        EnsembleViewModel.CurrentCustomer.CustomerNo,
                                                                        "Media/Event",
                                                                        Me.ID.ToString)
            ' On failure the previous MediaData is left in place and the error is shown. The flags
            ' below are still reset.
            If mServerReply.Success Then
                Me.MediaData = mServerReply.ReplyObject
            Else
                DisplayErrorMessage("Get Media Data", mServerReply.ErrorContext, Nothing)
            End If
        Else
            Me.MediaData = Nothing
        End If

        ' Loading the picture sets MediaData, so the change flags are cleared after either branch.
        ' Without this, opening a record would leave it marked as modified and changed media.
        Me.MediaHasChanged = False
        Me.ItemModel.AcceptAllChanges()
        Me.Modified = False

    End Function

    ''' <summary>
    ''' The step after a saved event for its appointment date. V5 keeps no appointment for an
    ''' event apart from the event's own dates, so there is nothing to update and the step
    ''' succeeds.
    ''' </summary>
    Private Function UpdateAppointmentDate() As Task(Of ServerReplyContext)
        Return Task.FromResult(New ServerReplyContext)
    End Function

    Private Async Function UpdateMediaData() As Task(Of ServerReplyContext)

        Dim mServerReply As New ServerReplyContext
        ' When the picture is unchanged, no storage call is made and the new default reply is
        ' returned as is.
        If Me.MediaHasChanged Then
            Dim AzureBlobManager As New AzureBlobManagerProxy
            ' A cleared picture deletes the blob. Otherwise the bytes and content type overwrite
            ' any blob at the same path that GetMediaData reads.
            If Me.MediaData Is Nothing Then
                mServerReply = Await AzureBlobManager.DeleteBlobAsync(AzureStoreAccountEnum.TortenixSubscriberContent,
                                                                              EnsembleViewModel.CurrentCustomer.CustomerNo,
                                                                              "Media/Event",
                                                                              Me.ID.ToString)

            Else
                mServerReply = Await AzureBlobManager.SaveByteArrayAsync(AzureStoreAccountEnum.TortenixSubscriberContent,
                                                                     EnsembleViewModel.CurrentCustomer.CustomerNo,
                                                                     "Media/Event",
                                                                     Me.ID.ToString,
                                                                     Me.MediaData,
                                                                     Me.ContentType,
                                                                     BlobCreateOptionEnum.ReplaceIfExists)
            End If

        End If

        Return mServerReply

    End Function

#End Region

    Public Async Function CalculateStatisticsAsync() As Task

        ' Status, GoodsValue and the discount fields come from each delegate's item, so any
        ' delegate that is not yet loaded is fetched first.
        For Each EventDelegate As EventDelegateViewModel In Me.EventDelegateViewModelCollection.vmList

            If EventDelegate.ItemModelBase Is Nothing Then
                Await EventDelegate.GetItem()
            End If

        Next

        'code to calculate delegate status
        'Group the delegates by status
        If Me.IncomeAnalysisData Is Nothing Then
            Me.IncomeAnalysisData = New ChartDataViewModel
        End If

        If Me.DelegateAnalysisData Is Nothing Then
            Me.DelegateAnalysisData = New ChartDataViewModel
        End If

        ' New lists are assigned on every call, so totals start from zero rather than adding to a
        ' previous run.
        Me.IncomeAnalysisData.ChartCollection = New List(Of ChartStringValuePair)
        Me.DelegateAnalysisData.ChartCollection = New List(Of ChartStringValuePair)

        ' If anything throws during aggregation, the loop stops. The entries gathered so far are
        ' still labelled and shown below.
        Try

            Dim d_income As ChartStringValuePair
            Dim d_full_price As ChartStringValuePair
            Dim d_discount_code As ChartStringValuePair

            For Each EventDelegate As EventDelegateViewModel In Me.EventDelegateViewModelCollection.vmList

                'Check if includes delegate status or then exit
                Dim mStatus As String = EventDelegate.Status

                ' Delegates with any other status add to neither chart.
                Select Case mStatus
                    Case "E", "A", "O" 'Attended, Leave with Evidence, Leave without Evidence

                        'Calculate Income. 
                        'One for the Net Revenue
                        'Another for each discount code revenue. 
                        If EventDelegate.GoodsValue <> 0 Then
                            ' Entries are found by their raw label. ChartStringValuePair is a
                            ' reference type (it is tested with Is Nothing), so adding to Value
                            ' updates the entry already in the list. A zero GoodsValue adds no
                            ' entry at all.
                            d_income = Me.IncomeAnalysisData.ChartCollection.Where(
                                Function(x) x.Label = "Nett Revenue").FirstOrDefault
                            If d_income Is Nothing Then
                                Me.IncomeAnalysisData.ChartCollection.Add(
                                    New ChartStringValuePair With {
                                        .Label = "Nett Revenue",
                                        .Value = EventDelegate.GoodsValue
                                        })
                            Else
                                With d_income
                                    .Value += EventDelegate.GoodsValue
                                End With
                            End If
                        End If

                        ' The income chart gets one entry per discount description, totalling
                        ' DiscountCodeAmt. For example, one delegate with GoodsValue 100 and no
                        ' discount plus another with GoodsValue 80 and discount "Early" amount 20
                        ' give "Nett Revenue" 180 and "Early" 20.
                        If EventDelegate.DiscountCodeAmt <> 0 Then
                            d_discount_code = Me.IncomeAnalysisData.ChartCollection.Where(
                                    Function(x) x.Label = EventDelegate.DiscountCodeID_DiscountCodeDsc).FirstOrDefault
                            If d_discount_code Is Nothing Then
                                Me.IncomeAnalysisData.ChartCollection.Add(
                                    New ChartStringValuePair With {
                                            .Label = EventDelegate.DiscountCodeID_DiscountCodeDsc,
                                            .Value = EventDelegate.DiscountCodeAmt
                                            })
                            Else
                                With d_discount_code
                                    .Value += EventDelegate.DiscountCodeAmt
                                End With


                            End If
                        End If

                        ' The attendee chart counts one per delegate: under "Full Price" when
                        ' there is no discount ID, otherwise under the discount description. The
                        ' example above gives "Full Price" 1 and "Early" 1.
                        If Not EventDelegate.DiscountCodeID.HasValue Then
                            d_full_price = Me.DelegateAnalysisData.ChartCollection.Where(
                                    Function(x) x.Label = "Full Price").FirstOrDefault
                            If d_full_price Is Nothing Then
                                Me.DelegateAnalysisData.ChartCollection.Add(
                                    New ChartStringValuePair With {
                                            .Label = "Full Price",
                                            .Value = 1
                                            })
                            Else
                                With d_full_price
                                    .Value += 1
                                End With


                            End If
                        Else
                            d_discount_code = Me.DelegateAnalysisData.ChartCollection.Where(
                                    Function(x) x.Label = EventDelegate.DiscountCodeID_DiscountCodeDsc).FirstOrDefault

                            If d_discount_code Is Nothing Then
                                Me.DelegateAnalysisData.ChartCollection.Add(
                                    New ChartStringValuePair With {
                                            .Label = EventDelegate.DiscountCodeID_DiscountCodeDsc,
                                            .Value = 1
                                            })
                            Else
                                With d_discount_code
                                    .Value += 1
                                End With


                            End If

                        End If

                    Case Else

                End Select

            Next

        Catch ex As Exception

        End Try


        ' Labels are rewritten only after all aggregation, because the lookups above match on the
        ' plain labels. Using the example, "Nett Revenue" becomes 180 in the current culture's
        ' currency format, followed by " - Nett Revenue".
        For Each IncomeStatistic As ChartStringValuePair In Me.IncomeAnalysisData.ChartCollection
            IncomeStatistic.Label = String.Format("{0:C} - {1}", IncomeStatistic.Value, IncomeStatistic.Label)
        Next

        For Each Statistic As ChartStringValuePair In Me.DelegateAnalysisData.ChartCollection
            ' Using the example, this gives "1 Attendees - Full Price".
            Statistic.Label = String.Format("{0} Attendees - {1}", Statistic.Value, Statistic.Label)
        Next

        ' The lists were filled and relabelled after being assigned, so a change notice is raised
        ' for each chart to make bindings re-read them.
        Me.DelegateAnalysisData.RaisePropertyChanged("ChartCollection")
        Me.IncomeAnalysisData.RaisePropertyChanged("ChartCollection")
        ' The income chart is the one left visible after a recalculation.
        Me.ShowDelegateAnalysisChart = False
        Me.ShowIncomeAnalysisChart = True

    End Function

End Class
