' Fills four lookup lists for this collection (pay scales, task results, teachers and teacher
' contracts) by awaiting each proxy's lookup call in turn and wrapping every returned model in its
' matching lookup view model. After each list is assigned, change notifications go out for the
' related available-list and display-name properties so bound views refresh. The LookupsLoaded
' flag makes the work happen only on the first call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModelCollection

#Region " Public Overrides Functions "

    ''' <summary>
    ''' Returns True on every path, so a failed lookup reply does not fail the call; that lookup
    ''' simply ends up empty.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then

            ' A dependency view model fetches nothing here but still gets marked as loaded below.
            If Not Me.IsDependancyViewModel Then

                ' The four lookups run one after another, not in parallel. Each proxy is built
                ' with UseMaster and False and is passed an empty string.
                Dim lkupReply = Await (New PayScaleProxy(UseMaster, False)).PayScaleLookupAsync("")

                Dim lkupViewModelList As New List(Of LKPayScaleViewModel)

                If lkupReply.Success Then
                    For Each lkup In lkupReply.ModelList
                        lkupViewModelList.Add(New LKPayScaleViewModel With {.LKPayScaleModel = lkup})
                    Next
                    Me.PayScaleLK = lkupViewModelList
                Else
                    ' On an unsuccessful reply, the property gets a new empty list rather than
                    ' keeping its earlier contents.
                    Me.PayScaleLK = New List(Of LKPayScaleViewModel)
                End If
                ' Notifications are raised only after the list is assigned, so listeners read the
                ' new list.
                Me.RaisePropertyChanged("AvailablePayScaleLK")
                Me.RaisePropertyChanged("PayScale_DisplayName")


                Dim lkupReply2 = Await (New TaskResultProxy(UseMaster, False)).TaskResultLookupAsync("")

                Dim lkupViewModelList2 As New List(Of LKTaskResultViewModel)

                If lkupReply2.Success Then
                    For Each lkup In lkupReply2.ModelList
                        lkupViewModelList2.Add(New LKTaskResultViewModel With {.LKTaskResultModel = lkup})
                    Next
                    Me.TaskResultLK = lkupViewModelList2
                Else
                    Me.TaskResultLK = New List(Of LKTaskResultViewModel)
                End If
                Me.RaisePropertyChanged("AvailableTaskResultLK")
                Me.RaisePropertyChanged("TaskResult_DisplayName")


                Dim lkupReply3 = Await (New TeacherProxy(UseMaster, False)).TeacherLookupAsync("")

                Dim lkupViewModelList3 As New List(Of LKTeacherViewModel)

                If lkupReply3.Success Then
                    For Each lkup In lkupReply3.ModelList
                        lkupViewModelList3.Add(New LKTeacherViewModel With {.LKTeacherModel = lkup})
                    Next
                    Me.TeacherLK = lkupViewModelList3
                Else
                    Me.TeacherLK = New List(Of LKTeacherViewModel)
                End If
                Me.RaisePropertyChanged("AvailableTeacherLK")
                Me.RaisePropertyChanged("TeacherID_DisplayName")


                Dim lkupReply4 = Await (New TeacherContractProxy(UseMaster, False)).TeacherContractLookupAsync("")

                Dim lkupViewModelList4 As New List(Of LKTeacherContractViewModel)

                If lkupReply4.Success Then
                    For Each lkup In lkupReply4.ModelList
                        lkupViewModelList4.Add(New LKTeacherContractViewModel With {.LKTeacherContractModel = lkup})
                    Next
                    Me.TeacherContractLK = lkupViewModelList4
                Else
                    Me.TeacherContractLK = New List(Of LKTeacherContractViewModel)
                End If
                Me.RaisePropertyChanged("AvailableTeacherContractLK")
                Me.RaisePropertyChanged("TeacherContract_DisplayName")


            End If

            ' Set even when replies failed, so a later call will not retry any lookup.
            Me.LookupsLoaded = True
        End If

        Return True
    End Function

#End Region


End Class
