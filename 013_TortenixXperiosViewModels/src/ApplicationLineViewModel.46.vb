' Fills the view model's lookup lists from the server, one kind of lookup at a time. It awaits ten
' lookup proxies in a fixed sequence, each called with an empty string argument. Each successful
' reply's models are wrapped in matching lookup view models and stored in the corresponding LK
' property; a failed reply stores an empty list instead. After each list is set, property-change
' notifications for the dependent Available and DisplayName properties tell bound views to re-read
' them. A shared LookupsLoaded flag limits the loading to the first call.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core
Imports Microsoft.VisualStudio.Threading

Partial Public Class ApplicationLineViewModel

#Region "LookupBases"
    ''' <summary>
    ''' Returns True from every path that completes, including the early exit and runs where every
    ''' lookup failed. Callers therefore cannot use the result to detect a failed lookup; they have
    ''' to look at the lists, which are empty in that case.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The flag is set before the first await. A second call made while loading is still
        ' running returns True at once, even though some lists may not be filled yet. If a proxy
        ' call throws, the flag stays True, so later calls do not retry.
        If LookupsLoaded Then Return True Else LookupsLoaded = True

        ' ConfigureAwait(False) lets the code after this await run on a thread-pool thread. The
        ' assignments and RaisePropertyChanged calls below may therefore run off the calling
        ' thread.
        Dim ActivityRateResponse As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await New ActivityRateProxy(UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)
        Dim ActivityRateVMs As New List(Of LKActivityRateViewModel)
        ' On failure the LK property gets a new empty list rather than Nothing. Code that
        ' enumerates these lists does not need a null check.
        If ActivityRateResponse.Success Then
            For Each lm In ActivityRateResponse.ModelList
                ActivityRateVMs.Add(New LKActivityRateViewModel With {.LKActivityRateModel = lm})
            Next
            ActivityRateLK = ActivityRateVMs
        Else
            ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        ' The notifications name the Available and DisplayName properties rather than
        ' ActivityRateLK itself. Bound views re-query those properties once the list has been
        ' replaced.
        RaisePropertyChanged("AvailableActivityRateLK")
        RaisePropertyChanged("ActivityRate_DisplayName")

        ' The lookups run one after another, each awaited before the next starts. Total load time
        ' is the sum of all ten round trips, and an exception in one stops every lookup after it.
        Dim BursaryResponse As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New BursaryProxy(UseMaster, False).BursaryLookupAsync("").ConfigureAwait(False)
        Dim BursaryVMs As New List(Of LKBursaryViewModel)
        If BursaryResponse.Success Then
            For Each lm In BursaryResponse.ModelList
                BursaryVMs.Add(New LKBursaryViewModel With {.LKBursaryModel = lm})
            Next
            BursaryLK = BursaryVMs
        Else
            BursaryLK = New List(Of LKBursaryViewModel)
        End If
        RaisePropertyChanged("AvailableBursaryLK")
        ' The same bursary list serves two display-name properties, so both are raised.
        RaisePropertyChanged("Bursary1_DisplayName")
        RaisePropertyChanged("Bursary2_DisplayName")

        ' Exam board centres feed the ExamCentre_DisplayName property raised below.
        Dim ExamBoardCentreResponse As ServerLKModelListReplyContext(Of LKExamBoardCentreModel) = Await New ExamBoardCentreProxy(UseMaster, False).ExamBoardCentreLookupAsync("").ConfigureAwait(False)
        Dim ExamBoardCentreVMs As New List(Of LKExamBoardCentreViewModel)
        If ExamBoardCentreResponse.Success Then
            For Each lm In ExamBoardCentreResponse.ModelList
                ExamBoardCentreVMs.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = lm})
            Next
            ExamBoardCentreLK = ExamBoardCentreVMs
        Else
            ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
        End If
        RaisePropertyChanged("AvailableExamBoardCentreLK")
        RaisePropertyChanged("ExamCentre_DisplayName")

        Dim ExamBoardGradeResponse As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(UseMaster, False).ExamBoardGradeLookupAsync("").ConfigureAwait(False)
        Dim ExamBoardGradeVMs As New List(Of LKExamBoardGradeViewModel)
        If ExamBoardGradeResponse.Success Then
            For Each lm In ExamBoardGradeResponse.ModelList
                ExamBoardGradeVMs.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = lm})
            Next
            ExamBoardGradeLK = ExamBoardGradeVMs
        Else
            ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If
        RaisePropertyChanged("AvailableExamBoardGradeLK")
        RaisePropertyChanged("ExamBoardGrade_DisplayName")

        ' Gender follows the same pattern: wrap the models on success, store an empty list on
        ' failure, then raise its two notifications.
        Dim GenderResponse As ServerLKModelListReplyContext(Of LKGenderModel) = Await New GenderProxy(UseMaster, False).GenderLookupAsync("").ConfigureAwait(False)
        Dim GenderVMs As New List(Of LKGenderViewModel)
        If GenderResponse.Success Then
            For Each lm In GenderResponse.ModelList
                GenderVMs.Add(New LKGenderViewModel With {.LKGenderModel = lm})
            Next
            GenderLK = GenderVMs
        Else
            GenderLK = New List(Of LKGenderViewModel)
        End If
        RaisePropertyChanged("AvailableGenderLK")
        RaisePropertyChanged("Gender_DisplayName")

        Dim TortenixFormResponse As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync("").ConfigureAwait(False)
        Dim TortenixFormVMs As New List(Of LKTortenixFormViewModel)
        If TortenixFormResponse.Success Then
            For Each lm In TortenixFormResponse.ModelList
                TortenixFormVMs.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = lm})
            Next
            TortenixFormLK = TortenixFormVMs
        Else
            TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        RaisePropertyChanged("AvailableTortenixFormLK")
        ' One form lookup backs three separate display names (additional, hire and medical
        ' information). All three are raised after TortenixFormLK is replaced.
        RaisePropertyChanged("AdditionalInformationForm_DisplayName")
        RaisePropertyChanged("HireInformationForm_DisplayName")
        RaisePropertyChanged("MedicalInformationForm_DisplayName")

        ' Resource groups load after the forms. Their notifications are raised only once this
        ' reply has been handled.
        Dim ResourceGroupResponse As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await New ResourceGroupProxy(UseMaster, False).ResourceGroupLookupAsync("").ConfigureAwait(False)
        Dim ResourceGroupVMs As New List(Of LKResourceGroupViewModel)
        If ResourceGroupResponse.Success Then
            For Each lm In ResourceGroupResponse.ModelList
                ResourceGroupVMs.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = lm})
            Next
            ResourceGroupLK = ResourceGroupVMs
        Else
            ResourceGroupLK = New List(Of LKResourceGroupViewModel)
        End If
        RaisePropertyChanged("AvailableResourceGroupLK")
        RaisePropertyChanged("ResourceGroup_DisplayName")

        ' Service types follow, and their list also becomes empty if the reply reports failure.
        Dim ServiceTypeResponse As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)
        Dim ServiceTypeVMs As New List(Of LKServiceTypeViewModel)
        If ServiceTypeResponse.Success Then
            For Each lm In ServiceTypeResponse.ModelList
                ServiceTypeVMs.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = lm})
            Next
            ServiceTypeLK = ServiceTypeVMs
        Else
            ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        RaisePropertyChanged("AvailableServiceTypeLK")
        RaisePropertyChanged("ServiceType_DisplayName")

        ' Subject lookups are wrapped the same way, and Subject_DisplayName is refreshed
        ' afterwards.
        Dim SubjectResponse As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)
        Dim SubjectVMs As New List(Of LKSubjectViewModel)
        If SubjectResponse.Success Then
            For Each lm In SubjectResponse.ModelList
                SubjectVMs.Add(New LKSubjectViewModel With {.LKSubjectModel = lm})
            Next
            SubjectLK = SubjectVMs
        Else
            SubjectLK = New List(Of LKSubjectViewModel)
        End If
        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_DisplayName")

        ' VAT codes are loaded last. Their notifications are the final ones raised before the
        ' method returns.
        Dim VATCodeResponse As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)
        Dim VATCodeVMs As New List(Of LKVATCodeViewModel)
        If VATCodeResponse.Success Then
            For Each lm In VATCodeResponse.ModelList
                VATCodeVMs.Add(New LKVATCodeViewModel With {.LKVATCodeModel = lm})
            Next
            VATCodeLK = VATCodeVMs
        Else
            VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        RaisePropertyChanged("AvailableVATCodeLK")
        RaisePropertyChanged("VATCode_DisplayName")

        ' Reached once all ten lookups have been handled, whether or not each one succeeded.
        Return True
    End Function
#End Region

End Class
