''' <summary>
''' Carries one account's name, address and phones alongside one contact's details as plain
''' auto-properties. It has no base class and no serialization attributes, so each assignment just
''' stores the value.
''' </summary>
Public Class dtoCRMAccountDetails

  ''' <summary>
  ''' Guid properties read Guid.Empty and strings read Nothing until assigned, and nothing here
  ''' fills or checks them.
  ''' </summary>
  Public Property AccountID As System.Guid
  Public Property Name As String
  Public Property Address1_Name As String
  Public Property Address1_Line1 As String
  Public Property Address1_Line2 As String
  Public Property Address1_Line3 As String
  Public Property Address1_City As String
  Public Property Address1_StateOrProvince As String
  Public Property Address1_PostalCode As String
  Public Property PrimaryContactId As System.Guid
  Public Property AccountEmail As String
  Public Property AccountTelephone1 As String
  Public Property Telephone2 As String
  Public Property ParentCustomerId As System.Guid
  Public Property ContactId As System.Guid
  Public Property Salutation As String
  Public Property JobTitle As String
  Public Property FirstName As String
  Public Property LastName As String
  Public Property ContactEmail As String
  Public Property MobilePhone As String
  Public Property ContactTelephone1 As String

End Class
