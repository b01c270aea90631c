#If ((DATAPROXY = "SERVERSIDE") OrElse (DATAPROXY = "DATASERVER")) OrElse (DATAPROXY = "LOCAL") Then
Imports Tortenix.Xperios.Models
#End If
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.DataService
Imports System.ComponentModel


'''<summary>
'''DLInvoiceViewModel Entity
'''The DLInvoice table holds header level info for AP and AR invoices.   Each entry will have one or more lines in the DLInvoiceLine table.
'''
'''x:Key=DLInvoice
'''</summary>
Partial Public Class DLInvoiceViewModel
  Inherits ContactLedgerViewModel
#Region "Editables:"
#End Region '"Editables:"
#Region "Formatted Editables:"
#End Region '"Formatted Editables:"
#Region "Foreign Key:"
#End Region '"Foreign Key:"
#Region "Code Lookup:"
  '''<Editable Summary="Status_Value" ModelFieldName="Status" TimeStamp="13-Nov-2024 7:49:13 PM">The Status indicates the current state of the invoice.   By default this field is blank indicating a normal invoice entry.   (N)ormal invoices are the default and no specific code is required.   In general you should avoid using Normal as this is the default condition, however if you wanted to explicitly mark an invoice as being NOT something else you could choose the Normal option.    There are three specific codes to be aware of
  '''(D)isputed - indicates that the invoice is to be disputed and that it is being held back from payment.  Common causes are that service was not delivered or the item was not supplied, or perhaps it was damaged on delivery.   Another reason could be inflated charges.   In such cases the Disputed invoice will be held back from payment.   Once the matter has been resored the disputed invoice may be paid.   Typically after a short period an automated reminder will be sent to the vendor indicating that payment is being withheld
  '''(P)ending - Indicates that the Invoice has yet to be formally processed.   Many times a prospective invoice is received before a probale payment date.     This said the payment is not due to be paid until the logistics of the payment date arrives.    The Pending code is used in this instance.  As the invoice only becomes due for payment on some future date it falls into the Pending category until changed to Normal and is not included in most payables proceessing until such time that it's status is changed to Normal.    Few vendors will allow you to ignore their pending invoices.    They will want to ensure that their commercial paperwork is in place and updated so that everything is ready for on the day that the invoice becomes eligible for payment.    An automatic reminder will be sent to the vendor indicating that their invoice cannot yet be processed.
  '''(R)eview - Set as Review to indicate the the invoice is deemed to be possibly problematic and requires further review.    You may review an invoice and mark it as requiring your being directly involved in it's processing or you may simply decide to review the transaction while it is still pending.    Often in this case the Review status is simply an administrative labour saving hoop indicating that a responsible or knowing person has already checked the invoice.   Few vendors understand what this indicates.    For all accounting purposes an invoice marked for Review is already Normal and can be processed as such.
  '''Resulting processing reports and screens will allow you to include or exclude such marginal invoices based on your preferences.
  '''
  '''</Editable>
  Public Overrides ReadOnly Property Status_Formatted As String
    Get
      Dim _ReadVal As String = ""
      ' A user-defined formatted value takes precedence over the built-in code names below.
      ' Those names are returned as written and are not passed through XperiosLanguage, unlike
      ' the labels.
      If Not UserGetFormattedValue("Status", _ReadVal) Then
        If Status Is Nothing Then Return ""
        ' Only the four codes D, N, P and R have display names. A blank or any other code
        ' formats as "", so the blank default does not read as Normal.
        Select Case Status
          Case "D" : Return "Disputed"
          Case "N" : Return "Normal"
          Case "P" : Return "Pending"
          Case "R" : Return "Review"
          Case Else : Return ""
        End Select
      End If
      Return _ReadVal
    End Get
  End Property
  Public Overrides ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank and a Nothing status both count as empty here. An invoice left with the
            ' blank default therefore shows no status in View mode.
            If Status = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region '"Code Lookup:"
#Region "Editable Collection Properties:"
#End Region '"Editable Collection Properties:"
#Region "Read Only Properties:"
#Region "Formatted Properties:"
  '''<ReadOnly Summary="TransDateDsc" ModelFieldType="DateTime" TimeStamp="13-Nov-2024 7:49:13 PM">The Transaction date is the key, primary and some times only date field that is associated with an entry in the database.  The transaction date is used to search and sort the database and allocates a record to a specific day of the year.   The transaction date is the most important and most often changed date field associated with a database entry.  In some cases the transaction date may be all that is required to designate a particular database entry
  '''</ReadOnly>
  Public ReadOnly Property TransDate_Formatted As String
    Get
      Dim _ReadVal As String = ""
      If Not UserGetFormattedValue("TransDate", _ReadVal) Then
        ' The date is formatted with the UI culture, not the formatting culture, so month
        ' abbreviations follow the interface language. The pattern gives a two-digit day, an
        ' abbreviated month and a two-digit year, so dates a century apart format the same.
        _ReadVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
      End If
      Return _ReadVal
    End Get
  End Property
#End Region 'Formatted Properties:
  Public Overrides ReadOnly Property TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Comparing with Nothing tests for the default Date value, so an unset transaction
            ' date is hidden in View mode.
            If TransDate = Nothing Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Zero counts as empty, so a record without a number hides TransNo in View mode.
            If TransNo = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#Region "Formatted Properties:"
  '''<ReadOnly Summary="TransValueDsc" ModelFieldType="Decimal" TimeStamp="13-Nov-2024 7:49:13 PM">The TransValue holds the base value or amount associated with the Adjustment transaction.   While Tortenix Core expects all monetary values to be held in pennies (or the smallest denominations of the local currency) these only deal with whole numbers.  Tortenix Core has no facility for a decimal point, pennies or onwards and organisations implementing Tortenix Core in a true SaaS fashion would prefer to deal with values in the smallest denominations of the local currency.   Where the TransValue does not have the local currency then values are expected to be whole numbers.  Values will of course be held as decimals and the Tortenix Core multi-purpose decimal engine supports up to 20 digits and any number of decimals.  In the case of tortenix core decimals do not need to be rounded and all work at full precision.
  '''</ReadOnly>
  Public ReadOnly Property TransValue_Formatted As String
    Get
      Dim _ReadVal As String = ""
      If Not UserGetFormattedValue("TransValue", _ReadVal) Then
        ' Formatting matches PaidValue_Formatted: the current culture's currency format, unless
        ' a user-defined formatted value is set.
        _ReadVal = $"{TransValue:c}"
      End If
      Return _ReadVal
    End Get
  End Property
#End Region '"Formatted Properties:"
  Public Overrides ReadOnly Property TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesVisible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero amount counts as empty and is hidden in View mode.
            If TransValue = 0 Then Return False Else Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property
#End Region '"Read Only Properties:"
End Class 'DLInvoiceViewModel
