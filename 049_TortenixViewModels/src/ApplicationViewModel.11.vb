#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.Extensions
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy

#End Region

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Methods "

    ''' <summary>
    ''' Fills eight cached lookup lists in a fixed order: enquiry sources, tax codes, forms,
    ''' service types, bursaries, exam centres, exam grades and subjects. Each fetch awaits the
    ''' one before it, so the total time is the sum of all eight calls.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Once the flag is set, later calls do no work, so lists changed on the server are not
        ' refetched during this instance's life.
        If LookupsLoaded = True Then
            Return True
        End If

        ' The flag is set before the first await, so a second call made while this one is
        ' still fetching returns True at once, before any list is filled. If a fetch throws,
        ' the method exits with the flag already set, and later calls never retry.
        LookupsLoaded = True

        Dim InterestSourceProxy = New InterestSourceProxy()

        'Gets all the InterestSourceViewModels as a list.
        Dim InterestSourceServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKInterestSourceModel) =
            Await InterestSourceProxy.InterestSourceLookupAsync("", False).ConfigureAwait(False)

        ' The list is built in a local variable and assigned to the cache only after the loop
        ' ends, so bound screens never see a half-filled list.
        Dim InterestSourceAvailableInterestSourceLK As New List(Of LKInterestSourceViewModel)

        ' On failure the cached list becomes a new empty list, so screens bound to it show no
        ' entries instead of failing on Nothing.
        If InterestSourceServerLKModelListReplyContext.Success Then

            ' Each server model is wrapped one-to-one in order, so the display list keeps the
            ' server's order and count.
            For Each InterestSourceModel As LKInterestSourceModel In InterestSourceServerLKModelListReplyContext.ModelList

                Dim InterestSourceLKInterestSourceViewModel As New LKInterestSourceViewModel()
                InterestSourceLKInterestSourceViewModel.LKInterestSourceModel = InterestSourceModel

                InterestSourceAvailableInterestSourceLK.Add(InterestSourceLKInterestSourceViewModel)

            Next

            'Assign to the cached lookup list.
            InterestSourceLK = InterestSourceAvailableInterestSourceLK

        Else
            'Assign to the cached lookup list.
            InterestSourceLK = New List(Of LKInterestSourceViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableInterestSourceLK")
        RaisePropertyChanged("InterestSource_DisplayName")

        RaisePropertyChanged("InterestSource_DisplayName")

        ' The tax codes follow the same pattern as above: fetch, wrap, cache or empty, then
        ' notify.
        Dim VATCodeProxy = New VATCodeProxy()

        'Gets all the VATCodeViewModels as a list.
        Dim VATCodeServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKVATCodeModel) =
            Await VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)

        Dim VATCodeAvailableVATCodeLK As New List(Of LKVATCodeViewModel)

        If VATCodeServerLKModelListReplyContext.Success Then

            For Each VATCodeModel As LKVATCodeModel In VATCodeServerLKModelListReplyContext.ModelList

                Dim VATCodeLKVATCodeViewModel As New LKVATCodeViewModel()
                VATCodeLKVATCodeViewModel.LKVATCodeModel = VATCodeModel

                VATCodeAvailableVATCodeLK.Add(VATCodeLKVATCodeViewModel)

            Next

            'Assign to the cached lookup list.
            VATCodeLK = VATCodeAvailableVATCodeLK

        Else
            'Assign to the cached lookup list.
            VATCodeLK = New List(Of LKVATCodeViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableVATCodeLK")
        RaisePropertyChanged("VATCode_DisplayName")

        RaisePropertyChanged("VATCode_DisplayName")

        ' The forms follow the same fetch, wrap, cache and notify pattern.
        Dim TortenixFormProxy = New TortenixFormProxy()

        'Gets all the TortenixFormViewModels as a list.
        Dim TortenixFormServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKTortenixFormModel) =
            Await TortenixFormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)

        Dim TortenixFormAvailableTortenixFormLK As New List(Of LKTortenixFormViewModel)

        If TortenixFormServerLKModelListReplyContext.Success Then

            For Each TortenixFormModel As LKTortenixFormModel In TortenixFormServerLKModelListReplyContext.ModelList

                Dim TortenixFormLKTortenixFormViewModel As New LKTortenixFormViewModel()
                TortenixFormLKTortenixFormViewModel.LKTortenixFormModel = TortenixFormModel

                TortenixFormAvailableTortenixFormLK.Add(TortenixFormLKTortenixFormViewModel)

            Next

            'Assign to the cached lookup list.
            TortenixFormLK = TortenixFormAvailableTortenixFormLK

        Else
            'Assign to the cached lookup list.
            TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableTortenixFormLK")
        RaisePropertyChanged("TortenixForm_DisplayName")

        ' The forms list also notifies this second display name, so screens bound to either
        ' name refresh after the load.
        RaisePropertyChanged("AdditionalInformationForm_DisplayName")

        ' The service types follow the same pattern and run only after the forms fetch has
        ' finished.
        Dim ServiceTypeProxy = New ServiceTypeProxy()

        'Gets all the ServiceTypeViewModels as a list.
        Dim ServiceTypeServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKServiceTypeModel) =
            Await ServiceTypeProxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)

        Dim ServiceTypeAvailableServiceTypeLK As New List(Of LKServiceTypeViewModel)

        If ServiceTypeServerLKModelListReplyContext.Success Then

            For Each ServiceTypeModel As LKServiceTypeModel In ServiceTypeServerLKModelListReplyContext.ModelList

                Dim ServiceTypeLKServiceTypeViewModel As New LKServiceTypeViewModel()
                ServiceTypeLKServiceTypeViewModel.LKServiceTypeModel = ServiceTypeModel

                ServiceTypeAvailableServiceTypeLK.Add(ServiceTypeLKServiceTypeViewModel)

            Next

            'Assign to the cached lookup list.
            ServiceTypeLK = ServiceTypeAvailableServiceTypeLK

        Else
            'Assign to the cached lookup list.
            ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableServiceTypeLK")
        RaisePropertyChanged("ServiceType_DisplayName")

        RaisePropertyChanged("ServiceType_DisplayName")

        ' The bursaries follow the same pattern.
        Dim BursaryProxy = New BursaryProxy()

        'Gets all the BursaryViewModels as a list.
        Dim BursaryServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKBursaryModel) =
            Await BursaryProxy.BursaryLookupAsync("", False).ConfigureAwait(False)

        Dim BursaryAvailableBursaryLK As New List(Of LKBursaryViewModel)

        If BursaryServerLKModelListReplyContext.Success Then

            For Each BursaryModel As LKBursaryModel In BursaryServerLKModelListReplyContext.ModelList

                Dim BursaryLKBursaryViewModel As New LKBursaryViewModel()
                BursaryLKBursaryViewModel.LKBursaryModel = BursaryModel

                BursaryAvailableBursaryLK.Add(BursaryLKBursaryViewModel)

            Next

            'Assign to the cached lookup list.
            BursaryLK = BursaryAvailableBursaryLK

        Else
            'Assign to the cached lookup list.
            BursaryLK = New List(Of LKBursaryViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableBursaryLK")
        RaisePropertyChanged("Bursary_DisplayName")

        ' The bursary list also notifies this second display name alongside the first.
        RaisePropertyChanged("Bursary1_DisplayName")

        ' The exam centres follow the same pattern.
        Dim ExamBoardCentreProxy = New ExamBoardCentreProxy()

        'Gets all the ExamBoardCentreViewModels as a list.
        Dim ExamBoardCentreServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKExamBoardCentreModel) =
            Await ExamBoardCentreProxy.ExamBoardCentreLookupAsync("", False).ConfigureAwait(False)

        Dim ExamBoardCentreAvailableExamBoardCentreLK As New List(Of LKExamBoardCentreViewModel)

        If ExamBoardCentreServerLKModelListReplyContext.Success Then

            For Each ExamBoardCentreModel As LKExamBoardCentreModel In ExamBoardCentreServerLKModelListReplyContext.ModelList

                Dim ExamBoardCentreLKExamBoardCentreViewModel As New LKExamBoardCentreViewModel()
                ExamBoardCentreLKExamBoardCentreViewModel.LKExamBoardCentreModel = ExamBoardCentreModel

                ExamBoardCentreAvailableExamBoardCentreLK.Add(ExamBoardCentreLKExamBoardCentreViewModel)

            Next

            'Assign to the cached lookup list.
            ExamBoardCentreLK = ExamBoardCentreAvailableExamBoardCentreLK

        Else
            'Assign to the cached lookup list.
            ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableExamBoardCentreLK")
        RaisePropertyChanged("ExamBoardCentre_DisplayName")

        ' The exam centre list also notifies this display name besides its own.
        RaisePropertyChanged("ExamCentre_DisplayName")

        ' The exam grades follow the same pattern.
        Dim ExamBoardGradeProxy = New ExamBoardGradeProxy()

        'Gets all the ExamBoardGradeViewModels as a list.
        Dim ExamBoardGradeServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) =
            Await ExamBoardGradeProxy.ExamBoardGradeLookupAsync("", False).ConfigureAwait(False)

        Dim ExamBoardGradeAvailableExamBoardGradeLK As New List(Of LKExamBoardGradeViewModel)

        If ExamBoardGradeServerLKModelListReplyContext.Success Then

            For Each ExamBoardGradeModel As LKExamBoardGradeModel In ExamBoardGradeServerLKModelListReplyContext.ModelList

                Dim ExamBoardGradeLKExamBoardGradeViewModel As New LKExamBoardGradeViewModel()
                ExamBoardGradeLKExamBoardGradeViewModel.LKExamBoardGradeModel = ExamBoardGradeModel

                ExamBoardGradeAvailableExamBoardGradeLK.Add(ExamBoardGradeLKExamBoardGradeViewModel)

            Next

            'Assign to the cached lookup list.
            ExamBoardGradeLK = ExamBoardGradeAvailableExamBoardGradeLK

        Else
            'Assign to the cached lookup list.
            ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableExamBoardGradeLK")
        RaisePropertyChanged("ExamBoardGrade_DisplayName")

        RaisePropertyChanged("ExamBoardGrade_DisplayName")

        ' The subjects are the last list loaded. Their failure, like any other, still leads to
        ' a True result.
        Dim SubjectProxy = New SubjectProxy()

        'Gets all the SubjectViewModels as a list.
        Dim SubjectServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKSubjectModel) =
            Await SubjectProxy.SubjectLookupAsync("", False).ConfigureAwait(False)

        Dim SubjectAvailableSubjectLK As New List(Of LKSubjectViewModel)

        If SubjectServerLKModelListReplyContext.Success Then

            For Each SubjectModel As LKSubjectModel In SubjectServerLKModelListReplyContext.ModelList

                Dim SubjectLKSubjectViewModel As New LKSubjectViewModel()
                SubjectLKSubjectViewModel.LKSubjectModel = SubjectModel

                SubjectAvailableSubjectLK.Add(SubjectLKSubjectViewModel)

            Next

            'Assign to the cached lookup list.
            SubjectLK = SubjectAvailableSubjectLK

        Else
            'Assign to the cached lookup list.
            SubjectLK = New List(Of LKSubjectViewModel)
        End If

        'Raise the PropertyChanged to update the UI after initial load.
        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_DisplayName")

        RaisePropertyChanged("Subject_DisplayName")

        ' True is returned even when some or all fetches failed. A failed list shows up only
        ' as an empty list, never as Nothing and never through this return value.
        Return True

    End Function

#End Region

End Class
