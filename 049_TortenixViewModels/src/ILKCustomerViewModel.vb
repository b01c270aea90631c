' Declares a view model for a customer record. It holds numbering and prefix, database and server
' integers, text-message count, test and evaluation flags, payment provider settings as strings,
' API keys and an archived date.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKCustomerViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKCustomerModel As LKCustomerModel

  ReadOnly Property CustomerNo As Integer
  ReadOnly Property CustomerKey As String
  ReadOnly Property DatabaseMinorVersion As Integer
  ReadOnly Property SQLServer As Integer
  ReadOnly Property CustomerPrefix As String
  ReadOnly Property AvailableTextMsgs As Integer
  ReadOnly Property CustomerNoTxt As String
  ReadOnly Property IsTestDatabase As Boolean
  ReadOnly Property IsEvaluationDatabase As Boolean
  ''' <summary>
  ''' PaymentProvider is an Integer whose values are not defined by these declarations.
  ''' </summary>
  ReadOnly Property PaymentProvider As Integer
  ReadOnly Property PaymentProviderAPIUrl As String
  ReadOnly Property PaymentProviderPortalUrl As String
  ReadOnly Property PaymentProviderClientKey As String
  ReadOnly Property PaymentProviderServiceKey As String
  ReadOnly Property PaymentProviderPassword As String
  ReadOnly Property PaymentProviderRef As String
  ''' <summary>
  ''' APIKey0 is a required Guid while APIKey1 and APIKey2 are nullable, so a customer has one key
  ''' and up to two more.
  ''' </summary>
  ReadOnly Property APIKey0 As Guid
  ReadOnly Property APIKey1 As Guid?
  ReadOnly Property APIKey2 As Guid?
  ReadOnly Property Allocated As Boolean
  ReadOnly Property ArchivedDate As Date?
#End Region

End Interface
