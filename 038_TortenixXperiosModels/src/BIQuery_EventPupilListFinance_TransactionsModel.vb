''' <summary>
''' Holds one row of a business-intelligence result describing a single transaction: its type
''' abbreviation, number, date, value, card details and narrative. All properties are serialized
''' data members.
''' </summary>
Public Class BIQuery_EventPupilListFinance_TransactionsModel
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel
    <System.Runtime.Serialization.DataMember()> _
    Public Property EventDelegate As System.Guid = System.Guid.NewGuid()
    ''' <summary>
    ''' This property and Narrative default to Nothing, while the card fields default to empty
    ''' strings.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property TransTypeAbbr As String = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property TransNo As Integer = 0
    <System.Runtime.Serialization.DataMember()> _
    Public Property TransDate As DateTime = DateTime.Now
    ''' <summary>
    ''' Nullable, so a transaction with no value stays distinct from one worth zero.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property TransValue As Nullable(Of Decimal) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property CardTransRef As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Last4Digits As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property CardType As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Expires As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Narrative As String = Nothing

End Class
