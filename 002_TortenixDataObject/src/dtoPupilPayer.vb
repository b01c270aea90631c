' Describes who pays for a pupil: the debtor's id and name, a numeric classification, and what the
' payment is for. Every setter hands the property name, its backing field and the new value to the
' base class's SetDataValue, so a new value reaches the field only through that call.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<DataContract()> Public Class dtoPupilPayer
  Inherits DataObjectRowBase

  Private m_Debtor As Guid = Guid.Empty
  Private m_Classification As Integer = 0
  Private m_PaymentFor As String = ""
  Private m_DebtorName As String = ""

  <DataMember()>
  Public Property Debtor() As Guid
    Get
      Return m_Debtor
    End Get
    Set(ByVal value As Guid)
      ' The name string must match the property name, so keep the two in step when renaming.
      MyBase.SetDataValue(Of Guid)("Debtor", m_Debtor, value)
    End Set
  End Property

  <DataMember()>
  Public Property Classification() As Integer
    Get
      Return m_Classification
    End Get
    Set(ByVal value As Integer)
      MyBase.SetDataValue(Of Integer)("Classification", m_Classification, value)
    End Set
  End Property

  <DataMember()>
  Public Property PaymentFor() As String
    Get
      Return m_PaymentFor
    End Get
    Set(ByVal value As String)
      MyBase.SetDataValue(Of String)("PaymentFor", m_PaymentFor, value)
    End Set
  End Property

  <DataMember()>
  Public Property DebtorName() As String
    Get
      Return m_DebtorName
    End Get
    Set(ByVal value As String)
      MyBase.SetDataValue(Of String)("DebtorName", m_DebtorName, value)
    End Set
  End Property

End Class
