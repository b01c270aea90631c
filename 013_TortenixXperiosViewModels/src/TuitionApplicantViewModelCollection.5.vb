' Fills this collection with applicant view models built from lookup rows that a proxy returns for
' one Guid filter: gender, hire, interest source or leave reason. The four methods follow one
' sequence. Each optionally clears VmList and opens a TuitionApplicantProxy for the duration of
' the call. It then fetches the lookup list and stops early with the proxy's reply on failure.
' Otherwise it wraps each row in an LKTuitionApplicantViewModel and a TuitionApplicantViewModel
' and awaits that row's initial data load before moving to the next. With ClearList false, rows
' whose ID already appears in VmList are skipped, so repeated calls can combine results from
' several lookups.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection

#Region "Public Methods"

#Region "Lookup Collections"

    ''' <summary>
    ''' Attempts to return the instances that match the GenderID
    ''' parameter.
    ''' </summary>
    Public Async Function GetLookupByGenderAsync(ByVal Gender As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)

        ' Clearing happens before the request is sent, so when the lookup fails the list is left
        ' empty rather than holding its earlier contents.
        If ClearList Then
            Me.VmList.Clear()
        End If

        ' The Using block disposes the proxy on every exit path, including the early return on
        ' failure.
        Using p As New TuitionApplicantProxy(Me.UseMaster, False)
            sr = Await p.TuitionApplicantLookupByGenderAsync(Gender)

            ' On failure the proxy's reply is converted and returned as is, and no view models are
            ' created.
            If Not sr.Success Then Return sr.ToServerReplyContext

            For Each m As LKTuitionApplicantModel In sr.ModelList
                Dim tm As LKTuitionApplicantModel = m

                ' The duplicate check only runs when the list was kept. After a clear, the list
                ' starts empty, so the check is skipped.
                If Not ClearList Then
                    If Me.VmList.Any(Function(vm)
                                         Return vm.ID = tm.ID
                                     End Function) Then
                        Continue For
                    End If
                End If

                ' The loop itself never adds to VmList. The new view model receives this
                ' collection as its first argument. Each initial load is awaited before the next
                ' row starts, so rows are processed one at a time and in reply order.
                Await (New TuitionApplicantViewModel(Me,
                                                     True,
                                                     Nothing,
                                                     New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = tm},
                                                     False)).InitialiseDataloadAsync()
            Next
        End Using

        ' Success returns a new default reply rather than sr, so the list details from the proxy
        ' are not passed to the caller.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Attempts to return the instances that match the HireID
    ''' parameter.
    ''' </summary>
    Public Async Function GetLookupByHireIDAsync(ByVal HireID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)

        If ClearList Then
            Me.VmList.Clear()
        End If

        ' The proxy is built with this collection's UseMaster setting, the same as in the other
        ' lookups.
        Using p As New TuitionApplicantProxy(Me.UseMaster, False)
            sr = Await p.TuitionApplicantLookupByHireIDAsync(HireID)

            If Not sr.Success Then Return sr.ToServerReplyContext

            For Each m As LKTuitionApplicantModel In sr.ModelList
                Dim tm As LKTuitionApplicantModel = m

                If Not ClearList Then
                    ' For example, if VmList holds IDs A and B and the reply returns B and C, B is
                    ' skipped and only C is wrapped and loaded.
                    If Me.VmList.Any(Function(vm)
                                         Return vm.ID = tm.ID
                                     End Function) Then
                        Continue For
                    End If
                End If

                ' Each row gets its own LKTuitionApplicantViewModel wrapper, which holds the model
                ' reference tm.
                Await (New TuitionApplicantViewModel(Me,
                                                     True,
                                                     Nothing,
                                                     New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = tm},
                                                     False)).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Attempts to return the instances that match the InterestSource
    ''' parameter.
    ''' </summary>
    Public Async Function GetLookupByInterestSourceAsync(ByVal InterestSource As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using p As New TuitionApplicantProxy(Me.UseMaster, False)
            ' The filter Guid is passed straight through to the proxy without any check.
            sr = Await p.TuitionApplicantLookupByInterestSourceAsync(InterestSource)

            If Not sr.Success Then Return sr.ToServerReplyContext

            For Each m As LKTuitionApplicantModel In sr.ModelList
                Dim tm As LKTuitionApplicantModel = m

                If Not ClearList Then
                    ' Each row triggers a linear scan of VmList, so merging n rows into m existing
                    ' entries costs about n times m ID comparisons.
                    If Me.VmList.Any(Function(vm)
                                         Return vm.ID = tm.ID
                                     End Function) Then
                        Continue For
                    End If
                End If

                Await (New TuitionApplicantViewModel(Me,
                                                     True,
                                                     Nothing,
                                                     New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = tm},
                                                     False)).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Attempts to return the instances that match the LeaveReason
    ''' parameter.
    ''' </summary>
    Public Async Function GetLookupByLeaveReasonAsync(ByVal LeaveReason As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using p As New TuitionApplicantProxy(Me.UseMaster, False)
            sr = Await p.TuitionApplicantLookupByLeaveReasonAsync(LeaveReason)

            ' Same early exit as the other lookups: the caller gets the proxy's failure reply and
            ' nothing is loaded.
            If Not sr.Success Then Return sr.ToServerReplyContext

            For Each m As LKTuitionApplicantModel In sr.ModelList
                Dim tm As LKTuitionApplicantModel = m

                If Not ClearList Then
                    If Me.VmList.Any(Function(vm)
                                         Return vm.ID = tm.ID
                                     End Function) Then
                        Continue For
                    End If
                End If

                Await (New TuitionApplicantViewModel(Me,
                                                     True,
                                                     Nothing,
                                                     New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = tm},
                                                     False)).InitialiseDataloadAsync()
            Next
        End Using

        ' The result reports only the outcome. The loaded view models are read through VmList, not
        ' from the return value.
        Return New ServerReplyContext
    End Function

#End Region

#End Region

End Class
