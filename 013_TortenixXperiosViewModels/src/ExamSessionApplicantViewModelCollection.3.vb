' Fills this collection's VmList with exam session applicant view models fetched through
' ExamSessionApplicantProxy, by lookup key, single ID or page. Each method opens a proxy for the
' duration of its server call, passing UseMaster, and awaits the reply. On failure it hands the
' reply back as a ServerReplyContext. Each result model becomes a new
' ExamSessionApplicantViewModel that receives this collection as its owner and then has
' InitialiseDataloadAsync awaited.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection

    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' With ClearList True the list is emptied before the server call, so a failed lookup still
        ' leaves it empty.
        If ClearList Then Me.VmList.Clear()

        Using lDP As New ExamSessionApplicantProxy(Me.UseMaster, False)
            Dim TheseModelReply As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)
            TheseModelReply = Await lDP.ExamSessionApplicantLookupByVATCodeAsync(VATCode)

            ' The success path returns a fresh ServerReplyContext instead of this reply.
            If Not TheseModelReply.Success Then Return TheseModelReply.ToServerReplyContext()

            For Each Model As LKExamSessionApplicantModel In TheseModelReply.ModelList
                ' When appending (ClearList False), a model whose ID already exists in VmList is
                ' skipped, so repeated lookups do not duplicate entries.
                If ClearList OrElse Not (From VMs As IPupilActivityViewModel In Me.VmList Where VMs.ID = Model.ID).Any Then
                    ' The lookup model is wrapped in an LKExamSessionApplicantViewModel; the full
                    ' model argument stays Nothing.
                    Await (New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = Model}, False)).InitialiseDataloadAsync()
                End If
            Next

            Return New ServerReplyContext()
        End Using
    End Function

    Public Async Function GetLookupByInvoiceTransIDExamSessionAsync(InvoiceTransID As Guid, ExamSession As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using lDP As New ExamSessionApplicantProxy(Me.UseMaster, False)
            Dim TheseModelReply As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)
            TheseModelReply = Await lDP.ExamSessionApplicantLookupByInvoiceTransIDExamSessionAsync(InvoiceTransID, ExamSession)

            If Not TheseModelReply.Success Then Return TheseModelReply.ToServerReplyContext()

            For Each Model As LKExamSessionApplicantModel In TheseModelReply.ModelList
                ' Unlike the VAT code lookup, there is no ID check here, so appending with
                ' ClearList False adds every returned model.
                Await (New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = Model}, False)).InitialiseDataloadAsync()
            Next

            Return New ServerReplyContext()
        End Using
    End Function

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ThisModelReply As ServerModelReplyContext(Of ExamSessionApplicantModel)

        Using ClientProxy As New ExamSessionApplicantProxy(Me.UseMaster, False)
            ThisModelReply = Await ClientProxy.GetExamSessionApplicantModelAsync(ID)
        End Using


        ' The list is replaced only when a model actually came back; otherwise VmList is left as
        ' it was and the reply is still returned.
        If ThisModelReply.Success AndAlso ThisModelReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await (New ExamSessionApplicantViewModel(Me, True, ThisModelReply.Model, Nothing, False)).InitialiseDataloadAsync()

            'Refresh Lookups
            If Me.IsDependancyViewModel = False Then
                ' Lookups are reloaded only when this collection is not a dependency view model.
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        Return ThisModelReply
    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim TheseModelReply As ServerModelListReplyContext(Of ExamSessionApplicantModel)

        Using ClientProxy As New ExamSessionApplicantProxy(Me.UseMaster, False)
            TheseModelReply = Await ClientProxy.GetExamSessionApplicantModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' The second argument is True only for the first page: Offset 0 gives True, Offset 50
            ' gives False.
            Await Me.LoadListAsync(TheseModelReply, Offset = 0)

            Return TheseModelReply.ToServerReplyContext
        End Using
    End Function

End Class
