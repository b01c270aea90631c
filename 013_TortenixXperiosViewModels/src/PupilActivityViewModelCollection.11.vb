' Loads tuition applicant lookup records through a TuitionApplicantProxy and wraps each returned
' model in a TuitionApplicantViewModel, whose LKViewModel holds that lookup model. The list
' lookups replace VmList and then refresh the collection with the first record current. The
' transfer and single-item lookups return one view model in a ServerObjectReplyContext and do not
' reset VmList. Every method ends by hiding the loading progress and showing the activity grid.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Formats.Asn1
Imports System.Xml.XPath

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Public Methods - Tuition Applicant"

    ''' <summary>
    ''' Status codes E, A and W each go to a dedicated proxy lookup, and any other code is passed to
    ''' the generic by-status lookup. The proxy reply itself is returned, so the caller sees its
    ''' Success flag and error details.
    ''' </summary>
    Public Async Function TuitionApplicantsLookupByStatusAsync(Status As String) As Task(Of ServerReplyContext)

        ' create instance of proxy
        Dim dp_ta As New Tortenix.Xperios.DataProxy.TuitionApplicantProxy
        ' create replycontext to return details into
        Dim ret_srp As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)

        If Status = "E" Then
            ret_srp = Await dp_ta.TuitionApplicantLookupTerminatedAsync
        ElseIf Status = "A" Then
            ret_srp = Await dp_ta.TuitionApplicantLookupActiveAsync
        ElseIf Status = "W" Then
            ret_srp = Await dp_ta.TuitionApplicantLookupWaitingAsync
        Else
            ret_srp = Await dp_ta.TuitionApplicantLookupByStatusAsync(Status)
        End If

        ' VmList is replaced before Success is checked, so a failed lookup still leaves an empty
        ' list when the collection is refreshed.
        Me.VmList = New NotifyingList(Of IPupilActivityViewModel)
        If ret_srp.Success = True Then

            ' set view mode list
            For Each result In ret_srp.ModelList
                ' Each view model is built with Me as its first argument, and its LKViewModel then
                ' wraps the lookup model from the reply.
                Dim new_ta_vm = New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                new_ta_vm.LKViewModel = New LKTuitionApplicantViewModel With {
                    .LKTuitionApplicantModel = result
                }
            Next

        End If

        ' This runs whether or not the lookup succeeded, and it makes the first record current.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
        Me.ShowLoadingProgress = False
        Me.ShowActivityGrid = True

        Return ret_srp

    End Function

    ''' <summary>
    ''' Calling TuitionApplicantsLookupByStatusAsync with "W" routes to
    ''' TuitionApplicantLookupWaitingAsync, but this method passes "W" to the generic by-status
    ''' proxy call instead.
    ''' </summary>
    Public Async Function TuitionApplicantsLookupWaitingAsync() As Task(Of ServerReplyContext)

        ' create instance of proxy
        Dim dp_ta As New Tortenix.Xperios.DataProxy.TuitionApplicantProxy
        ' create replycontext to return details into
        Dim ret_srp As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)

        ' Here VmList is reset before the proxy call rather than after it.
        Me.VmList = New NotifyingList(Of IPupilActivityViewModel)
        ret_srp = Await dp_ta.TuitionApplicantLookupByStatusAsync("W")

        If ret_srp.Success = True Then

            ' set view mode list
            For Each result In ret_srp.ModelList
                Dim new_ta_vm = New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                new_ta_vm.LKViewModel = New LKTuitionApplicantViewModel With {
                    .LKTuitionApplicantModel = result
                }
            Next

        End If

        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
        Me.ShowLoadingProgress = False
        Me.ShowActivityGrid = True

        Return ret_srp

    End Function

    ''' <summary>
    ''' Picks the first transferred applicant whose lookup ID is not already in VmList. ReplyObject
    ''' stays unset if every result is already listed or the lookup fails.
    ''' </summary>
    Public Async Function TuitionApplicantsLookupByTransferedFromAsync(TransferedFrom As Guid) As Task(Of ServerObjectReplyContext(Of TuitionApplicantViewModel))

        ' create instance of proxy
        Dim dp_ta As New Tortenix.Xperios.DataProxy.TuitionApplicantProxy
        ' create replycontext to return details into
        Dim ret_srp As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)
        ' create return instance
        Dim ret_sop As New ServerObjectReplyContext(Of TuitionApplicantViewModel)
        ret_srp = Await dp_ta.TuitionApplicantLookupByTransferedFromAsync(TransferedFrom)

        If ret_srp.Success = True Then

            ' set view mode list
            For Each result In ret_srp.ModelList
                ' Each VmList item is treated as a TuitionApplicantViewModel and matched on
                ' its lookup ID.
                If Not Me.VmList.Any(Function(t As TuitionApplicantViewModel)
                                         Return t.LKViewModel.ID = result.ID
                                     End Function) Then
                    Dim new_ta_vm = New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                    new_ta_vm.LKViewModel = New LKTuitionApplicantViewModel With {
                        .LKTuitionApplicantModel = result
                    }
                    ret_sop.ReplyObject = new_ta_vm
                    ' The loop stops at the first new match, so at most one view model is built.
                    ' For example, if the results hold IDs A and B and VmList already holds A,
                    ' then B is returned.
                    Exit For
                End If
            Next

        Else
            ret_srp.SetError(ret_srp.ErrorContext, "")
        End If

        Me.ShowLoadingProgress = False
        Me.ShowActivityGrid = True

        Return ret_sop

    End Function

    ''' <summary>
    ''' Fetches a single applicant by ID and wraps it without reading or changing VmList.
    ''' </summary>
    Public Async Function TuitionApplicantLookupAsync(TuitionApplicant As Guid) As Task(Of ServerObjectReplyContext(Of TuitionApplicantViewModel))

        Dim dp_ta As New Tortenix.Xperios.DataProxy.TuitionApplicantProxy
        Dim ret_srp As ServerLKModelReplyContext(Of LKTuitionApplicantModel)
        Dim ret_sop As New ServerObjectReplyContext(Of TuitionApplicantViewModel)
        ret_srp = Await dp_ta.TuitionApplicantLookupItemAsync(TuitionApplicant)

        If ret_srp.Success = True Then

            Dim new_ta_vm = New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
            new_ta_vm.LKViewModel = New LKTuitionApplicantViewModel With {
                .LKTuitionApplicantModel = ret_srp.Model
            }
            ret_sop.ReplyObject = new_ta_vm

        Else
            ret_srp.SetError(ret_srp.ErrorContext, "")
        End If

        ' These display flags are set on both the success path and the failure path.
        Me.ShowLoadingProgress = False
        Me.ShowActivityGrid = True

        Return ret_sop

    End Function

#End Region


End Class
