' Builds the issue statistics shown as charts, and loads the known-issue list and the get-started
' library, for this collection of issue view models. Each of these is computed once and then
' cached. CalculatedStatisticsAsync filters VmList to the selected or custom date range. It then
' tallies issues per person, area and classification, builds per-classification person series,
' daily counts and average ratings of closed issues, and raises change notifications for every
' rebuilt list. StatisticsCalculated, KnownIssuesLoaded and a non-Nothing
' LibraryGetStartedViewModel act as load-once guards, and the small refresh wrappers route page
' and date-range actions to these loaders.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection

    Private Async Function CalculatedStatisticsAsync() As Task
        If StatisticsCalculated Then Exit Function

        ' Every output list is replaced with a new instance rather than cleared, which is why each
        ' one is announced again through RaisePropertyChanged at the end.
        NoOfIssuesByUser = New List(Of ChartStringValuePair)
        NoOfIssuesByArea = New List(Of ChartStringValuePair)
        NoOfIssuesByClassification = New List(Of ChartStringValuePair)
        RatingByUser = New List(Of ChartStringValuePair)
        Dim AveCntDict As New Dictionary(Of String, AveCntStruct)
        UserByCategoryList = New Dictionary(Of String, SeriesViewModel)
        NoRatingsMessageVisible = True
        ' UniqueNames and UniqueNos span all of VmList, not just the filtered period, so the
        ' per-classification series later list people with no issue in that period at a count of
        ' zero; both are deferred queries and run again each time they are enumerated.
        Dim UniqueNames = (From m In VmList Select m.RaisedByName).Distinct
        Dim UniqueNos = (From m In VmList Select m.RaisedByZendevioID).Distinct
        Dim UniqueNamesWithGuid As New List(Of KeyValuePair(Of String, Guid))

        ' In this mode, person names come from a contact lookup by RaisedByZendevioID instead of
        ' RaisedByName.
        Dim IsTempStatisticsViewModel As Boolean = XperiosViewModel.CurrentCustomerModel.CustomerNo = 100001 AndAlso OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager
        ' VmList must hold at least one issue, since ElementAt(0) on an empty sequence throws;
        ' this earliest issue date survives as FirstDate only when no custom range is set and
        ' SelectedStatsPeriod.Key matches none of the cases below.
        FirstDate = VmList.OrderBy(Function(m) m.IssueDateTime).ElementAt(0).IssueDateTime.Date

        Dim filterissues As IEnumerable(Of IssueViewModel)
        If CustomDateRange_Checked Then
            FirstDate = CustomDateRangeStart
            filterissues = VmList.Where(Function(m) m.IssueDateTime >= CustomDateRangeStart AndAlso m.IssueDateTime <= CustomDateRangeEnd)
        Else
            Dim DefaultStatsPeriod = SelectedStatsPeriodList(0)
            ' Key is a period length in days; 60, 90, 183 and 365 become calendar months or a
            ' year, so 183 means six months back rather than exactly 183 days.
            Select Case SelectedStatsPeriod.Key
                Case 7
                    FirstDate = DateTime.Now.AddDays(-7).Date
                Case 14
                    FirstDate = DateTime.Now.AddDays(-14).Date
                Case 30
                    FirstDate = DateTime.Now.AddDays(-30).Date
                Case 60
                    FirstDate = DateTime.Now.AddMonths(-2).Date
                Case 90
                    FirstDate = DateTime.Now.AddMonths(-3).Date
                Case 183
                    FirstDate = DateTime.Now.AddMonths(-6).Date
                Case 365
                    FirstDate = DateTime.Now.AddYears(-1).Date
            End Select
            filterissues = VmList.Where(Function(m) m.IssueDateTime >= FirstDate)
        End If

        If IsTempStatisticsViewModel Then
            ' Each distinct ID is looked up with its own ContactProxy, one awaited call after
            ' another; an ID whose lookup fails gets no entry in UniqueNamesWithGuid.
            For Each id In UniqueNos
                If id.HasValue Then
                    Using cproxy As New ContactProxy
                        Dim cresponse = Await cproxy.GetContactModelAsync(id.Value)
                        If cresponse.Success Then
                            Dim kv As New KeyValuePair(Of String, Guid)(cresponse.Model.ContactName, id.Value)
                            UniqueNamesWithGuid.Add(kv)
                        End If
                    End Using
                End If
            Next

            filterissues = filterissues.Where(Function(m) m.IssueDateTime >= FirstDate)
        End If

        For Each item In filterissues
            Dim CountItem = (From m In NoOfIssuesByUser Where m.Label = item.RaisedByName).FirstOrDefault
            Dim personname As String = item.RaisedByName
            If IsTempStatisticsViewModel Then
                ' FirstOrDefault on KeyValuePair yields a default pair when the ID has no
                ' looked-up name, making personname Nothing; such issues are still counted here
                ' under a Nothing label but are kept out of the ratings by the check on the
                ' closed-status branch.
                personname = (From m In UniqueNamesWithGuid Where m.Value = item.RaisedByZendevioID).FirstOrDefault.Key
                CountItem = (From m In NoOfIssuesByUser Where m.Label = personname).FirstOrDefault
            End If

            If CountItem Is Nothing Then
                NoOfIssuesByUser.Add(New ChartStringValuePair With {
                                     .Label = personname,
                                     .Value = 1
                                     })
            Else
                CountItem.Value += 1
            End If

            Dim CountFromArea = (From m In NoOfIssuesByArea Where m.Label = item.IssueArea_DisplayName).FirstOrDefault
            If CountFromArea Is Nothing Then
                NoOfIssuesByArea.Add(New ChartStringValuePair With {
                                     .Label = item.IssueArea_DisplayName,
                                     .Value = 1
                                     })
            Else
                CountFromArea.Value += 1
            End If
            ' Unclassified issues share the "Not Classified" label, which is also the key of their
            ' per-person series below.
            Dim ClassificationName = If(item.IssueClassification.HasValue, item.IssueClassification_DisplayName, "Not Classified")
            Dim CountClassification = (From m In NoOfIssuesByClassification Where m.Label = ClassificationName).FirstOrDefault
            If CountClassification Is Nothing Then
                NoOfIssuesByClassification.Add(New ChartStringValuePair With {
                                               .Label = ClassificationName,
                                               .Value = 1
                                               })
            Else
                CountClassification.Value += 1
            End If


            Dim ucbcount As SeriesViewModel
            ' One column series per classification; on first sight of a classification it is
            ' seeded with a zero entry for every known person, so all series carry the same labels
            ' in the same order.
            If UserByCategoryList.ContainsKey(ClassificationName) Then
                ucbcount = UserByCategoryList(ClassificationName)
            Else
                Dim userbycategory As New ObservableCollection(Of UserByClassification)
                If IsTempStatisticsViewModel Then
                    For Each n In UniqueNamesWithGuid
                        userbycategory.Add(New UserByClassification With {
                                        .Label = n.Key,
                                           .Value = 0
                                        })
                    Next
                Else
                    For Each n In UniqueNames
                        userbycategory.Add(New UserByClassification With {
                                        .Label = n,
                                           .Value = 0
                                        })
                    Next
                End If

                ucbcount = New SeriesViewModel With {
                    .Source = userbycategory,
                    .Type = TortenixCoreEnums.SeriesType.ColumnSeries,
                    .Title = ClassificationName,
                    .XPath = "Label",
                    .YPath = "Value"
                }
                UserByCategoryList.Add(ClassificationName, ucbcount)
            End If
            ' Only seeded labels are counted, so a Nothing person name from a failed contact
            ' lookup is never matched and adds nothing here.
            Dim userbycategorycount = (From m In CType(ucbcount.Source, ObservableCollection(Of UserByClassification)) Where m.Label = personname).FirstOrDefault
            If userbycategorycount IsNot Nothing Then userbycategorycount.Value += 1

            ' Only closed issues (status "C") with a known person feed the ratings; for ratings 4
            ' and 5 the entry ends with Cnt 2 and Total 9, giving an average of 4.5 below.
            If item.IssueStatus = "C" AndAlso personname IsNot Nothing Then
                If AveCntDict.ContainsKey(personname) Then
                    ' The entry is read, updated and stored back; if AveCntStruct is a structure,
                    ' tKvp is a copy and changes to it would be lost without the store.
                    Dim tKvp As AveCntStruct = AveCntDict(personname)
                    tKvp.Cnt += 1
                    tKvp.Total += item.Rating
                    AveCntDict(personname) = tKvp
                Else
                    AveCntDict.Add(personname, New AveCntStruct With {.Cnt = 1, .Total = item.Rating})
                End If
            End If
        Next

        NoOfIssuesByDate = New List(Of IssueDay)
        NoOfResolvedIssuesByDate = New List(Of IssueDay)
        NoOfUnResolvedIssuesByDate = New List(Of IssueDay)
        ' Every FirstDate value and both range ends are truncated with .Date, so the span is a
        ' whole number of days and Math.Ceiling changes nothing; the loop is inclusive, so a 7-day
        ' period starting a week ago yields 8 daily buckets ending today.
        Dim DateDiff = If(Not CustomDateRange_Checked, DateTime.Now.Date - FirstDate, CustomDateRangeEnd.Date - CustomDateRangeStart.Date)
        For i = 0 To Math.Ceiling(DateDiff.TotalDays)
            Dim IssueDate = FirstDate.AddDays(i).Date

            ' Each day runs three passes over the deferred filterissues query, so the cost grows
            ' with days times issues; the resolved and unresolved counts split on the same "C"
            ' status and add up to the day's total.
            NoOfIssuesByDate.Add(New IssueDay With {
                .IssueDate = IssueDate,
                .IssueCount = (From m In filterissues Where m.IssueDateTime.Date = IssueDate).Count
            })
            NoOfResolvedIssuesByDate.Add(New IssueDay With {
                .IssueDate = IssueDate,
                .IssueCount = (From m In filterissues Where m.IssueDateTime.Date = IssueDate AndAlso m.IssueStatus = "C").Count
            })
            NoOfUnResolvedIssuesByDate.Add(New IssueDay With {
                .IssueDate = IssueDate,
                .IssueCount = (From m In filterissues Where m.IssueDateTime.Date = IssueDate AndAlso m.IssueStatus <> "C").Count
            })
        Next

        For Each vm In AveCntDict
            RatingByUser.Add(New ChartStringValuePair With {
                             .Label = vm.Key,
                             .Value = CType(vm.Value.Total / vm.Value.Cnt, Decimal)
                             })
        Next

        ' The no-ratings message made visible at the start is hidden only when at least one closed
        ' issue had a person to rate.
        If AveCntDict.Count > 0 Then
            NoRatingsMessageVisible = False
        End If

        RaisePropertyChanged("NoOfIssuesByUser")
        RaisePropertyChanged("NoOfIssuesByClassification")
        RaisePropertyChanged("RatingByUser")
        RaisePropertyChanged("UserByCategorySeriesSource")
        RaisePropertyChanged("UserByCategoryList")
        RaisePropertyChanged("NoOfIssuesByArea")
        RaisePropertyChanged("NoOfIssuesByDate")
        RaisePropertyChanged("NoOfResolvedIssuesByDate")
        RaisePropertyChanged("NoOfUnResolvedIssuesByDate")

        ' Set only after all lists are built, so an exception part-way leaves the flag False and
        ' the next call starts over.
        StatisticsCalculated = True
    End Function

    Private Async Function LoadKnownIssuesAsync() As Task
        If KnownIssuesLoaded Then Exit Function
        ' The lookup filter asks for known issues created within the last month or whose status is
        ' not 'R'.
        Dim response = Await New IssueKnownProxy(True, False).IssueKnownLookupAsync("DateCreated>Date('now','-1 month') or Status<>'R'")

        If Not response.Success Then
            ' The flag below is set after a failure too, so a failed lookup is not retried by
            ' later calls.
            DisplayErrorMessage("Get Known Issues", response.ErrorContext, True, Nothing)
        Else

            For Each model In response.ModelList
                ' Models are appended without clearing the list; the KnownIssuesLoaded guard is
                ' what keeps repeated calls from adding duplicates.
                LKIssueKnownViewModelList.Add(New LKIssueKnownViewModel With {.LKIssueKnownModel = model})
            Next
        End If
        RaisePropertyChanged("LKIssueKnownViewModelList")
        If LKIssueKnownViewModelList.Count > 0 Then
            ' The first entry is preselected when any were loaded; with none, the current
            ' selection is left unchanged.
            SelectedLKIssueKnownViewModel = LKIssueKnownViewModelList(0)
        End If
        KnownIssuesLoaded = True
    End Function

    ' The option pages and the custom date range call these to (re)load what each page shows.
    Private Async Function RefreshServiceHealth() As Task
        Await LoadKnownIssuesAsync()
    End Function

    Private Async Function RefreshServiceStatistics() As Task
        Await CalculatedStatisticsAsync()
    End Function

    Private Async Function GetStarted_Refresh() As Task
        Await LoadLibraryAsync()
    End Function

    Private Async Function IssueDetailRefresh(IssueID As Guid) As Task
        ' An ID not found in VmList leaves nothing to refresh, so the call does nothing.
        Dim IssueVM As IssueViewModel = VmList.Where(Function(m) m.IssueID = IssueID).FirstOrDefault
        If IssueVM IsNot Nothing Then Await IssueVM.LoadIssueEventsAsync()
    End Function

    Private Async Function RunCustomDateRange() As Task
        ' Relies on StatisticsCalculated being False; once statistics exist, the guard in
        ' CalculatedStatisticsAsync returns without rebuilding.
        Await CalculatedStatisticsAsync()
    End Function

    Private Async Function RunRemoveCustomDateRange() As Task
        ' Clearing the flag is what makes the call rebuild the statistics from the current
        ' settings instead of returning at once.
        StatisticsCalculated = False
        Await CalculatedStatisticsAsync()
    End Function

    Private Async Function LoadLibraryAsync() As Task
        ' A non-Nothing LibraryGetStartedViewModel is the loaded marker; it is assigned before the
        ' await, so a second call during loading also returns early.
        If LibraryGetStartedViewModel IsNot Nothing Then Exit Function

        LibraryGetStartedViewModel = New LibraryViewModel With {
            .TrainingContent = True,
            .TabFilter = "XperiosGetStarted"}
        Await LibraryGetStartedViewModel.LoadLibraryItemsAsync

        ' MinimalDisplay is set only after the library items have finished loading.
        LibraryGetStartedViewModel.MinimalDisplay = True
    End Function

End Class
