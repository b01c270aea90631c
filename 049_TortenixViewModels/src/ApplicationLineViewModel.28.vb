' Fills seven lookup lists for an application line view model by asking a server proxy for each
' one in turn. It then wraps every returned model in its matching view model and stores the result
' in the matching LK property. Each block then raises change notifications for the Available list
' and for every display-name property that reads from that list. The loads run one after another,
' each awaited before the next starts. A flag makes them run at most once per instance.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Lookups"

    ''' <summary>
    ''' Override to uniquely control loading of LK tables on startup.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Skips the whole load when this instance has already loaded its lookups, so repeat calls
        ' cost no server round trips.
        If Not LookupsLoaded Then
            ' The flag is set before the first await, not after the lists are filled. A second
            ' call made while the first is still awaiting returns True at once, without the lists.
            ' If a proxy call throws, the flag stays set and later calls do not retry.
            LookupsLoaded = True
            'VATCode_LK.
            Dim VATCodeProxy As New VATCodeProxy()
            ' ConfigureAwait(False) lets the rest of this method continue without returning to the
            ' caller's synchronization context. The assignments and property notifications below
            ' can therefore run on whichever thread completes the await.
            Dim VATCodeListReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)
            Dim VATCodeVMList As New List(Of LKVATCodeViewModel)
            ' ModelList is only read when the reply reports success, and the reply is used without
            ' a null check.
            If VATCodeListReply.Success Then
                ' Each server model is wrapped in a fresh view model, in the order the reply lists
                ' them. For example, a reply with three VAT codes gives a three-item VATCodeLK in
                ' the same order.
                For Each VATCodeModel As LKVATCodeModel In VATCodeListReply.ModelList
                    Dim VATCodeVM As New LKVATCodeViewModel
                    VATCodeVM.LKVATCodeModel = VATCodeModel
                    VATCodeVMList.Add(VATCodeVM)
                Next
                ' The list is assigned only after it is fully built, so bindings never see a
                ' partly filled list.
                VATCodeLK = VATCodeVMList
            Else
                ' A failed reply still leaves an empty, non-null list. Code and bindings that
                ' enumerate VATCodeLK need no null handling.
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            ' Notifications follow the assignment so that bound views re-read both the available
            ' list and the dependent display name.
            RaisePropertyChanged("AvailableVATCodeLK")
            RaisePropertyChanged("VATCode_DisplayName")
            RaisePropertyChanged("VATCode_DisplayName")
            'TortenixForm_LK.
            Dim TortenixFormProxy As New TortenixFormProxy()
            Dim TortenixFormListReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
            Dim TortenixFormVMList As New List(Of LKTortenixFormViewModel)
            If TortenixFormListReply.Success Then
                For Each TortenixFormModel As LKTortenixFormModel In TortenixFormListReply.ModelList
                    Dim TortenixFormVM As New LKTortenixFormViewModel
                    TortenixFormVM.LKTortenixFormModel = TortenixFormModel
                    TortenixFormVMList.Add(TortenixFormVM)
                Next
                TortenixFormLK = TortenixFormVMList
            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            ' AvailableTortenixFormLK is refreshed here, after the TortenixForm list has been
            ' replaced.
            RaisePropertyChanged("AvailableTortenixFormLK")
            ' Four display-name properties are notified from this one list, so they appear to
            ' resolve against the same TortenixForm lookup. A new property that reads
            ' TortenixFormLK needs its own notification here.
            RaisePropertyChanged("TortenixForm_DisplayName")
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")
            RaisePropertyChanged("HireInformationForm_DisplayName")
            RaisePropertyChanged("MedicalInformationForm_DisplayName")
            'ServiceType_LK.
            Dim ServiceTypeProxy As New ServiceTypeProxy()
            Dim ServiceTypeListReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)
            Dim ServiceTypeVMList As New List(Of LKServiceTypeViewModel)
            If ServiceTypeListReply.Success Then
                For Each ServiceTypeModel As LKServiceTypeModel In ServiceTypeListReply.ModelList
                    Dim ServiceTypeVM As New LKServiceTypeViewModel
                    ServiceTypeVM.LKServiceTypeModel = ServiceTypeModel
                    ServiceTypeVMList.Add(ServiceTypeVM)
                Next
                ServiceTypeLK = ServiceTypeVMList
            Else
                ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")
            RaisePropertyChanged("ServiceType_DisplayName")
            'Bursary_LK.
            Dim BursaryProxy As New BursaryProxy()
            Dim BursaryListReply As ServerLKModelListReplyContext(Of LKBursaryModel) = Await BursaryProxy.BursaryLookupAsync("", False).ConfigureAwait(False)
            Dim BursaryVMList As New List(Of LKBursaryViewModel)
            If BursaryListReply.Success Then
                For Each BursaryModel As LKBursaryModel In BursaryListReply.ModelList
                    Dim BursaryVM As New LKBursaryViewModel
                    BursaryVM.LKBursaryModel = BursaryModel
                    BursaryVMList.Add(BursaryVM)
                Next
                BursaryLK = BursaryVMList
            Else
                BursaryLK = New List(Of LKBursaryViewModel)
            End If
            ' AvailableBursaryLK is refreshed here, after the Bursary list has been replaced.
            RaisePropertyChanged("AvailableBursaryLK")
            ' Bursary_DisplayName, Bursary1_DisplayName and Bursary2_DisplayName are all notified
            ' after BursaryLK changes, so each is treated as depending on this list.
            RaisePropertyChanged("Bursary_DisplayName")
            RaisePropertyChanged("Bursary1_DisplayName")
            RaisePropertyChanged("Bursary2_DisplayName")
            'ExamBoardCentre_LK.
            Dim ExamBoardCentreProxy As New ExamBoardCentreProxy()
            Dim ExamBoardCentreListReply As ServerLKModelListReplyContext(Of LKExamBoardCentreModel) = Await ExamBoardCentreProxy.ExamBoardCentreLookupAsync("", False).ConfigureAwait(False)
            Dim ExamBoardCentreVMList As New List(Of LKExamBoardCentreViewModel)
            If ExamBoardCentreListReply.Success Then
                For Each ExamBoardCentreModel As LKExamBoardCentreModel In ExamBoardCentreListReply.ModelList
                    Dim ExamBoardCentreVM As New LKExamBoardCentreViewModel
                    ExamBoardCentreVM.LKExamBoardCentreModel = ExamBoardCentreModel
                    ExamBoardCentreVMList.Add(ExamBoardCentreVM)
                Next
                ExamBoardCentreLK = ExamBoardCentreVMList
            Else
                ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
            End If
            RaisePropertyChanged("AvailableExamBoardCentreLK")
            ' Both ExamBoardCentre_DisplayName and ExamCentre_DisplayName are refreshed from the
            ' exam board centre list.
            RaisePropertyChanged("ExamBoardCentre_DisplayName")
            RaisePropertyChanged("ExamCentre_DisplayName")
            'ExamBoardGrade_LK.
            Dim ExamBoardGradeProxy As New ExamBoardGradeProxy()
            Dim ExamBoardGradeListReply As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await ExamBoardGradeProxy.ExamBoardGradeLookupAsync("", False).ConfigureAwait(False)
            Dim ExamBoardGradeVMList As New List(Of LKExamBoardGradeViewModel)
            If ExamBoardGradeListReply.Success Then
                For Each ExamBoardGradeModel As LKExamBoardGradeModel In ExamBoardGradeListReply.ModelList
                    Dim ExamBoardGradeVM As New LKExamBoardGradeViewModel
                    ExamBoardGradeVM.LKExamBoardGradeModel = ExamBoardGradeModel
                    ExamBoardGradeVMList.Add(ExamBoardGradeVM)
                Next
                ExamBoardGradeLK = ExamBoardGradeVMList
            Else
                ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
            End If
            RaisePropertyChanged("AvailableExamBoardGradeLK")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
            'Subject_LK.
            Dim SubjectProxy As New SubjectProxy()
            Dim SubjectListReply As ServerLKModelListReplyContext(Of LKSubjectModel) = Await SubjectProxy.SubjectLookupAsync("", False).ConfigureAwait(False)
            Dim SubjectVMList As New List(Of LKSubjectViewModel)
            If SubjectListReply.Success Then
                For Each SubjectModel As LKSubjectModel In SubjectListReply.ModelList
                    Dim SubjectVM As New LKSubjectViewModel
                    SubjectVM.LKSubjectModel = SubjectModel
                    SubjectVMList.Add(SubjectVM)
                Next
                SubjectLK = SubjectVMList
            Else
                SubjectLK = New List(Of LKSubjectViewModel)
            End If
            ' AvailableSubjectLK is notified once the Subject list is final, whatever the reply's
            ' outcome.
            RaisePropertyChanged("AvailableSubjectLK")
            RaisePropertyChanged("Subject_DisplayName")
            RaisePropertyChanged("Subject_DisplayName")
        End If
        ' Returns True in every path that completes: on first load, on repeat calls, and when any
        ' or all proxy replies report failure. The caller cannot tell from this value whether the
        ' lists hold data.
        Return True
    End Function

#End Region

End Class
