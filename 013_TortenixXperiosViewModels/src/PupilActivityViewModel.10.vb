' Loads nine server lookup lists (activity, subsidy, leave reason, discount code, bursary, VAT
' code, interest source, form and service type) into this view model, one after another. Each list
' is fetched through its proxy with an empty string argument, and each returned model is wrapped
' in a matching lookup view model and stored in the matching LK property. A reply without Success
' stores an empty list instead. After each assignment, property-changed is raised for the matching
' Available list and for the display names tied to that lookup. The fetches are awaited in
' sequence, so each lookup is published before the next request starts.
Imports System.Text.Json.Serialization
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel

    ''' <summary>
    ''' Only True is ever returned, and only after all nine lookups finish. An unsuccessful reply is
    ''' not reported through the result; it shows up only as an empty list. Exceptions reach the
    ''' caller instead of producing False.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The Catch rethrows with a bare Throw, so the original stack trace is kept. An exception
        ' from any proxy stops the remaining fetches. Lookups assigned before the failure keep
        ' their new lists, and later ones keep whatever they held before the call.
        Try

            'Fetch Activity Lookup
            Dim xActivityModelReply As ServerLKModelListReplyContext(Of LKActivityModel) = Await New ActivityProxy().ActivityLookupAsync("").ConfigureAwait(False)

            ' The wrappers are collected in a local list and assigned in one step, so anything
            ' reading ActivityLK never sees a half-filled list.
            Dim vModels As New List(Of LKActivityViewModel)
            ' ModelList is read only when Success is true.
            If xActivityModelReply.Success Then
                For Each xModel As LKActivityModel In xActivityModelReply.ModelList
                    ' Models are wrapped one for one and in reply order; for example, a reply with
                    ' three models yields three view models in the same order.
                    vModels.Add(New LKActivityViewModel With {.LKActivityModel = xModel})
                Next
                ActivityLK = vModels
            Else
                ' A failed reply leaves an empty list rather than Nothing, so ActivityLK is
                ' non-Nothing after this step on both branches.
                ActivityLK = New List(Of LKActivityViewModel)
            End If
            ' Because of ConfigureAwait(False), these notifications may be raised on a thread
            ' other than the one that called the method.
            RaisePropertyChanged(NameOf(AvailableActivityLK))
            RaisePropertyChanged("Activity_DisplayName")
            RaisePropertyChanged("Activity_DisplayName")

            'Fetch Subsidy Lookup
            Dim xSubsidyModelReply As ServerLKModelListReplyContext(Of LKSubsidyModel) = Await New SubsidyProxy().SubsidyLookupAsync("").ConfigureAwait(False)

            Dim vSubsidyModels As New List(Of LKSubsidyViewModel)
            If xSubsidyModelReply.Success Then
                For Each xModel As LKSubsidyModel In xSubsidyModelReply.ModelList
                    vSubsidyModels.Add(New LKSubsidyViewModel With {.LKSubsidyModel = xModel})
                Next
                SubsidyLK = vSubsidyModels
            Else
                SubsidyLK = New List(Of LKSubsidyViewModel)
            End If
            ' The subsidy list is published before its notifications, so listeners that re-read
            ' AvailableSubsidyLK get the new list.
            RaisePropertyChanged(NameOf(AvailableSubsidyLK))
            RaisePropertyChanged("Subsidy_DisplayName")
            RaisePropertyChanged("Subsidy_DisplayName")

            'Fetch LeaveReason Lookup
            Dim xLeaveReasonModelReply As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await New LeaveReasonProxy().LeaveReasonLookupAsync("").ConfigureAwait(False)

            Dim vLeaveReasonModels As New List(Of LKLeaveReasonViewModel)
            If xLeaveReasonModelReply.Success Then
                For Each xModel As LKLeaveReasonModel In xLeaveReasonModelReply.ModelList
                    vLeaveReasonModels.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = xModel})
                Next
                LeaveReasonLK = vLeaveReasonModels
            Else
                LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            End If
            ' As with the earlier lookups, the Available list and the leave reason display name
            ' are notified only after LeaveReasonLK is replaced.
            RaisePropertyChanged(NameOf(AvailableLeaveReasonLK))
            RaisePropertyChanged("LeaveReason_DisplayName")
            RaisePropertyChanged("LeaveReason_DisplayName")

            'Fetch DiscountCode Lookup
            Dim xDiscountCodeModelReply As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await New DiscountCodeProxy().DiscountCodeLookupAsync("").ConfigureAwait(False)

            Dim vDiscountCodeModels As New List(Of LKDiscountCodeViewModel)
            If xDiscountCodeModelReply.Success Then
                For Each xModel As LKDiscountCodeModel In xDiscountCodeModelReply.ModelList
                    vDiscountCodeModels.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = xModel})
                Next
                DiscountCodeLK = vDiscountCodeModels
            Else
                DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableDiscountCodeLK))
            RaisePropertyChanged("DiscountCode_DisplayName")
            ' Replacing DiscountCodeLK notifies two display names, DiscountCode_DisplayName and
            ' DiscountCodeID_DisplayName.
            RaisePropertyChanged("DiscountCodeID_DisplayName")

            'Fetch Bursary Lookup
            Dim xBursaryModelReply As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New BursaryProxy().BursaryLookupAsync("").ConfigureAwait(False)

            Dim vBursaryModels As New List(Of LKBursaryViewModel)
            If xBursaryModelReply.Success Then
                For Each xModel As LKBursaryModel In xBursaryModelReply.ModelList
                    vBursaryModels.Add(New LKBursaryViewModel With {.LKBursaryModel = xModel})
                Next
                BursaryLK = vBursaryModels
            Else
                BursaryLK = New List(Of LKBursaryViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableBursaryLK))
            RaisePropertyChanged("Bursary_DisplayName")
            ' One bursary lookup drives three display names: Bursary_DisplayName,
            ' Bursary1_DisplayName and Bursary2_DisplayName. All three are notified together.
            RaisePropertyChanged("Bursary1_DisplayName")
            RaisePropertyChanged("Bursary2_DisplayName")

            'Fetch VATCode Lookup
            Dim xVATCodeModelReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy().VATCodeLookupAsync("").ConfigureAwait(False)

            Dim vVATCodeModels As New List(Of LKVATCodeViewModel)
            If xVATCodeModelReply.Success Then
                For Each xModel As LKVATCodeModel In xVATCodeModelReply.ModelList
                    vVATCodeModels.Add(New LKVATCodeViewModel With {.LKVATCodeModel = xModel})
                Next
                VATCodeLK = vVATCodeModels
            Else
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            ' The VAT code list follows the same pattern: build, assign, then notify the Available
            ' list and its display name.
            RaisePropertyChanged(NameOf(AvailableVATCodeLK))
            RaisePropertyChanged("VATCode_DisplayName")
            RaisePropertyChanged("VATCode_DisplayName")

            'Fetch InterestSource Lookup
            Dim xInterestSourceModelReply As ServerLKModelListReplyContext(Of LKInterestSourceModel) = Await New InterestSourceProxy().InterestSourceLookupAsync("").ConfigureAwait(False)

            Dim vInterestSourceModels As New List(Of LKInterestSourceViewModel)
            If xInterestSourceModelReply.Success Then
                For Each xModel As LKInterestSourceModel In xInterestSourceModelReply.ModelList
                    vInterestSourceModels.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = xModel})
                Next
                InterestSourceLK = vInterestSourceModels
            Else
                InterestSourceLK = New List(Of LKInterestSourceViewModel)
            End If
            ' The interest source notifications come after InterestSourceLK is replaced, matching
            ' the earlier lookups.
            RaisePropertyChanged(NameOf(AvailableInterestSourceLK))
            RaisePropertyChanged("InterestSource_DisplayName")
            RaisePropertyChanged("InterestSource_DisplayName")

            'Fetch TortenixForm Lookup
            Dim xTortenixFormModelReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New TortenixFormProxy().TortenixFormLookupAsync("").ConfigureAwait(False)

            Dim vTortenixFormModels As New List(Of LKTortenixFormViewModel)
            If xTortenixFormModelReply.Success Then
                For Each xModel As LKTortenixFormModel In xTortenixFormModelReply.ModelList
                    vTortenixFormModels.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = xModel})
                Next
                TortenixFormLK = vTortenixFormModels
            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            ' The events are raised only after TortenixFormLK is replaced, so the available
            ' list and both form display names are recomputed against the new values.
            RaisePropertyChanged(NameOf(AvailableTortenixFormLK))
            RaisePropertyChanged("TortenixForm_DisplayName")
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")

            'Fetch ServiceType Lookup
            Dim xServiceTypeModelReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy().ServiceTypeLookupAsync("").ConfigureAwait(False)

            Dim vServiceTypeModels As New List(Of LKServiceTypeViewModel)
            If xServiceTypeModelReply.Success Then
                For Each xModel As LKServiceTypeModel In xServiceTypeModelReply.ModelList
                    vServiceTypeModels.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = xModel})
                Next
                ServiceTypeLK = vServiceTypeModels
            Else
                ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableServiceTypeLK))
            RaisePropertyChanged("ServiceType_DisplayName")
            ' AdditionalInformationForm_DisplayName is notified again here, after ServiceTypeLK is
            ' replaced. It is therefore refreshed after both the form lookup and the service type
            ' lookup.
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")

            ' This line is reached only when none of the nine awaited calls threw. Each LK
            ' property then holds either the wrapped server list or an empty list.
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
