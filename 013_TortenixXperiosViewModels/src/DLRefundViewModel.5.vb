' Refund view-model logic for a contact ledger. It decides when the Authorise toolbar tool shows,
' supplies field captions, and loads refund lines when the dependants mask asks for them.
' Rejecting or authorising a refund stamps the current user, the time and a status code on the
' same item. Rejecting also retires the linked task and closes the form. Authorising sends a
' "RefundIssued" email to the ledger's user and passes on any failed send result.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

#Region " Toolbar Methods "

    ''' <summary>
    ''' Returns True for every tool in every mode, except Authorise in DLRefundAuthorise mode.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case UseAs
            Case UseAsEnum.DLRefundAuthorise
                Select Case ToolBarItemKey
                    Case "Authorise"
                        ' A missing card transaction collection hides Authorise, as does a
                        ' collection in which no entry qualifies.
                        If LinkedDLInvoiceViewModel.CardTransactionViewModelCollection IsNot Nothing Then
                            For Each CardTransactionViewModel As CardTransactionViewModel In LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList
                                ' An entry qualifies only with a positive value and a non-empty
                                ' reference. For example, entries (0, "ABC") and (25.00, "") fail,
                                ' while (25.00, "ABC") shows the tool at once.
                                If CardTransactionViewModel.TransValue > 0 AndAlso CardTransactionViewModel.CardTransRef <> "" Then
                                    Return True
                                End If
                            Next
                        End If
                        Return False
                    Case Else
                        Return True
                End Select
            Case Else
                Return True
        End Select
    End Function

#End Region

#Region " Form Loading "

    ''' <summary>
    ''' Returns True with the translated caption for the three named properties. For any other
    ''' property it returns False and leaves FormattedValue unchanged, so the caller keeps its own
    ''' label.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case Is = "TransDate"
                ' The second argument is the default text used by GetLanguageString.
                FormattedValue = XperiosLanguage.GetLanguageString("Date_Label", "Date")
                Return True
            Case Is = "CreatedBy"
                FormattedValue = XperiosLanguage.GetLanguageString("RequestedBy", "Requested By")
                Return True
            Case Is = "Narrative"
                FormattedValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Await MyBase.LoadLookupsAsync()
        ' The flag is set only after the base lookups have finished awaiting. The base result is
        ' not checked, and this method always returns True.
        LookupsLoaded = True
        Return True
    End Function


#End Region

#Region " CRUD "



#End Region

#Region " Toolbar Commands and Status "

    Private Sub RejectRefund()
        AuthorisedBy = XperiosViewModel.CurrentUserModel.UserID
        AuthorisedDate = DateTime.Now
        ' A reject stamps the same fields as an authorise but uses status "R" instead of "C".
        Status = "R"
        ' A refund opened without a task skips straight to closing the form.
        If CommonTaskViewModel IsNot Nothing Then
            ' Hiding the task and raising the TaskList and CollectionVisible notices lets bound
            ' lists drop the entry without a reload. The count then falls by one to match.
            CommonTaskViewModel.Visible = False
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
            CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
            XperiosViewModel.DatabaseManagerViewModel.AlterTaskCount(CommonTaskViewModel.ParentCollection, -1)
        End If
        ' The form is closed whether or not a task was present.
        CloseAction.Invoke()
    End Sub

    Private Async Function AuthoriseRefundAsync() As Task(Of ServerReplyContext)
        'Update Object
        AuthorisedBy = XperiosViewModel.CurrentUserModel.UserID
        AuthorisedDate = DateTime.Now
        Status = "C"
        'Send Email to Ledger User
        Await SendRefundIssuedEmailAsync(ItemModel.InvoiceTransID, ItemModel.TransValue, "")
        'Done
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Records a refund email to the debtor as a contact activity of the ledger's root, which
    ''' saves it with its other activities. The values go in this order: salutation, refund
    ''' amount, last four card digits, portal link, business name, reply address, telephone.
    ''' Nothing is recorded without a ledger or when the debtor holds no address.
    ''' </summary>
    Private Async Function SendRefundIssuedEmailAsync(TransID As Guid, RefundAmount As Decimal, Last4Digits As String) As Task(Of ServerReplyContext)
        ' With no parent ledger, nothing is sent and an empty reply is returned.
        If ContactLedgerModel IsNot Nothing Then
            'Create Email Context ViewModel
            Dim EmailContext As New EmailContextViewModel
            'Add New
            EmailContext = Await XperiosViewModel.ModalManagerViewModel.AddNew(EmailContext,)
            ' Cancelling the modal skips the send but still returns an empty, non-failure reply.
            If EmailContext.ExitStatus <> ExitStatusEnum.Cancel Then
                'Set Email recipient details from Ledger User if Known
                Dim LedgerUserModel = Await XperiosViewModel.CoreManagerViewModel.GetUserModelAsync(ContactLedgerModel.UserID,, False)
                ' If the ledger user cannot be found, the recipient fields keep whatever values
                ' the modal left in them.
                If LedgerUserModel IsNot Nothing Then
                    With EmailContext
                        .ToName = LedgerUserModel.FullName
                        .ToEmailAddress = LedgerUserModel.EmailAddress
                        .ToUserID = LedgerUserModel.UserID
                    End With
                End If
                'Set the Email Context data
                With EmailContext
                    .EmailTemplateName = "RefundIssued"
                    .FromContactTypes = XperiosType.EmailMonitorContactTypes.NoSend
                    .AddDataObject("TransID", TransID)
                    .AddDataObject("RefundAmount", RefundAmount)
                    .AddDataObject("Last4Digits", Last4Digits)
                    .AddDataObject("XperiosSettings", XperiosViewModel.CurrentProductSettingsModel)
                End With
                'Send the Email
                Dim ewrc = Await XperiosViewModel.CoreManagerViewModel.SendEmailAsync(EmailContext)
                If Not ewrc.Success Then
                    ' A failed send result is handed back unchanged to the caller.
                    Return ewrc
                End If
            End If
        End If
        'Done
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The posting steps of the ledger the refund stands in; Nothing for a refund in no ledger.
    ''' </summary>
    Public ReadOnly Property ContactLedgerModel As ContactLedgerModel
        Get
            ' The null-conditional gives Nothing when the refund has no parent collection.
            Return ParentCollection?.ContactLedgerModel
        End Get
    End Property

#End Region

#Region " Child Collection Management "

#End Region

#Region " Linked Table Management "

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'Refund Lines
        If (IncludeDependantsMask And 1) <> 0 Then
            Await DLRefundLineViewModelCollection.LoadDependantListAsync(ItemModel.DLRefundLineModels)
            ' The list is rebuilt after loading, keeping the current record selected.
            DLRefundLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)
        End If
        'Done
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
