' Saves the applicant item by running a before-update hook, a proxy update and an after-update
' hook in turn, stopping at the first failed reply; the loading methods only return a new reply
' context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamSessionApplicantViewModel

    Public Overloads Async Function EnsureLoadedAsync_DL1Async() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

    Public Overloads Async Function FillFromModelAsync_DL2Async() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

    Public Overloads Async Function EnsureLoadedAsync_DL2Async() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

    Public Overloads Async Function UpdateItemAsync() As Task(Of ServerReplyContext)
        ' src holds the reply of the last step reached, so the caller gets the reply of whichever
        ' step failed.
        Dim src = Await Me.BeforeUpdateUserCodeAsync
        If src.Success Then
            Dim dproxy As New ExamSessionApplicantProxy(Me.UseMaster, False)
            src = Await dproxy.UpdateExamSessionApplicantModelAsync(Me.ItemModel)

            If src.Success Then
                src = Await Me.AfterUpdateUserCodeAsync

                If src.Success Then
                    ' Cleared only when all three steps succeed; the lookup refresh reuses the
                    ' same proxy, and its result is not put into src.
                    Me.Modified = False
                    Await Me.UpdateLKDataAsync(dproxy)
                End If

            End If
        End If
        Return src

    End Function

    Public Overloads Sub CheckLookupValues()

    End Sub





End Class
