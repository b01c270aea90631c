' Fills seven lookup lists (leave reasons, discount codes, bursaries, VAT codes, interest sources,
' forms and genders) for the pupil activity collection by asking a data proxy for each one. Each
' reply's models are wrapped in lookup view models and stored on the collection. Change
' notifications are then raised for the available-list and display-name properties that depend on
' that list. A LookupsLoaded flag makes the work happen once per instance.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

    ''' <summary>
    ''' Does nothing unless lookups are not yet loaded and the collection is not a dependency view
    ''' model. Each proxy call is awaited before the next one starts, so the seven lookups run one
    ''' after another in a fixed order, not in parallel.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean) Implements IPupilActivityViewModelCollection.LoadLookupsAsync

        ' LookupsLoaded is set only after all seven lookups finish. If an awaited call throws
        ' partway, the flag stays False and the next call reloads every list from the start.
        If (Me.LookupsLoaded = False AndAlso Me.IsDependancyViewModel = False) Then

            ' The same empty-string argument is passed to every lookup call in this method. A new
            ' proxy instance is created for each request.
            Dim leaveReasonReply = Await (New DataProxy.LeaveReasonProxy).LeaveReasonLookupAsync("")
            Dim leaveReasonLK As List(Of LKLeaveReasonViewModel)

            ' A failed reply stores an empty list instead of leaving the previous value. Bindings
            ' therefore always see a list, for example zero leave reasons when the call fails.
            If leaveReasonReply.Success Then
                leaveReasonLK = New List(Of LKLeaveReasonViewModel)
                For Each msLK In leaveReasonReply.ModelList
                    leaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = msLK})
                Next
                ' The list is built in a local variable and assigned in one step. Listeners
                ' notified below see it complete, not while it is still being filled.
                Me.LeaveReasonLK = leaveReasonLK
            Else
                Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            End If
            ' These raises tell bound views to re-read properties whose values depend on the list
            ' just stored. They come after the assignment so the re-read sees the new data.
            Me.RaisePropertyChanged("AvailableLeaveReasonLK")
            Me.RaisePropertyChanged("LeaveReason_DisplayName")

            Dim discountCodeReply = Await (New DataProxy.DiscountCodeProxy).DiscountCodeLookupAsync("")
            Dim discountCodeLK As List(Of LKDiscountCodeViewModel)

            If discountCodeReply.Success Then
                discountCodeLK = New List(Of LKDiscountCodeViewModel)
                For Each msLK In discountCodeReply.ModelList
                    discountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = msLK})
                Next
                Me.DiscountCodeLK = discountCodeLK
            Else
                Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableDiscountCodeLK")
            Me.RaisePropertyChanged("DiscountCode_DisplayName")
            ' Three separate names are raised for the discount code list, because each may depend
            ' on it.
            Me.RaisePropertyChanged("DiscountCodeID_DisplayName")

            Dim bursaryReply = Await (New DataProxy.BursaryProxy).BursaryLookupAsync("")
            Dim bursaryLK As List(Of LKBursaryViewModel)

            If bursaryReply.Success Then
                bursaryLK = New List(Of LKBursaryViewModel)
                For Each msLK In bursaryReply.ModelList
                    bursaryLK.Add(New LKBursaryViewModel With {.LKBursaryModel = msLK})
                Next
                Me.BursaryLK = bursaryLK
            Else
                Me.BursaryLK = New List(Of LKBursaryViewModel)
            End If
            Me.RaisePropertyChanged("AvailableBursaryLK")
            ' Bursary, Bursary1 and Bursary2 display names all depend on the single bursary list,
            ' so all three are refreshed.
            Me.RaisePropertyChanged("Bursary_DisplayName")
            Me.RaisePropertyChanged("Bursary1_DisplayName")
            Me.RaisePropertyChanged("Bursary2_DisplayName")

            Dim vatCodeReply = Await (New DataProxy.VATCodeProxy).VATCodeLookupAsync("")
            Dim vatCodeLK As List(Of LKVATCodeViewModel)

            If vatCodeReply.Success Then
                vatCodeLK = New List(Of LKVATCodeViewModel)
                For Each msLK In vatCodeReply.ModelList
                    vatCodeLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = msLK})
                Next
                Me.VATCodeLK = vatCodeLK
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            Me.RaisePropertyChanged("AvailableVATCodeLK")
            Me.RaisePropertyChanged("VATCode_DisplayName")

            Dim interestSourceReply = Await (New DataProxy.InterestSourceProxy).InterestSourceLookupAsync("")
            Dim interestSourceLK As List(Of LKInterestSourceViewModel)

            If interestSourceReply.Success Then
                interestSourceLK = New List(Of LKInterestSourceViewModel)
                For Each lk In interestSourceReply.ModelList
                    interestSourceLK.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = lk})
                Next
                Me.InterestSourceLK = interestSourceLK
            Else
                Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
            End If
            Me.RaisePropertyChanged("AvailableInterestSourceLK")
            Me.RaisePropertyChanged("InterestSource_DisplayName")

            Dim tortenixFormReply = Await (New DataProxy.TortenixFormProxy).TortenixFormLookupAsync("")
            Dim tortenixFormLK As List(Of LKTortenixFormViewModel)

            If tortenixFormReply.Success Then
                tortenixFormLK = New List(Of LKTortenixFormViewModel)
                For Each lk In tortenixFormReply.ModelList
                    tortenixFormLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = lk})
                Next
                Me.TortenixFormLK = tortenixFormLK
            Else
                Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            Me.RaisePropertyChanged("AvailableTortenixFormLK")
            Me.RaisePropertyChanged("TortenixForm_DisplayName")
            ' The additional information form display name depends on the form list. It is raised
            ' again after the gender list below.
            Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

            Dim genderReply = Await (New DataProxy.GenderProxy).GenderLookupAsync("")
            Dim genderLK As List(Of LKGenderViewModel)

            If genderReply.Success Then
                genderLK = New List(Of LKGenderViewModel)
                For Each vm In genderReply.ModelList
                    genderLK.Add(New LKGenderViewModel With {.LKGenderModel = vm})
                Next
                Me.GenderLK = genderLK
            Else
                Me.GenderLK = New List(Of LKGenderViewModel)
            End If
            Me.RaisePropertyChanged("AvailableGenderLK")
            Me.RaisePropertyChanged("Gender_DisplayName")
            ' This name is also raised after the form list. Raising it here means its last
            ' notification comes after both TortenixFormLK and GenderLK are set.
            Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

            ' Set only when the guard passed and all seven lists have been assigned. Later calls
            ' then skip the proxy round trips.
            Me.LookupsLoaded = True
        End If
        ' True is returned on every path: when work was skipped, when lists were loaded, and when
        ' replies failed and empty lists were stored. Callers cannot tell a failed lookup from the
        ' return value.
        Return True
    End Function

End Class
