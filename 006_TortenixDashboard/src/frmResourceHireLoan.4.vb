' Checks a resource hire or loan form before it is saved, showing a message and returning False at
' the first rule that fails, or returning True when every rule passes. The checks run in a fixed
' order: hirer fields for the hire type, dates, billing fields, at least one requirement, then
' either per-requirement rules when the form holds several resources or single-control rules
' otherwise. When assignments exist, it may offer to align the agreement end date, return dates or
' return due dates, and it writes accepted answers into both the controls and the
' tblResourceHireLoan record. Last, it rejects overlapping assignments of the same resource.
' Changes from accepted prompts stay in place even if a later check fails.
Imports Infragistics

Imports Tortenix.Insight
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject.Models

Imports Tortenix.Dashboard.Models
Imports Tortenix.Dashboard.DataProxy


Imports Zendevio.Models
Imports Newtonsoft.Json
Imports System.Text


Imports Tortenix.DashBoard.ComponentDock
Imports RAPI2
Imports Microsoft.SqlServerCe.Client
Imports Infragistics4.Win.UltraWinGrid
Imports Tortenix.Dashboard.Modules.Workforce


Partial Public Class frmResourceHireLoan

    Inherits frmInputBase

    ''' <summary>
    ''' The hirer checks come first and stop at the first missing field. A hire type other than P, X
    ''' or T skips all four and goes straight to the return due check.
    ''' </summary>
    Public Function ValidateOK() As Boolean
        ' P and X both need a pupil. P also needs a payer, but only for a hire. X needs a school
        ' picked in cbxHirer, which is the same control that holds the teacher for T.
        If (tblResourceHireLoan.HireType = "P" Or tblResourceHireLoan.HireType = "X") AndAlso txtPupilSearch.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please select the pupil", "Resource Hire / Loan")
            Return False
        ElseIf tblResourceHireLoan.HireType = "P" AndAlso (tblResourceHireLoan.IsHire) AndAlso txtPayerSearch.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please select the payer", "Resource Hire / Loan")
            Return False
        ElseIf tblResourceHireLoan.HireType = "X" AndAlso cbxHirer.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the school", "Resource Hire / Loan")
            Return False
        ElseIf tblResourceHireLoan.HireType = "T" AndAlso cbxHirer.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the teacher", "Resource Hire / Loan")
            Return False
        ElseIf (Not dtpReturnDue.Value Is Nothing) AndAlso dtpReturnDue.Value < dtpAgreementStarts.Value Then
            CoreFunctions.ShowErrorMessage("Return Due date must be after Agreement Start date", "Resource Hire / Loan")
            Return False
        Else
            ' Billing type and remission are required only for hires, so a loan passes with both
            ' empty. A remission value is needed only when chkRemission is ticked.
            If tblResourceHireLoan.IsHire Then
                If cbxBillingType.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a Billing Type", "Resource Hire / Loan")
                    Return False
                ElseIf chkRemission.Checked AndAlso cbxRemission.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a remission", "Resource Hire / Loan")
                    Return False
                End If
            End If


            ' Every later check assumes there is at least one requirement row. With none, the
            ' record is refused before any resource, prompt or overlap rules run.
            If tblResourceHireLoan.tblResourceHireLoanRequirements.Count = 0 Then
                CoreFunctions.ShowErrorMessage("Please add at least 1 Requirement before saving the Hire record", "Resource Hire / Loan")
                Return False
            Else

                ' IsMultiResourceHire decides where the resource data is read from: the
                ' requirement and assignment collections of the record, or the single set of
                ' controls on the form such as dtpProvided and chkDateReturned.
                If IsMultiResourceHire Then
                    ' Assignments without a provided date are not compared. Only those dated
                    ' before the agreement start are refused.
                    If tblResourceHireLoan.tblResourceHireLoanRequirements.SelectMany(Function(O) O.tblResourceHireLoanAssignments).Any(Function(O) O.DateProvided.HasValue AndAlso O.DateProvided < dtpAgreementStarts.Value) Then
                        CoreFunctions.ShowErrorMessage("One or more resources have a provided date which is before the hire / loan agreement date", "Resource Hire / Loan")
                        Return False
                    Else
                        ' Comparing the plain count with the distinct count catches a resource
                        ' type used twice. For example, types A, A and B give 3 against 2 and
                        ' fail. Two requirements with no type also collapse into one distinct
                        ' value, so they fail here with the duplicate message before the
                        ' missing-type check below.
                        Dim lngTotalRequirements = tblResourceHireLoan.tblResourceHireLoanRequirements.Count
                        Dim lngDistinctRequirements = tblResourceHireLoan.tblResourceHireLoanRequirements.Select(Function(O) O.ResourceType).Distinct.Count

                        If lngTotalRequirements <> lngDistinctRequirements Then
                            CoreFunctions.ShowErrorMessage("There are duplicate requirement resource types, resource types must be unique.", "Resource Hire / Loan")
                            Return False
                        End If

                        If tblResourceHireLoan.IsHire Then
                            If tblResourceHireLoan.tblResourceHireLoanRequirements.Any(Function(O) O.ActivityRate Is Nothing) Then
                                CoreFunctions.ShowErrorMessage("One or more requirements do not have a charge assigned. Please select a charge.", "Resource Hire / Loan")
                                Return False
                            End If
                        End If

                        If tblResourceHireLoan.tblResourceHireLoanRequirements.Any(Function(O) O.ResourceType Is Nothing) Then
                            CoreFunctions.ShowErrorMessage("One or more requirements do not have a resource type specified. Please select a resource type.", "Resource Hire / Loan")
                            Return False
                        Else
                            ' When the finance setting BillByResourceRequirement is on, each
                            ' requirement's Quantity is compared with its number of assignments.
                            ' Quantity 3 with 2 assignments is listed, and so is Quantity 1 with 2
                            ' assignments, because any difference counts, not only a shortfall.
                            If ParameterFinance.tblParameterFinance(ConnectionKey).BillByResourceRequirement Then
                                Dim strText As New Text.StringBuilder
                                Dim intMissing As Integer = 0
                                For Each objRequirement In tblResourceHireLoan.tblResourceHireLoanRequirements
                                    If objRequirement.Quantity <> objRequirement.tblResourceHireLoanAssignments.Count Then
                                        ' The heading is added only before the first mismatched
                                        ' requirement. The message therefore reads as one heading
                                        ' followed by one resource type description per mismatch.
                                        If intMissing = 0 Then
                                            strText.AppendLine("Some of your requirements for this hire/loan have not been filled:")
                                            strText.AppendLine()
                                        End If
                                        If objRequirement.ResourceType Is Nothing Then
                                            strText.AppendLine("Unspecified")
                                        Else
                                            ' A fresh ResourceType object is built and disposed
                                            ' for each listed requirement, only to read its
                                            ' description.
                                            Using objResource As New ResourceType(ConnectionKey)
                                                strText.AppendLine(objResource.GetResourceType(objRequirement.ResourceType).ResourceTypeDsc)
                                            End Using
                                        End If
                                        intMissing += 1
                                    End If
                                Next
                                ' intMissing is an Integer used as the condition, so any nonzero
                                ' count opens the prompt. Answering Yes lets the save go ahead
                                ' with the gaps; only No blocks it.
                                If intMissing Then
                                    strText.AppendLine()
                                    strText.AppendLine("Do you want to continue?")

                                    If CoreFunctions.Prompt(strText.ToString, "Assignments Mismatch", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' In single mode the charge comes from cbxActivityRate rather than from each
                    ' requirement, and again only hires need it.
                    If tblResourceHireLoan.IsHire Then
                        If cbxActivityRate.Value Is Nothing Then
                            CoreFunctions.ShowErrorMessage("Please select a Charge", "Resource Hire / Loan")
                            Return False
                        End If
                    End If

                    If (dtpProvided.Value IsNot Nothing) And dtpProvided.Value < dtpAgreementStarts.Value Then
                        CoreFunctions.ShowErrorMessage("One or more resources have a provided date which is before the hire / loan agreement date", "Resource Hire / Loan")
                        Return False
                    End If

                    ' A single-resource form needs either a chosen resource in txtResourceType or
                    ' the requirement resource type option ticked in its place.
                    If (Not chkRequirementResourceType.Checked) AndAlso txtResourceType.Text = "" Then
                        CoreFunctions.ShowErrorMessage("Please select a resource or a requirement resource type", "Resource Hire / Loan")
                        Return False
                    End If
                End If

                ' The return-date prompts below run only when the record holds at least one
                ' assignment, in either mode. In single mode, whether everything is back is read
                ' from chkDateReturned rather than from the assignments.
                If tblResourceHireLoan.tblResourceHireLoanRequirements.
                    SelectMany(Function(O) O.tblResourceHireLoanAssignments).Count > 0 Then

                    Dim blnAllReturned As Boolean = True

                    ' blnAllReturned starts True and is cleared by the first assignment that has
                    ' no return date.
                    If IsMultiResourceHire Then
                        For Each objAssignment In tblResourceHireLoan.tblResourceHireLoanRequirements.
                            SelectMany(Function(O) O.tblResourceHireLoanAssignments)

                            If objAssignment.DateReturned Is Nothing Then
                                blnAllReturned = False

                                Exit For
                            End If

                        Next
                    Else
                        If Not chkDateReturned.Checked Then blnAllReturned = False
                    End If

                    If blnAllReturned Then
                        If Not chkAgreementEndDate.Checked Then
                            ' The offer to close the agreement appears only when everything is
                            ' back and no end date is set yet. Accepting it ticks
                            ' chkAgreementEndDate, but because blnAllReturned is True, the
                            ' end-date prompts that follow are skipped.
                            Select Case Tortenix.CoreV4.CoreFunctions.Question("All the resources associated with this hire have been returned. Would you like to set the hire agreement end date to be the same as the last returned date?", "Resource Hire / Loan")
                                Case True
                                    ' Starting from the year 1000, each later return date replaces
                                    ' the stored value, so the loop ends on the latest one. For
                                    ' example, returns on the 3rd and the 12th leave the 12th.
                                    Dim dtmLastReturnedDate As Date = New Date(1000, 1, 1)

                                    If IsMultiResourceHire Then
                                        For Each objAssignment In tblResourceHireLoan.tblResourceHireLoanRequirements.
                                        SelectMany(Function(O) O.tblResourceHireLoanAssignments)

                                            If objAssignment.DateReturned IsNot Nothing AndAlso objAssignment.DateReturned > dtmLastReturnedDate Then
                                                dtmLastReturnedDate = objAssignment.DateReturned.Value
                                            End If
                                        Next
                                    Else
                                        dtmLastReturnedDate = dtpDateReturned.Value
                                    End If

                                    ' Count is used directly as the condition, so any nonzero
                                    ' number of assignments counts as true. The end date is
                                    ' written to both the picker and the record's
                                    ' DateHireAgreementEnds so the two agree.
                                    If tblResourceHireLoan.tblResourceHireLoanRequirements.
                                        SelectMany(Function(O) O.tblResourceHireLoanAssignments).Count Then

                                        chkAgreementEndDate.Checked = True

                                        dtpAgreementEndDate.Value = dtmLastReturnedDate
                                        tblResourceHireLoan.DateHireAgreementEnds = dtmLastReturnedDate
                                    End If
                                ' Declining leaves every date unchanged, and validation carries on
                                ' to the overlap check.
                                Case False
                            End Select
                        End If
                    End If

                    ' This applies when an end date is set but something is still out. An end date
                    ' of today or earlier leads to the return-date offer; a future end date leads
                    ' to the return-due offer.
                    If chkAgreementEndDate.Checked AndAlso (Not blnAllReturned) Then
                        If dtpAgreementEndDate.Value <= Now.Date Then
                            Select Case Tortenix.CoreV4.CoreFunctions.Question("The hire agreement date has been set to a past date or today, and there are resource assignments not marked as returned. Would you like to set the return date of these resource assignments to be the same as the hire agreement end date?", "Resource Hire / Loan")
                                Case True
                                    ' Only assignments still without a return date receive the end
                                    ' date; returned ones keep their own dates. The new return
                                    ' dates then take part in the overlap check below.
                                    If IsMultiResourceHire Then
                                        For Each objAssignment In tblResourceHireLoan.tblResourceHireLoanRequirements.
                                        SelectMany(Function(O) O.tblResourceHireLoanAssignments)

                                            If objAssignment.DateReturned Is Nothing Then

                                                objAssignment.DateReturned = dtpAgreementEndDate.Value

                                            End If
                                        Next
                                    Else
                                        chkDateReturned.Checked = True
                                        dtpDateReturned.Value = dtpAgreementEndDate.Value
                                    End If
                                Case False
                            End Select
                        Else
                            ' blnAllDueSet is cleared by the first assignment without a return due
                            ' date. When every assignment already has one, no return-due prompt is
                            ' shown.
                            Dim blnAllDueSet As Boolean = True

                            If IsMultiResourceHire Then
                                For Each objAssignment In tblResourceHireLoan.tblResourceHireLoanRequirements.
                                SelectMany(Function(O) O.tblResourceHireLoanAssignments)

                                    If objAssignment.DateReturnDue Is Nothing Then
                                        blnAllDueSet = False

                                        Exit For
                                    End If
                                Next
                            Else
                                If Not chkReturnDue.Checked Then blnAllDueSet = False
                            End If

                            If Not blnAllDueSet Then
                                Select Case Tortenix.CoreV4.CoreFunctions.Question("The hire agreement end date has been set to a future date, and there are resource assignments not marked as returned. Would you like to set the return due date of these resource assignments to be the same as the hire agreement end date?", "Resource Hire / Loan")
                                    Case True
                                        ' Every assignment not yet returned gets the end date as
                                        ' its return due date, including ones that already had a
                                        ' different due date. Returned assignments are left alone.
                                        If IsMultiResourceHire Then
                                            For Each objAssignment In tblResourceHireLoan.tblResourceHireLoanRequirements.
                                                SelectMany(Function(O) O.tblResourceHireLoanAssignments)

                                                If objAssignment.DateReturned Is Nothing Then

                                                    objAssignment.DateReturnDue = dtpAgreementEndDate.Value

                                                End If
                                            Next
                                        Else
                                            chkReturnDue.Checked = True

                                            dtpReturnDue.Value = dtpAgreementEndDate.Value
                                        End If
                                    Case False
                                End Select
                            End If
                        End If
                    End If
                End If

                ''Check for overlaps between assignments
                Dim blnOverlapsDetected As Boolean = False

                ' Every assignment is compared with every other across all requirements, so
                ' one resource used under two requirements is still checked. An assignment
                ' paired with itself never matches, because each branch needs a strict date
                ' comparison or two separate assignments. If any compared date is Nothing, the
                ' comparison gives Nothing, which If treats as false, so that branch is skipped.
                For Each objAssignment In tblResourceHireLoan.tblResourceHireLoanRequirements.
                SelectMany(Function(O) O.tblResourceHireLoanAssignments)

                    For Each objCheckAssignment In tblResourceHireLoan.tblResourceHireLoanRequirements.
                    SelectMany(Function(O) O.tblResourceHireLoanAssignments)

                        ' Example with day numbers: A is provided on day 1 and returned on day
                        ' 10, and B is provided on day 5 and returned on day 20. With B outer
                        ' and A as the check, the second branch fires and reports an overlap
                        ' from day 5 to day 10. Two assignments with the same provided date
                        ' match the last branch.
                        If objAssignment.ResourceID = objCheckAssignment.ResourceID Then
                            ''From A back
                            If objCheckAssignment.DateProvided < objAssignment.DateProvided And objCheckAssignment.DateReturned Is Nothing Then
                                ' The checked assignment started earlier and has no return date,
                                ' so it is still out when the outer one begins.
                                CoreFunctions.ShowErrorMessage($"Currently assignments overlap from {objAssignment.DateProvided} onwards, please resolve this issue before saving.", "ResourceHireLoan")
                                Return False
                            ElseIf objCheckAssignment.DateProvided < objAssignment.DateProvided And objCheckAssignment.DateReturned > objAssignment.DateProvided Then
                                CoreFunctions.ShowErrorMessage($"Currently assignments overlap from {objAssignment.DateProvided} to {objCheckAssignment.DateReturned}, please resolve this issue before saving.", "ResourceHireLoan")
                                Return False

                                ''From A forward.
                            ElseIf objAssignment.DateProvided < objCheckAssignment.DateProvided And objAssignment.DateReturned Is Nothing Then
                                CoreFunctions.ShowErrorMessage($"Currently assignments overlap from {objCheckAssignment.DateProvided} onwards, please resolve this issue before saving.", "ResourceHireLoan")
                                Return False
                            ElseIf objAssignment.DateProvided < objCheckAssignment.DateProvided And objAssignment.DateReturned > objCheckAssignment.DateProvided Then
                                CoreFunctions.ShowErrorMessage($"Currently assignments overlap from {objCheckAssignment.DateProvided} to {objAssignment.DateReturned}, please resolve this issue before saving.", "ResourceHireLoan")
                                Return False
                            ElseIf objCheckAssignment.DateProvided > objAssignment.DateProvided And objCheckAssignment.DateReturned < objAssignment.DateReturned Then
                                CoreFunctions.ShowErrorMessage($"Currently assignments overlap from {objCheckAssignment.DateProvided} to {objCheckAssignment.DateReturned}, please resolve this issue before saving.", "ResourceHireLoan")
                                Return False
                            ElseIf objCheckAssignment.DateProvided < objAssignment.DateProvided And objCheckAssignment.DateReturned > objAssignment.DateReturned Then
                                CoreFunctions.ShowErrorMessage($"Currently assignments overlap from {objAssignment.DateProvided} to {objAssignment.DateReturned}, please resolve this issue before saving.", "ResourceHireLoan")
                                Return False
                            ElseIf objCheckAssignment IsNot objAssignment AndAlso objCheckAssignment.DateProvided = objAssignment.DateProvided Then
                                CoreFunctions.ShowErrorMessage($"Currently assignments overlap from {objAssignment.DateProvided}, please resolve this issue before saving.", "ResourceHireLoan")
                                Return False
                            End If

                        End If
                    Next
                Next


                ' This is reached only when no overlap was found. Any dates written by accepted
                ' prompts above are already in the record and the controls at this point.
                Return True
            End If
        End If



    End Function

End Class
