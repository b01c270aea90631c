Imports Tortenix.Xperios.BusinessObjects
Imports Tortenix.Xperios.Core
Imports VelneNor.SDK.MISC

Partial Public Class DLRefundViewModel
    Protected Overrides Async Function CommandActionAsync(pVerb As String) As Task(Of CommandReplyContext)
        ' Stays False for any UseAs other than DLRefundAuthorise, because that branch leaves
        ' it unchanged.
        Dim msg As New CommandReplyContext(False)

        Select Case UseAs
            Case UseAsEnum.DLRefundAuthorise

                Select Case pVerb
                    Case "Reject"
                        Me.RejectRefund()
                        msg = New CommandReplyContext(True)
                    Case "Authorise"

                        Dim res As New ServerReplyContext
                        Using New UnitOfScreenUpdate(Me, "Authorise Refund", 1, 100)
                            res = Await Me.AuthoriseRefundAsync()
                        End Using

                        ' Checked only after the Using block has ended, so the error is shown
                        ' once the screen-update scope is disposed.
                        If Not res.Success Then
                            DisplayErrorMessage("Authorise Refund", res.ErrorContext, True, Nothing)
                        End If

                        ' True even when authorising failed; the failure reaches the user only
                        ' through the error message above.
                        msg = New CommandReplyContext(True)

                    Case "Accept"
                        Me.AcceptRefund()
                        msg = New CommandReplyContext(True)

                    Case Else
                        msg = Await Me.DLRefundAuthoriseCommandActionAsync(pVerb)

                End Select

            Case Else


        End Select



        Return msg
    End Function
End Class
