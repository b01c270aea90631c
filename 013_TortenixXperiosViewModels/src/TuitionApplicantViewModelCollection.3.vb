Option Strict On
Option Explicit On
Option Infer On


'Best Practice Note
'  Be careful of using variables named "item" or "lkitem" in the following code, 
'  as vb.net has problems distingishing between these variables and a string table 
'  which is called "item" and shorthand called "lkitem"
'  as such the code won't compile
'  when copy/pasting the following code into "your" view model. 
'  It's a good idea to rename them before compile which will ensure that you
'  use the Solution Wide Find/Replace function with a case sensitive option

Partial Class TuitionApplicantViewModelCollection

#Region "PartBase Method Overrides"

#Region "Lookups"

    ''' <summary>
    ''' Shadows hides the base member of the same name, so a caller holding this collection as the
    ''' base type gets the base version. ClearList True replaces the list and False appends to it.
    ''' </summary>
    Public Shadows Async Function GetLookupByActivityRateAsync(ActivityRate As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server is asked, so with ClearList True a failed reply
        ' leaves the list empty instead of keeping the previous entries.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        ' The proxy is disposed on both the failure return and the normal return.
        Using TheProxy As New DataProxy.TuitionApplicantProxy(Me.UseMaster, False)

            Dim TheReply = Await TheProxy.TuitionApplicantLookupByActivityRateAsync(ActivityRate)
            ' The failure return comes before any child is created, so with ClearList False the
            ' existing list stays as it was.
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each lkitem In TheReply.ModelList

                'Should we only add the child to the list if it's not already present?
                If ClearList = False Then
                    ' Only checked when appending. When replacing, ids repeated within the reply
                    ' itself are not filtered. Each check scans the list, so 200 loaded entries
                    ' and 50 returned means up to 10,000 comparisons.
                    If Me.VmList.Any(Function(pavm As IPupilActivityViewModel) pavm.Id = lkitem.Id) = True Then
                        'This item is already loaded, skip adding it again
                        Continue For
                    End If
                End If

                Dim LkVm As New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = lkitem}
                Dim NewVm As New TuitionApplicantViewModel(Me, True, Nothing, LkVm, False)
                ' Each child finishes loading before the next is created, so load time grows with
                ' the size of the reply.
                Await NewVm.InitialiseDataloadAsync
            Next

            Return New ServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' Same steps as the activity rate lookup, keyed by booker.
    ''' </summary>
    Public Shadows Async Function GetLookupByBookerAsync(Booker As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using TheProxy As New DataProxy.TuitionApplicantProxy(Me.UseMaster, False)

            Dim TheReply = Await TheProxy.TuitionApplicantLookupByBookerAsync(Booker)
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each lkitem In TheReply.ModelList

                'Should we only add the child to the list if it's not already present?
                If ClearList = False Then
                    If Me.VmList.Any(Function(pavm As IPupilActivityViewModel) pavm.Id = lkitem.Id) = True Then
                        'This item is already loaded, skip adding it again
                        Continue For
                    End If
                End If

                Dim LkVm As New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = lkitem}
                Dim NewVm As New TuitionApplicantViewModel(Me, True, Nothing, LkVm, False)
                Await NewVm.InitialiseDataloadAsync
            Next

            Return New ServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' Same steps as the activity rate lookup, keyed by the first bursary.
    ''' </summary>
    Public Shadows Async Function GetLookupByBursary1Async(Bursary1 As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using TheProxy As New DataProxy.TuitionApplicantProxy(Me.UseMaster, False)

            Dim TheReply = Await TheProxy.TuitionApplicantLookupByBursary1Async(Bursary1)
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each lkitem In TheReply.ModelList

                'Should we only add the child to the list if it's not already present?
                If ClearList = False Then
                    If Me.VmList.Any(Function(pavm As IPupilActivityViewModel) pavm.Id = lkitem.Id) = True Then
                        'This item is already loaded, skip adding it again
                        Continue For
                    End If
                End If

                Dim LkVm As New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = lkitem}
                Dim NewVm As New TuitionApplicantViewModel(Me, True, Nothing, LkVm, False)
                Await NewVm.InitialiseDataloadAsync
            Next

            Return New ServerReplyContext
        End Using

    End Function

    ''' <summary>
    ''' Same steps as the activity rate lookup, keyed by the second bursary.
    ''' </summary>
    Public Shadows Async Function GetLookupByBursary2Async(Bursary2 As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using TheProxy As New DataProxy.TuitionApplicantProxy(Me.UseMaster, False)

            Dim TheReply = Await TheProxy.TuitionApplicantLookupByBursary2Async(Bursary2)
            If TheReply.Success = False Then Return TheReply.ToServerReplyContext

            For Each lkitem In TheReply.ModelList

                'Should we only add the child to the list if it's not already present?
                If ClearList = False Then
                    If Me.VmList.Any(Function(pavm As IPupilActivityViewModel) pavm.Id = lkitem.Id) = True Then
                        'This item is already loaded, skip adding it again
                        Continue For
                    End If
                End If

                Dim LkVm As New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = lkitem}
                Dim NewVm As New TuitionApplicantViewModel(Me, True, Nothing, LkVm, False)
                Await NewVm.InitialiseDataloadAsync
            Next

            Return New ServerReplyContext
        End Using

    End Function

#End Region

#End Region

End Class
