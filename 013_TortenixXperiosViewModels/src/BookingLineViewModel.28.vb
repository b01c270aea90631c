' Loads ten reference lookup lists for a booking line view model, each from its own data proxy,
' and wraps every returned model in a matching lookup view model. The lookups are fetched one
' after another, each awaited before the next begins. A reply that is not successful leaves an
' empty list in place of the data, so bound controls see no choices rather than a null collection.
' After each list is assigned, change notifications for the related "Available" list and
' display-name properties prompt bound views to read them again. A LookupsLoaded flag stops repeat
' fetching, and LoadLookupsCompletedAsync runs on every call, whether or not anything was fetched.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class BookingLineViewModel

#Region "Common Life Cycle Functions"

    ''' <summary>
    ''' Fetches all ten lookups on the first call only and always returns True, so a caller cannot
    ''' tell a failed fetch from the return value. It can only tell by finding an empty lookup list.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Each lookup uses the same three locals: the proxy reply, the list of wrapped view models
        ' being built, and the loop item.
        Dim lk1_result As ServerLKModelListReplyContext(Of LKAcademicYearModel)
        Dim lk1_list As List(Of LKAcademicYearViewModel)
        Dim Item_lk1 As LKAcademicYearModel

        Dim lk2_result As ServerLKModelListReplyContext(Of LKActivityRateModel)
        Dim lk2_list As List(Of LKActivityRateViewModel)
        Dim Item_lk2 As LKActivityRateModel

        Dim lk3_result As ServerLKModelListReplyContext(Of LKBursaryModel)
        Dim lk3_list As List(Of LKBursaryViewModel)
        Dim Item_lk3 As LKBursaryModel

        Dim lk4_result As ServerLKModelListReplyContext(Of LKExamBoardCentreModel)
        Dim lk4_list As List(Of LKExamBoardCentreViewModel)
        Dim Item_lk4 As LKExamBoardCentreModel

        Dim lk5_result As ServerLKModelListReplyContext(Of LKExamBoardGradeModel)
        Dim lk5_list As List(Of LKExamBoardGradeViewModel)
        Dim Item_lk5 As LKExamBoardGradeModel

        Dim lk6_result As ServerLKModelListReplyContext(Of LKTortenixFormModel)
        Dim lk6_list As List(Of LKTortenixFormViewModel)
        Dim Item_lk6 As LKTortenixFormModel

        Dim lk7_result As ServerLKModelListReplyContext(Of LKResourceGroupModel)
        Dim lk7_list As List(Of LKResourceGroupViewModel)
        Dim Item_lk7 As LKResourceGroupModel

        Dim lk8_result As ServerLKModelListReplyContext(Of LKServiceTypeModel)
        Dim lk8_list As List(Of LKServiceTypeViewModel)
        Dim Item_lk8 As LKServiceTypeModel

        Dim lk9_result As ServerLKModelListReplyContext(Of LKSubjectModel)
        Dim lk9_list As List(Of LKSubjectViewModel)
        Dim Item_lk9 As LKSubjectModel

        Dim lk10_result As ServerLKModelListReplyContext(Of LKVATCodeModel)
        Dim lk10_list As List(Of LKVATCodeViewModel)
        Dim Item_lk10 As LKVATCodeModel

        ' The flag is set before the first await. A second call that arrives while the fetches are
        ' still pending sees True, skips every fetch, and goes straight on to
        ' LoadLookupsCompletedAsync. If a proxy call throws, the flag stays True, and later calls
        ' do not try the fetch again.
        If LookupsLoaded = False Then
            LookupsLoaded = True

            '---------------------------------------
            ' Perform Lookup Anonymous Proxy Calls
            '---------------------------------------

            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'AcademicYearLK

            lk1_result = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("").ConfigureAwait(False)

            ' The list is built fresh on each fetch and replaces the property as a whole, so no
            ' items from an earlier list are carried over. The awaited call above uses
            ' ConfigureAwait(False), so this code and the notifications that follow it may run on
            ' a thread-pool thread rather than the caller's context.
            lk1_list = New List(Of LKAcademicYearViewModel)

            ' Only a successful reply is read. On failure, ModelList is not touched, and the
            ' lookup becomes an empty list.
            If lk1_result.Success Then
                For Each Item_lk1 In lk1_result.ModelList
                    ' Each model is kept unchanged inside a lookup view model. With three academic
                    ' years in the reply, the list holds three wrappers in the order the server
                    ' sent them.
                    lk1_list.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Item_lk1})
                Next
                AcademicYearLK = lk1_list
            Else
                ' An empty list rather than Nothing lets bindings and filters that enumerate the
                ' lookup run without a null check.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If

            ' Property names are passed as string literals, so renaming the Available or
            ' display-name properties means changing these strings as well.
            RaisePropertyChanged("AvailableAcademicYearLK")

            ' The display name depends on the lookup list, so it is refreshed once the list is
            ' present.
            RaisePropertyChanged("AcademicYear_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'ActivityRateLK

            lk2_result = Await New ActivityRateProxy(UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)

            lk2_list = New List(Of LKActivityRateViewModel)

            ' The same pattern as the academic-year lookup: the list is read only on Success and
            ' is empty otherwise.
            If lk2_result.Success Then
                For Each Item_lk2 In lk2_result.ModelList
                    lk2_list.Add(New LKActivityRateViewModel With {.LKActivityRateModel = Item_lk2})
                Next
                ActivityRateLK = lk2_list
            Else
                ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If

            RaisePropertyChanged("AvailableActivityRateLK")

            ' Refreshes the activity-rate display name now that its source list is loaded.
            RaisePropertyChanged("ActivityRate_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'BursaryLK

            lk3_result = Await New BursaryProxy(UseMaster, False).BursaryLookupAsync("").ConfigureAwait(False)

            lk3_list = New List(Of LKBursaryViewModel)

            If lk3_result.Success Then
                For Each Item_lk3 In lk3_result.ModelList
                    lk3_list.Add(New LKBursaryViewModel With {.LKBursaryModel = Item_lk3})
                Next
                BursaryLK = lk3_list
            Else
                BursaryLK = New List(Of LKBursaryViewModel)
            End If

            ' A single bursary list serves two separate selections, so both display names below
            ' are refreshed from it.
            RaisePropertyChanged("AvailableBursaryLK")

            RaisePropertyChanged("Bursary1_DisplayName")

            ' Bursary2 uses the same list as Bursary1, so it needs no fetch of its own.
            RaisePropertyChanged("Bursary2_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'ExamBoardCentreLK

            lk4_result = Await New ExamBoardCentreProxy(UseMaster, False).ExamBoardCentreLookupAsync("").ConfigureAwait(False)

            lk4_list = New List(Of LKExamBoardCentreViewModel)

            ' A failure here leaves the exam centre lookup empty but does not stop the lookups
            ' that follow.
            If lk4_result.Success Then
                For Each Item_lk4 In lk4_result.ModelList
                    lk4_list.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = Item_lk4})
                Next
                ExamBoardCentreLK = lk4_list
            Else
                ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
            End If

            RaisePropertyChanged("AvailableExamBoardCentreLK")

            ' The exam centre display name is resolved against the exam board centre lookup,
            ' although the two names differ.
            RaisePropertyChanged("ExamCentre_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'ExamBoardGradeLK

            lk5_result = Await New ExamBoardGradeProxy(UseMaster, False).ExamBoardGradeLookupAsync("").ConfigureAwait(False)

            lk5_list = New List(Of LKExamBoardGradeViewModel)

            If lk5_result.Success Then
                For Each Item_lk5 In lk5_result.ModelList
                    lk5_list.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = Item_lk5})
                Next
                ExamBoardGradeLK = lk5_list
            Else
                ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
            End If

            RaisePropertyChanged("AvailableExamBoardGradeLK")

            ' Refreshes the grade display name now that its source list is loaded.
            RaisePropertyChanged("ExamBoardGrade_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'TortenixFormLK

            lk6_result = Await New TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync("").ConfigureAwait(False)

            lk6_list = New List(Of LKTortenixFormViewModel)

            If lk6_result.Success Then
                For Each Item_lk6 In lk6_result.ModelList
                    lk6_list.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = Item_lk6})
                Next
                TortenixFormLK = lk6_list
            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If

            RaisePropertyChanged("AvailableTortenixFormLK")

            ' The additional-information form display name is resolved against the form lookup
            ' loaded just above.
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'ResourceGroupLK

            lk7_result = Await New ResourceGroupProxy(UseMaster, False).ResourceGroupLookupAsync("").ConfigureAwait(False)

            lk7_list = New List(Of LKResourceGroupViewModel)

            ' The same success check applies. Each lookup succeeds or fails on its own, so any mix
            ' of filled and empty lists is possible.
            If lk7_result.Success Then
                For Each Item_lk7 In lk7_result.ModelList
                    lk7_list.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = Item_lk7})
                Next
                ResourceGroupLK = lk7_list
            Else
                ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If

            RaisePropertyChanged("AvailableResourceGroupLK")

            ' Refreshes the resource group display name from the list just assigned.
            RaisePropertyChanged("ResourceGroup_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'ServiceTypeLK

            lk8_result = Await New ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)

            lk8_list = New List(Of LKServiceTypeViewModel)

            If lk8_result.Success Then
                For Each Item_lk8 In lk8_result.ModelList
                    lk8_list.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = Item_lk8})
                Next
                ServiceTypeLK = lk8_list
            Else
                ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If

            RaisePropertyChanged("AvailableServiceTypeLK")

            ' Refreshes the service type display name from the list just assigned.
            RaisePropertyChanged("ServiceType_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'SubjectLK

            lk9_result = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)

            lk9_list = New List(Of LKSubjectViewModel)

            If lk9_result.Success Then
                For Each Item_lk9 In lk9_result.ModelList
                    lk9_list.Add(New LKSubjectViewModel With {.LKSubjectModel = Item_lk9})
                Next
                SubjectLK = lk9_list
            Else
                SubjectLK = New List(Of LKSubjectViewModel)
            End If

            RaisePropertyChanged("AvailableSubjectLK")

            ' Refreshes the subject display name from the list just assigned.
            RaisePropertyChanged("Subject_DisplayName")


            '##############################################################
            ' LOAD LK COLLECTION PROPERTY: 
            '##############################################################
            'VATCodeLK

            lk10_result = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)

            lk10_list = New List(Of LKVATCodeViewModel)

            ' The last lookup. Once this block ends, all ten lists are assigned, whether filled or
            ' empty.
            If lk10_result.Success Then
                For Each Item_lk10 In lk10_result.ModelList
                    lk10_list.Add(New LKVATCodeViewModel With {.LKVATCodeModel = Item_lk10})
                Next
                VATCodeLK = lk10_list
            Else
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If

            RaisePropertyChanged("AvailableVATCodeLK")

            ' The final notification inside the guarded block. On a call where the flag was
            ' already set, none of these notifications are raised.
            RaisePropertyChanged("VATCode_DisplayName")

        End If


        ' This runs on every call, including calls that skipped loading. It is awaited before True
        ' is returned, so callers resume only after it has completed.
        Await LoadLookupsCompletedAsync()

        ' The result is fixed at True and does not reflect whether any lookup reply succeeded.
        Return True
    End Function

#End Region

End Class
