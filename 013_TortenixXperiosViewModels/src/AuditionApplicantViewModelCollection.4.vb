' Loads audition applicant lookup rows filtered by one of four keys (interest source, leave
' reason, additional information form, pupil) and turns each row into a view model owned by this
' collection. All four methods follow the same path: they optionally empty VmList, query
' AuditionApplicantProxy using the collection's UseMaster setting, wrap each returned
' LKAuditionApplicantModel in an LKAuditionApplicantViewModel, build an AuditionApplicantViewModel
' with Me as its owner, and await its InitialiseDataloadAsync before moving to the next row.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModelCollection
#Region "Lookup"

    Public Async Function GetLookupByInterestSourceAsync(ByVal InterestSource As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed lookup with ClearList True leaves
        ' the collection empty rather than holding the earlier rows.
        If ClearList Then
            VmList.Clear()
        End If
        ' The Using block disposes the proxy on both the failure return and the normal exit.
        Using DP As New AuditionApplicantProxy(UseMaster, False)
            Dim RC As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await DP.AuditionApplicantLookupByInterestSourceAsync(InterestSource)
            If RC.Success Then
                Dim NewVM As AuditionApplicantViewModel
                For Each NewModel In RC.ModelList
                    ' With ClearList True every returned row is taken without a duplicate check;
                    ' with ClearList False a row is skipped when VmList already holds an applicant
                    ' with the same AuditionApplicant key. For example, if VmList holds A and the
                    ' server returns A and B, only B gets a new view model. Each existing item
                    ' must be an AuditionApplicantViewModel, or DirectCast throws
                    ' InvalidCastException.
                    If ClearList OrElse VmList.Any(Function(CurrentVM) DirectCast(CurrentVM, AuditionApplicantViewModel).AuditionApplicant = NewModel.AuditionApplicant) = False Then
                        NewVM = New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {
                                    .LKAuditionApplicantModel = NewModel
                                }, False)
                        ' Each view model finishes loading before the next row is processed, so
                        ' rows are initialised one at a time, in server order.
                        Await NewVM.InitialiseDataloadAsync()
                    End If
                Next

            Else
                ' A failed reply is converted and passed back to the caller, and no rows are
                ' processed.
                Return RC.ToServerReplyContext()
            End If
        End Using
        ' Success returns a newly constructed ServerReplyContext rather than the proxy reply.
        Return New ServerReplyContext
    End Function
    Public Async Function GetLookupByLeaveReasonAsync(ByVal LeaveReason As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Same pattern as the interest source lookup, with the leave reason as the filter.
        If ClearList Then
            VmList.Clear()
        End If
        Using DP As New AuditionApplicantProxy(UseMaster, False)
            Dim RC As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await DP.AuditionApplicantLookupByLeaveReasonAsync(LeaveReason)
            If RC.Success Then
                Dim NewVM As AuditionApplicantViewModel
                For Each NewModel In RC.ModelList
                    ' The same duplicate rule applies here: the AuditionApplicant key is checked
                    ' only when appending with ClearList False.
                    If ClearList OrElse VmList.Any(Function(CurrentVM) DirectCast(CurrentVM, AuditionApplicantViewModel).AuditionApplicant = NewModel.AuditionApplicant) = False Then
                        NewVM = New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {
                                    .LKAuditionApplicantModel = NewModel
                                }, False)
                        Await NewVM.InitialiseDataloadAsync()
                    End If
                Next

            Else
                Return RC.ToServerReplyContext()
            End If
        End Using
        Return New ServerReplyContext
    End Function
    Public Async Function GetLookupByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Same pattern, filtered by the additional information form.
        If ClearList Then
            VmList.Clear()
        End If
        Using DP As New AuditionApplicantProxy(UseMaster, False)
            Dim RC As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await DP.AuditionApplicantLookupByAdditionalInformationFormAsync(AdditionalInformationForm)
            If RC.Success Then
                Dim NewVM As AuditionApplicantViewModel
                For Each NewModel In RC.ModelList
                    If ClearList OrElse VmList.Any(Function(CurrentVM) DirectCast(CurrentVM, AuditionApplicantViewModel).AuditionApplicant = NewModel.AuditionApplicant) = False Then
                        NewVM = New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {
                                    .LKAuditionApplicantModel = NewModel
                                }, False)
                        Await NewVM.InitialiseDataloadAsync()
                    End If
                Next

            Else
                ' Any rows already removed by the earlier clear stay removed on this failure path.
                Return RC.ToServerReplyContext()
            End If
        End Using
        Return New ServerReplyContext
    End Function
    Public Async Function GetLookupByPupilIDAsync(ByVal PupilID As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Same pattern, filtered by the pupil ID.
        If ClearList Then
            VmList.Clear()
        End If
        Using DP As New AuditionApplicantProxy(UseMaster, False)
            Dim RC As ServerLKModelListReplyContext(Of LKAuditionApplicantModel) = Await DP.AuditionApplicantLookupByPupilIDAsync(PupilID)
            If RC.Success Then
                Dim NewVM As AuditionApplicantViewModel
                For Each NewModel In RC.ModelList
                    If ClearList OrElse VmList.Any(Function(CurrentVM) DirectCast(CurrentVM, AuditionApplicantViewModel).AuditionApplicant = NewModel.AuditionApplicant) = False Then
                        NewVM = New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {
                                    .LKAuditionApplicantModel = NewModel
                                }, False)
                        ' Each row is loaded in turn, one after another, as in the other three
                        ' lookups.
                        Await NewVM.InitialiseDataloadAsync()
                    End If
                Next

            Else
                Return RC.ToServerReplyContext()
            End If
        End Using
        ' Success again returns a new ServerReplyContext rather than the proxy reply.
        Return New ServerReplyContext
    End Function

#End Region

End Class
