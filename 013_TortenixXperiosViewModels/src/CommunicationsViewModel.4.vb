' Holds the communications dialog's template loading, toolbar refresh debouncing, SMS credit
' lookup and exit guard. LoadTemplatesAsync fills the shared HTMLTemplates list from
' MessageContentTemplateProxy lookups, one lookup or more per requested content type.
' DelayedToolbarRefreshAsync reads HTMLBodyChangedTime, which is set outside this file, to decide
' whether a refresh is still due. OKToExitAsync checks Modified before any message-sending dialog
' closes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel
    Implements ICommunicationsViewModel

    ''' <summary>
    ''' Appends templates for each requested type in list order. The first failed lookup returns its
    ''' reply at once and keeps the templates already added. Calling again without ClearList adds
    ''' duplicates, each with a new Guid.
    ''' </summary>
    Public Async Function LoadTemplatesAsync(EmailTemplateTypeFilterList As List(Of MessageContentTemplateModel.MessageContentTypeEnum),
                                             Optional ClearList As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

        ' The list is replaced only when it is missing or ClearList is set; otherwise new
        ' templates are added after the existing ones.
        If HTMLTemplates Is Nothing OrElse ClearList Then
            HTMLTemplates = New List(Of HTMLTemplate)
        End If

        For Each emailTemplateType In EmailTemplateTypeFilterList
            ' UI content templates come from a single lookup and have no fallback when it returns
            ' nothing.
            If emailTemplateType = MessageContentTemplateModel.MessageContentTypeEnum.MessageContentUI Then
                Using dataProxy As New MessageContentTemplateProxy()
                    Dim resultUser = Await dataProxy.MessageContentTemplateLookupByMessageContentTypeAsync(emailTemplateType)
                    If Not resultUser.Success Then
                        Return resultUser.ToServerReplyContext
                    Else
                        For Each templateItem In resultUser.ModelList
                            Dim template As New HTMLTemplate() With
                            {
                                .TemplateID = Guid.NewGuid(),
                                .TemplateDsc = templateItem.MessageContentTemplateDsc,
                                .HTML = templateItem.MessageContentTemplate,
                                .SubsTags = templateItem.SubstitutionTags,
                                .TemplateType = emailTemplateType
                            }
                            HTMLTemplates.Add(template)
                        Next
                    End If
                End Using
            Else
                Dim resultCustomer As ServerLKModelListReplyContext(Of LKMessageContentTemplateModel) = Nothing
                Using dataProxy As New MessageContentTemplateProxy()
                    resultCustomer = Await dataProxy.MessageContentTemplateLookupByMessageContentTypeAsync(emailTemplateType)
                    If Not resultCustomer.Success Then
                        Return resultCustomer.ToServerReplyContext
                    End If
                End Using

                'If no templates on customer level then get the defauls templates at corp level
                If resultCustomer.ModelList.Count = 0 Then
                    ' The fallback result replaces resultCustomer. If it is also empty, nothing is
                    ' added for this type, and that is not an error.
                    Using dataProxy As New MessageContentTemplateProxy(True, False)
                        resultCustomer = Await dataProxy.MessageContentTemplateLookupByMessageContentTypeAsync(emailTemplateType)
                        If Not resultCustomer.Success Then
                            Return resultCustomer.ToServerReplyContext
                        End If
                    End Using
                End If

                For Each templateItem In resultCustomer.ModelList
                    Dim template As New HTMLTemplate() With
                    {
                        .TemplateID = Guid.NewGuid(),
                        .TemplateDsc = templateItem.MessageContentTemplateDsc,
                        .HTML = templateItem.MessageContentTemplate,
                        .SubsTags = templateItem.SubstitutionTags,
                        .TemplateType = emailTemplateType
                    }
                    HTMLTemplates.Add(template)
                Next
            End If
        Next

        Return New ServerReplyContext()

    End Function
    ''' <summary>
    ''' Debounces refreshes after body edits. Each call waits 500 ms and refreshes only if no edit
    ''' was recorded in the last 500 ms. For example, with edits at 0 and 300 ms, the first wake at
    ''' 500 ms is skipped because 300 plus 500 is 800. The second wake at 800 ms refreshes.
    ''' </summary>
    Private Async Function DelayedToolbarRefreshAsync() As Threading.Tasks.Task

        Await Task.Delay(500) '<-------------------------------------- DELAYED SCENARIO

        If DateTime.Now >= HTMLBodyChangedTime.AddMilliseconds(500) Then
            ToolbarCoordinator.RefreshToolbarOnce()
        End If

    End Function


    Private Async Function GetRemainingTextsAsync() As Threading.Tasks.Task(Of ServerReplyContext)

        Dim viewModelContext As New ContactActivity_SMSActivityViewModelCollection(RootViewModel, Me)
        Dim result = Await viewModelContext.GetItemsAsync()
        If result.Success Then
            ' Only the first item counts: purchased minus used, so 100 minus 37 gives 63. With no
            ' items the result is 0. On a failed lookup the old value and notifications stay
            ' unchanged.
            Me.RemainingMessageCredits =
                If(result.ModelList.Count > 0,
                   result.ModelList(0).SMSPurchased - result.ModelList(0).SMSCreditsUsed,
                   0)
            ' Raised for the dependent properties, because their values are derived from
            ' RemainingMessageCredits.
            RaisePropertyChanged("RemainingTexts")
            RaisePropertyChanged("NoOfTexts_Label")
        End If
        ' The reply is returned on both success and failure, so callers must check it.
        Return result.ToServerReplyContext

    End Function


    Public Overrides Async Function OKToExitAsync() As Threading.Tasks.Task(Of Boolean)

        ' Only the three sending modes ask for confirmation; every other mode uses the base rule.
        If CommunicationMode = CommunicationModeEnum.SMS OrElse
            CommunicationMode = CommunicationModeEnum.Email OrElse
            CommunicationMode = CommunicationModeEnum.SecureMessage Then
            If Modified Then 'New=Modified
                If Question("Exit Dialog", "Would you like to exit without sending the message?", False) Then
                    ' Clearing Modified stops later exit checks from asking the question again.
                    Modified = False
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End If
        Return Await MyBase.OKToExitAsync()

    End Function


End Class
