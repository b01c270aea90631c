' Loads teacher pay claims awaiting approval into a collection, lets the user flag the selected
' claims as processed, and saves the flagged claims to the server one at a time. The base class
' answers first for toolbar visibility and commands; this class decides only what the base leaves
' undecided. Approving sets the flags and marks the dialog modified, while SaveRecord calls
' SaveDataAsync, which records each accepted claim so that a later save skips it.
' InitialiseViewModel creates the collection that every other member reads, so it must run first.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class BusManTeacherPayApprovalViewModel
    Inherits DialogViewModel

#Region "Declarations"
    ''' <summary>
    ''' Set only while InitialiseDataloadAsync awaits GetItemsAsync, so the select-checkbox and
    ''' Excel tools stay hidden during a load.
    ''' </summary>
    Private LoadingItems As Boolean
    ''' <summary>
    ''' Claims the server has accepted during this dialog's lifetime. Nothing in this class clears
    ''' it, so it persists across repeated saves.
    ''' </summary>
    Private AcceptedPayClaims As New HashSet(Of TeacherPayClaim_SelectPayClaimApprovalsViewModel)
#End Region

#Region "Properties"

    Public Property TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection As TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection

#End Region


#Region "STANDARD Routines to be included"

    Public Overrides Sub InitialiseViewModel()
        UseStandardMenuActions = False
        ' Created before the base initialisation runs, with this view model passed as the first
        ' argument and Nothing as the second.
        TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection = New TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection(Me, Nothing)
        MyBase.InitialiseViewModel()
    End Sub

#Region "Toolbar and Menu Button Methods"

    Public Overrides Function DefineMenuToolBar() As System.Collections.Generic.List(Of ToolBarItem)

        ' The base fills ToolBarItems first, so the items below are appended after its entries.
        ' The base call's return value is ignored because the same list is returned at the end.
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExportToExcel", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Excel", "Open Grid in Excel"), .ButtonPath = "ExportToExcel",
             .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportToExcel"),
             .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ExportToExcel")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ApprovePayClaim", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ApprovePayClaim", "Approve Payclaim"), .ButtonPath = "ApprovePayClaim",
             .ToolBarItemVisibleAction = Function() ShowToolBarTool("ApprovePayClaim"),
             .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ApprovePayClaim")})


        ' Communication tools are added last, after the approve button.
        DefineCommunicationTools()

        Return ToolBarItems

    End Function

    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        ' Mail, SMS and secure message need at least one selected row. A journal entry needs
        ' exactly one, so selecting two rows hides it. Unknown keys return False, never Nothing.
        Select Case ToolBarItemKey

            Case "SendMail"

                If TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList.Count > 0 Then

                    Return True

                Else

                    Return False

                End If

            Case "SendSMS"

                If TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList.Count > 0 Then
                    Return True

                Else

                    Return False
                End If

            Case "SecureMessage"

                If TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList.Count > 0 Then

                    Return True

                Else

                    Return False
                End If

            Case "AddJournalEntry"

                If TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList.Count = 1 Then

                    Return True

                Else

                    Return False

                End If

            Case Else

                Return False

        End Select

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Dim showTool As Boolean?

        showTool = MyBase.ShowToolBarTool(ToolBarItemKey)

        ' A base answer with a value always wins. Keys not listed below fall through and return
        ' Nothing.
        If Not showTool.HasValue Then

            Select Case ToolBarItemKey

                Case "SelectCheckBox"

                    Return Not LoadingItems AndAlso TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList.Any

                Case "ExportToExcel"

                    Return Not LoadingItems AndAlso TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.VmFilteredList.Count > 0

                Case "ApprovePayClaim"

                    ' Unlike the other cases, this case first checks that the collection and its
                    ' selection list exist.
                    Return TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection IsNot Nothing AndAlso
                        TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList IsNot Nothing AndAlso
                        TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList.Count > 0

            End Select

        End If

        Return showTool

    End Function

#End Region

#End Region

#Region "Custom Commands"

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim commandReplyContext As CommandReplyContext

        commandReplyContext = Await MyBase.ProcessCommandAsync(Param)

        ' The base gets the first chance at every command, and its reply is returned unchanged
        ' when it handles one.
        If Not commandReplyContext.CommandProcessed Then

            Select Case CStr(Param)

                Case "ExportToExcel"

                    ExportGridToExcel(TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection)

                    Return New CommandReplyContext(True)

                Case "ApprovePayClaim"
                    Dim x As TeacherPayClaim_SelectPayClaimApprovalsViewModel

                    ' Only the selected rows are flagged, and nothing is sent until SaveRecord
                    ' runs. The flags are never cleared here, so a flagged claim stays flagged.
                    For Each x In TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.SelectedViewModelList
                        x.PayclaimProcessed = True
                    Next

                    ' Refreshes the list so the grid shows the changed flags, keeping the current
                    ' record by the collection's own setting.
                    TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentRecordByCollection)

                    ' Marks unsaved changes; SaveRecord clears this only on full success.
                    Modified = True

                    Return New CommandReplyContext(True)

                Case "SaveRecord"

                    Dim serverReplyContext As ServerReplyContext

                    ' Modified is cleared only when every flagged claim succeeds. After a
                    ' failure the flags stay set, and saving again sends only the flagged
                    ' claims not yet accepted.
                    serverReplyContext = Await SaveDataAsync()

                    If Not serverReplyContext.Success Then

                        ' On failure the flags stay set and Modified remains true, so the user can
                        ' simply save again.
                        DisplayErrorMessage("Update Details", serverReplyContext.ErrorContext)

                    Else

                        Modified = False

                    End If

                    Return New CommandReplyContext(True)

                Case Else

                    ' Any command not handled above goes to the communication handler, and its
                    ' reply is returned as is.
                    Return Await ProcessCommunicationCommandAsync(CStr(Param))

            End Select

        End If

        Return commandReplyContext

    End Function

#End Region

#Region "Data Endpoints"

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' The flag is cleared after the await, so the toolbar hides the load-dependent tools for
        ' the whole fetch.
        LoadingItems = True

        Dim serverReplyContext As ServerReplyContext = Await TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.GetItemsAsync()

        LoadingItems = False

        Return serverReplyContext

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim serverReplyContext As ServerReplyContext

        ' Sends every claim in the full list flagged as processed, not only the selected or
        ' filtered rows, except those the server has already accepted. The loop stops at the
        ' first failure and returns that reply, so claims sent before it stay sent and later ones
        ' are not tried.
        For Each teacherPayClaimApprovalViewModel As TeacherPayClaim_SelectPayClaimApprovalsViewModel In TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection.VmList.Where(Function(x) x.PayclaimProcessed)

            ' Skips claims already accepted, so retrying after a partial failure does not resend
            ' them.
            If AcceptedPayClaims.Contains(teacherPayClaimApprovalViewModel) Then Continue For

            serverReplyContext = Await teacherPayClaimApprovalViewModel.ProcessPayClaimAsync()

            If Not serverReplyContext.Success Then

                Return serverReplyContext

            End If

            ' Recorded only after a successful reply, so a failed claim is sent again on the next
            ' save.
            AcceptedPayClaims.Add(teacherPayClaimApprovalViewModel)

        Next

        ' Returned once every flagged claim has been accepted or skipped, including when no claim
        ' is flagged. Its Success value is whatever the default constructor sets.
        Return New ServerReplyContext

    End Function

#End Region

End Class
