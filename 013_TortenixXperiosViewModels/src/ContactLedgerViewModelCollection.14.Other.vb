Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ServerClient
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosAppModel

Partial Public Class ContactLedgerViewModelCollection
    ''' <summary>
    ''' The weblink guid is created first so the basket and the emailed link share it.
    ''' </summary>
    Public Async Function SendFeesAppliedEmailAsync(ByVal DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)
        Dim WebLinkProxy As New WebLinkProxy
        With DLInvoiceViewModel
            Dim WebLinkGuid As Guid = Guid.NewGuid
            'Need to create and then checkout the basket so that we can get a new bakset number
            'Onec we have the basket guid we can have access to it through the weblink page
            Await WebLinkProxy.NewBasket(WebLinkGuid)

            Dim Recipient = .Debtor_Email

            ' For individuals the surname is added after the email address in Recipient.
            If .Debtor_Individual Then
                Recipient += " " & .Debtor_Surname
            End If

            Dim Subject = "Fees Statement"

            Await SendContactEmail(WebLinkGuid, "", Recipient, Subject, MessageContentTemplateModel.MessageContentTypeEnum.SendInvoiceViaText)

        End With

    End Function
    ''' <summary>
    ''' Nothing is charged when the activity has no model or the ledger has no fee waiting to be
    ''' invoiced.
    ''' </summary>
    Public Async Function CreateSTDInvoiceAsync(ByVal PupilActivityViewModel As IPupilActivityViewModel,
                                                  ByVal InvoiceDate As Date, ByVal LedgerCode As Guid,
                                                  ByVal AcademicYearTerm As Nullable(Of Guid),
                                                  ByVal InvoiceFrequency As String,
                                                  Optional ByVal Tags As String = "") As Task(Of ServerReplyContext)

        With PupilActivityViewModel
            If .ItemModel Is Nothing Then
                Exit Function
            End If
            'check if the fees are in place
            If Await LedgerCode.HasFeeThatNeedsToBeInvoiced() Then
                ' A tag "Tag:DateOfLeaving:abc" passes "abc", the third colon-separated part;
                ' any later colon-separated part is dropped, and other tags pass Nothing.
                Dim cc = Await AddCustomerCharge(.PupilContactDestination, .ItemModel.StudentActivityModel.ActivtyID,
                                                         .PupilActivityItemModel.DestinationID, LedgerCode,
                                                         InvoiceDate, If(Tags.StartsWith("Tag:DateOfLeaving:"), Tags.Split(":")(2), Nothing)) 'create future dated charge

            End If

        End With

    End Function


End Class
