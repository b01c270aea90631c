' A serializable row pairing a debtor's account number, name, classification and Guid with one
' transaction's value and date. Setters forward the property name, backing field and new value to
' SetDataValue from DataObjectRowBase, and getters read the fields directly.
Imports Tortenix.Manager.DataObject

<Runtime.Serialization.DataContract()>
Public Class dtoDebtorByCheqOrInvo
    Inherits DataObjectRowBase
    ''' <summary>
    ''' No field has an initializer, so the constructor supplies every starting value.
    ''' </summary>
    Private m_AccountNo As String
    Private m_DebtorName As String
    Private m_Classification As Integer
    Private m_Debtor As Guid
    Private m_TransValue As Decimal
    Private m_TransDate As Date


    ''' <summary>
    ''' Defaults are assigned through the properties, not the fields, so each one passes through
    ''' SetDataValue during construction.
    ''' </summary>
    Public Sub New()
        Me.AccountNo = ""
        Me.DebtorName = ""
        Me.Classification = 0
        ' Assigning Nothing to a value type gives its default: Debtor becomes Guid.Empty,
        ' TransValue becomes 0D and TransDate becomes Date.MinValue, midnight on 1 January of year
        ' 1.
        Me.Debtor = Nothing
        Me.TransValue = Nothing
        Me.TransDate = Nothing
    End Sub

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property AccountNo() As String
        Get
            Return m_AccountNo
        End Get
        Set(ByVal value As String)
            SetDataValue("AccountNo", m_AccountNo, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property DebtorName() As String
        Get
            Return m_DebtorName
        End Get
        Set(ByVal value As String)
            SetDataValue("DebtorName", m_DebtorName, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Classification() As Integer
        Get
            Return m_Classification
        End Get
        Set(ByVal value As Integer)
            SetDataValue("Classification", m_Classification, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Debtor() As Guid
        Get
            Return m_Debtor
        End Get
        Set(ByVal value As Guid)
            SetDataValue("Debtor", m_Debtor, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TransValue() As Decimal
        Get
            Return m_TransValue
        End Get
        Set(ByVal value As Decimal)
            SetDataValue("TransValue", m_TransValue, value)

        End Set
    End Property

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TransDate() As Date
        Get
            Return m_TransDate
        End Get
        Set(ByVal value As Date)
            SetDataValue("TransDate", m_TransDate, value)

        End Set
    End Property

End Class
