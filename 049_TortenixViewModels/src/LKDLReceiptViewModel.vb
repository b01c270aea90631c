' Presents one receipt record for display by wrapping a single LKDLReceiptModel and exposing each
' of its fields through a value property, a label, a visibility flag and, for some fields, a
' formatted string. GetItem fetches the record through the receipt data proxy and stores it in
' LKDLReceiptModel, and every value property reads that one shared model, falling back to fixed
' values in design mode or while no model is set. Label and formatted getters first offer the
' field name to the inherited UserGetLabelDsc and UserGetFormattedValue hooks and build their own
' text only when the hook returns False. Visibility getters ask UserCodeCheckVisibility for a
' per-field setting, and in the Automatic case they read the field's value, so they change as soon
' as the model does.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

''' <summary>
''' Display layer for a receipt row, built on LKBaseViewModel and exposed to the rest of the program
''' through ILKDLReceiptViewModel.
''' </summary>
Public Class LKDLReceiptViewModel
   Inherits LKBaseViewModel
   Implements ILKDLReceiptViewModel


   ''' <summary>
   ''' The OrElse short-circuits, so LKDLReceiptModel is never dereferenced while it is Nothing, and
   ''' an unloaded view model reports a fixed Guid instead of throwing.
   ''' </summary>
   Public Overrides ReadOnly Property ID As Guid
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            Return LKDLReceiptModel.ID
         End If
      End Get
   End Property
   ''' <summary>
   ''' The only state the field properties read; GetItem assigns it after a successful lookup, but
   ''' the setter is public, so any caller can swap the record and every getter follows immediately.
   ''' </summary>
   Public Property LKDLReceiptModel As LKDLReceiptModel Implements ILKDLReceiptViewModel.LKDLReceiptModel

   ''' <summary>
   ''' The names of the row's fields, as DLReceiptViewModel reads them through GetValue.
   ''' </summary>
   Public Class Indexes
      ''' <summary>
      ''' These keys are the same text the getters below pass as literals to the user hooks, so
      ''' renaming a field means changing both the constant and each literal.
      ''' </summary>
      Public Const ID As String = "ID"
      Public Const TransNo As String = "TransNo"
      Public Const TransDate As String = "TransDate"
      Public Const TransValue As String = "TransValue"
      Public Const ReceiptType As String = "ReceiptType"
      Public Const Narrative As String = "Narrative"
      Public Const ChequeNo As String = "ChequeNo"
      Public Const Debtor As String = "Debtor"
      Public Const InvoiceTransID As String = "InvoiceTransID"
      Public Const CardTransaction As String = "CardTransaction"
      Public Const PaySlipNo As String = "PaySlipNo"
      Public Const PaySlipDate As String = "PaySlipDate"
   End Class

   'Declarations for TransID

   Public ReadOnly Property TransID_Label As String
      Get
         Dim Result As String = ""
         ' UserGetLabelDsc fills Result by reference when it returns True; otherwise the text
         ' service is asked for the "TransID" key with "Trans ID" as its fallback, and every other
         ' _Label getter in this class follows the same two-step pattern.
         If Not UserGetLabelDsc("TransID", Result) Then Result = EnsembleViewModel.GetTextString("TransID", "Trans ID")
         Return Result
      End Get
   End Property

   Public ReadOnly Property TransID_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransID")
         ' Hidden and Visible override everything; Automatic is where a field may decide from its
         ' own value, and for TransID it always shows.
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               Return True
            ' Any enum value not matched above hides the field, so a new visibility mode added
            ' elsewhere will hide every field here until it is handled.
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for TransNo
   Public ReadOnly Property TransNo As Integer Implements ILKDLReceiptViewModel.TransNo
      Get
         ' Design mode and a missing model share this branch, so before GetItem succeeds the view
         ' shows 1 rather than 0, and TransNo_Visible then reports True under Automatic.
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            Return 1
         Else
            Return LKDLReceiptModel.TransNo
         End If
      End Get
   End Property

   Public ReadOnly Property TransNo_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("TransNo", Result) Then Result = EnsembleViewModel.GetTextString("TransNo", "Trans No")
         Return Result
      End Get
   End Property

   Public ReadOnly Property TransNo_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransNo")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' Zero is treated as "no number"; with a loaded model whose TransNo is 0, Automatic
               ' hides the field, while Hidden/Visible ignore the value.
               If TransNo = 0 Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for TransDate
   Public ReadOnly Property TransDate As Date Implements ILKDLReceiptViewModel.TransDate
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            ' CDate parses this text with the current culture, giving the first of January 2000 as
            ' the design-time date.
            Return CDate("01-Jan-2000")
         Else
            Return LKDLReceiptModel.TransDate
         End If
      End Get
   End Property

   Public ReadOnly Property TransDate_Formatted As String
      Get
         Dim UserResult As String = ""
         If Not UserGetFormattedValue("TransDate", UserResult) Then
            ' Date formatting uses the thread's UI culture for month names; the design-time date
            ' renders as "01-Jan-00" under an English UI culture.
            UserResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
         End If
         Return UserResult
      End Get
   End Property

   Public ReadOnly Property TransDate_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("TransDate", Result) Then Result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
         Return Result
      End Get
   End Property

   Public ReadOnly Property TransDate_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransDate")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' Comparing a Date to Nothing tests against Date's default value (midnight, 1
               ' January 0001), so only that exact value hides the field; any real transaction
               ' date keeps it visible.
               If TransDate = Nothing Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for TransValue
   Public ReadOnly Property TransValue As Decimal Implements ILKDLReceiptViewModel.TransValue
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            Return 1D
         Else
            Return LKDLReceiptModel.TransValue
         End If
      End Get
   End Property

   Public ReadOnly Property TransValue_Formatted As String
      Get
         Dim UserResult As String = ""
         If Not UserGetFormattedValue("TransValue", UserResult) Then
            ' Unlike the date getters, "{0:c}" is formatted with the thread's CurrentCulture
            ' rather than CurrentUICulture, so currency symbol and separators follow the regional
            ' setting; the design-time value 1 shows as "$1.00" under en-US.
            UserResult = String.Format("{0:c}", TransValue)
         End If
         Return UserResult
      End Get
   End Property

   Public ReadOnly Property TransValue_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("TransValue", Result) Then Result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
         Return Result
      End Get
   End Property

   Public ReadOnly Property TransValue_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TransValue")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' A zero amount counts as empty under Automatic, so a receipt for 0 is hidden
               ' unless the visibility hook returns Visible.
               If TransValue = 0D Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for ReceiptType
   Public ReadOnly Property ReceiptType As Byte Implements ILKDLReceiptViewModel.ReceiptType
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            ' The design-time code 0 maps to "Cash" in ReceiptType_Formatted.
            Return 0
         Else
            Return LKDLReceiptModel.ReceiptType
         End If
      End Get
   End Property

   Public ReadOnly Property ReceiptType_Formatted As String
      Get
         Dim UserResult As String = ""
         If Not UserGetFormattedValue("ReceiptType", UserResult) Then
            ' Only codes 0 to 5, 8 and 9 have built-in text; 6, 7 and anything from 10 upward fall
            ' to Case Else and format as an empty string, while ReceiptType_Visible still reports
            ' True under Automatic.
            Select Case Me.ReceiptType
               Case 0
                  UserResult = "Cash"
               Case 1
                  UserResult = "Cheque"
               Case 2
                  UserResult = "Other"
               Case 3
                  UserResult = "Card"
               Case 4
                  UserResult = "Online"
               Case 5
                  UserResult = "External System"
               Case 8
                  UserResult = "Returned"
               Case 9
                  UserResult = "None"
               Case Else
                  UserResult = ""
            End Select
         End If
         Return UserResult
      End Get
   End Property

   Public ReadOnly Property ReceiptType_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("ReceiptType", Result) Then Result = EnsembleViewModel.GetTextString("ReceiptType", "Receipt Type")
         Return Result
      End Get
   End Property

   Public ReadOnly Property ReceiptType_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ReceiptType")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' Automatic always shows the receipt type, even for codes that format as empty.
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for Narrative
   Public ReadOnly Property Narrative As String Implements ILKDLReceiptViewModel.Narrative
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            ' In design mode or with no model the narrative is this literal text, which is
            ' non-empty and so visible under Automatic.
            Return "(Narrative Value)"
         Else
            Return LKDLReceiptModel.Narrative
         End If
      End Get
   End Property

   Public ReadOnly Property Narrative_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Narrative", Result) Then Result = EnsembleViewModel.GetTextString("Narrative", "Narrative")
         Return Result
      End Get
   End Property

   Public ReadOnly Property Narrative_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Narrative")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' In Visual Basic a Nothing string compares equal to "", so a narrative that is
               ' Nothing or empty is hidden under Automatic.
               If Narrative = "" Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for ChequeNo
   Public ReadOnly Property ChequeNo As String Implements ILKDLReceiptViewModel.ChequeNo
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            Return "(ChequeNo Value)"
         Else
            Return LKDLReceiptModel.ChequeNo
         End If
      End Get
   End Property

   Public ReadOnly Property ChequeNo_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("ChequeNo", Result) Then Result = EnsembleViewModel.GetTextString("ChequeNo", "Cheque No")
         Return Result
      End Get
   End Property

   Public ReadOnly Property ChequeNo_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ChequeNo")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' Same rule as Narrative: Nothing or empty cheque numbers hide the field under
               ' Automatic.
               If ChequeNo = "" Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for Debtor
   Public ReadOnly Property Debtor As Guid Implements ILKDLReceiptViewModel.Debtor
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            ' Debtor is a non-nullable Guid, so it is returned directly with no HasValue check.
            Return LKDLReceiptModel.Debtor
         End If
      End Get
   End Property

   Public ReadOnly Property Debtor_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Debtor", Result) Then Result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
         Return Result
      End Get
   End Property

   Public ReadOnly Property Debtor_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Debtor")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' Automatic always shows the debtor, whatever Guid the model holds.
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for InvoiceTransID
   Public ReadOnly Property InvoiceTransID As Guid Implements ILKDLReceiptViewModel.InvoiceTransID
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            Return LKDLReceiptModel.InvoiceTransID
         End If
      End Get
   End Property

   Public ReadOnly Property InvoiceTransID_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("InvoiceTransID", Result) Then Result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
         Return Result
      End Get
   End Property

   Public ReadOnly Property InvoiceTransID_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("InvoiceTransID")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' As with Debtor, Automatic never hides the invoice link based on its value.
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for CardTransaction
   Public ReadOnly Property CardTransaction As Guid? Implements ILKDLReceiptViewModel.CardTransaction
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            ' Design mode and a missing model both return a non-null Guid here, so
            ' CardTransaction_Visible shows the field under Automatic until a model with no card
            ' transaction is loaded.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            ' The model's nullable value is passed through unchanged when present; when absent the
            ' getter returns Nothing, which the Automatic visibility check relies on.
            If LKDLReceiptModel.CardTransaction.HasValue Then
               Return LKDLReceiptModel.CardTransaction
            Else
               Return Nothing
            End If
         End If
      End Get
   End Property

   Public ReadOnly Property CardTransaction_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("CardTransaction", Result) Then Result = EnsembleViewModel.GetTextString("CardTransaction", "Card Transaction")
         Return Result
      End Get
   End Property

   Public ReadOnly Property CardTransaction_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CardTransaction")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' Is Nothing on a Guid? is True only when it has no value, so a receipt without a
               ' card transaction hides the field.
               If CardTransaction Is Nothing Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for PaySlipNo
   Public ReadOnly Property PaySlipNo As String Implements ILKDLReceiptViewModel.PaySlipNo
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            Return "(PaySlipNo Value)"
         Else
            Return LKDLReceiptModel.PaySlipNo
         End If
      End Get
   End Property

   Public ReadOnly Property PaySlipNo_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("PaySlipNo", Result) Then Result = EnsembleViewModel.GetTextString("PaySlipNo", "Pay Slip No")
         Return Result
      End Get
   End Property

   Public ReadOnly Property PaySlipNo_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaySlipNo")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' Nothing or empty slip numbers hide the field under Automatic.
               If PaySlipNo = "" Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   'Declarations for PaySlipDate
   Public ReadOnly Property PaySlipDate As Date? Implements ILKDLReceiptViewModel.PaySlipDate
      Get
         If Bootstrapper.isDesignMode OrElse LKDLReceiptModel Is Nothing Then
            ' As with CardTransaction, the design-time path yields a value, so the date is visible
            ' and formatted in the designer.
            Return CDate("01-Jan-2000")
         Else
            If LKDLReceiptModel.PaySlipDate.HasValue Then
               Return LKDLReceiptModel.PaySlipDate
            Else
               Return Nothing
            End If
         End If
      End Get
   End Property

   Public ReadOnly Property PaySlipDate_Formatted As String
      Get
         Dim UserResult As String = ""
         If Not UserGetFormattedValue("PaySlipDate", UserResult) Then
            ' Without a slip date the hook's fallback leaves the text empty instead of formatting
            ' a missing value.
            If PaySlipDate IsNot Nothing Then
               ' Same dd-MMM-yy pattern and UI culture as TransDate_Formatted, so both dates
               ' display consistently.
               UserResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaySlipDate)
            End If
         End If
         Return UserResult
      End Get
   End Property

   Public ReadOnly Property PaySlipDate_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("PaySlipDate", Result) Then Result = EnsembleViewModel.GetTextString("PaySlipDate", "Pay Slip Date")
         Return Result
      End Get
   End Property

   Public ReadOnly Property PaySlipDate_Visible As Boolean
      Get
         Dim Result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaySlipDate")
         Select Case Result
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
               ' A receipt with no pay slip date hides this field under Automatic.
               If PaySlipDate Is Nothing Then Return False
               Return True
            Case Else : Return False
         End Select
      End Get
   End Property

   Public Overrides ReadOnly Property AbbrvDsc As String
      Get
         ' GetAbbrv gets the first say; only an empty result triggers the fallback below.
         Dim Result As String = GetAbbrv()

         If Result = "" Then
            ' The fallback abbreviates DisplayName, which itself comes from GetDisplayName, so
            ' changing the display name also changes the abbreviation when no explicit one exists.
            Result = CoreFunctions.GetAbbreviation(DisplayName)
         End If
         Return Result
      End Get
   End Property

   Public Overrides ReadOnly Property DisplayName As String
      Get
         ' DisplayName has no design-mode or model-based fallback here; it is whatever
         ' GetDisplayName returns.
         Dim Result As String = GetDisplayName()
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Loads one receipt by ID and, on success, replaces the model every field property reads;
   ''' callers must await it before reading field values, or they will see the design-time values.
   ''' </summary>
   Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
      ' A new proxy is created for each call, so no connection state is kept in this view model
      ' between lookups.
      Dim clsProxy As New DataProxy.DLReceiptProxy()
      ' The ID is sent with False as the second argument, and the reply carries both a Success
      ' flag and the model.
      Dim serverResult As ServerLKModelReplyContext(Of LKDLReceiptModel) = Await clsProxy.DLReceiptLookupItemAsync(ID, False)

      'Now we check to see if the operation was successful.
      If Not serverResult.Success Then Return serverResult.ToServerReplyContext()

      'GetItem was successful, grab the model we requested and keep it in this ViewModel.
      LKDLReceiptModel = serverResult.Model
      ' A fresh ServerReplyContext is returned on success, while a failed lookup returns the
      ' server's converted reply and leaves any previously loaded model in place.
      Return New ServerReplyContext()
   End Function

End Class
