''' <summary>
''' Lookup row for a customer: number and key, database settings, prefix and suffix, text message
''' count, mail domain and status, payment provider settings, API keys, type flags and licence
''' counts. All are read-only beside the settable model.
''' </summary>
Public Interface ILKCustomerViewModel
    Inherits ILKBaseViewModel

    Property LKCustomerModel() As Models.LKCustomerModel
    ReadOnly Property CustomerNo() As Integer

    ReadOnly Property CustomerKey() As String
    ReadOnly Property DatabaseMinorVersion() As Integer
    ReadOnly Property SQLServer() As Integer
    ReadOnly Property DatabasePool() As Integer
    ReadOnly Property DatabasePassword() As String

    ReadOnly Property CustomerPrefix() As String
    ReadOnly Property CustomerSuffix() As String

    ReadOnly Property AvailableTextMsgs As Integer

    ''' <summary>
    ''' CustomerNoTxt is a String kept beside the Integer CustomerNo, so both forms are available
    ''' without conversion.
    ''' </summary>
    ReadOnly Property CustomerNoTxt As String
    ReadOnly Property MailDomain As String
    ReadOnly Property Status As Integer

    ''' <summary>
    ''' PaymentProvider is an Integer code. The URL, key, password and reference values beside it
    ''' are plain strings.
    ''' </summary>
    ReadOnly Property PaymentProvider As Integer
    ReadOnly Property PaymentProviderAPIUrl As String
    ReadOnly Property PaymentProviderPortalUrl As String
    ReadOnly Property PaymentProviderClientKey As String
    ReadOnly Property PaymentProviderServiceKey As String
    ReadOnly Property PaymentProviderPassword As String
    ReadOnly Property PaymentProviderRef As String
    ''' <summary>
    ''' APIKey0 always holds a Guid, while APIKey1 and APIKey2 are nullable and may be Nothing.
    ''' </summary>
    ReadOnly Property APIKey0 As System.Guid
    ReadOnly Property APIKey1 As System.Guid?
    ReadOnly Property APIKey2 As System.Guid?
    ReadOnly Property Federated As Integer
    ReadOnly Property CustomerType As Integer
    ''' <summary>
    ''' CurrentUserLicences and CurrentSupportLicences are separate Integer counts.
    ''' </summary>
    ReadOnly Property CurrentUserLicences As Integer
    ReadOnly Property CurrentSupportLicences As Integer

    ReadOnly Property PaymentFundCode As String
    ReadOnly Property PaymentBudgetCode As String
    ReadOnly Property PaymentVATCode As String
    ReadOnly Property PaymentProviderAPIClientKey As String
    ReadOnly Property PaymentProviderAPIPassword As String

End Interface
