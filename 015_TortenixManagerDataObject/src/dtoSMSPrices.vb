' Holds six Decimal prices keyed by message count, from Messages100 up to Messages10000, as a data
' contract. Each getter returns its private field, and each setter passes the property name, the
' field and the value to SetDataValue from DataObjectRowBase instead of assigning directly.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoSMSPrices
    Inherits DataObjectRowBase

    ''' <summary>
    ''' Decimal keeps amounts exact in base ten, so adding 0.1 ten times gives exactly 1, which
    ''' Double would not.
    ''' </summary>
    Private m_Messages100 As Decimal

    Private m_Messages500 As Decimal

    Private m_Messages1000 As Decimal

    Private m_Messages2000 As Decimal

    Private m_Messages5000 As Decimal

    Private m_Messages10000 As Decimal

   

    <DataMember()> Public Property Messages100() As Decimal
        Get
            Return m_Messages100
        End Get
        Set(Value As Decimal)
            Me.SetDataValue("Messages100", m_Messages100, Value)
        End Set
    End Property


    <DataMember()> Public Property Messages500() As Decimal
        Get
            Return m_Messages500
        End Get
        Set(Value As Decimal)
            Me.SetDataValue("Messages500", m_Messages500, Value)
        End Set
    End Property


    <DataMember()> Public Property Messages1000() As Decimal
        Get
            Return m_Messages1000
        End Get
        Set(Value As Decimal)
            Me.SetDataValue("Messages1000", m_Messages1000, Value)
        End Set
    End Property


    <DataMember()> Public Property Messages2000() As Decimal
        Get
            Return m_Messages2000
        End Get
        Set(Value As Decimal)
            Me.SetDataValue("Messages2000", m_Messages2000, Value)
        End Set
    End Property

    <DataMember()> Public Property Messages5000() As Decimal
        Get
            Return m_Messages5000
        End Get
        Set(Value As Decimal)
            Me.SetDataValue("Messages5000", m_Messages5000, Value)
        End Set
    End Property

    <DataMember()> Public Property Messages10000() As Decimal
        Get
            Return m_Messages10000
        End Get
        Set(Value As Decimal)
            ' No check ties the tiers together, so nothing here requires a larger tier to cost
            ' more or less than a smaller one.
            Me.SetDataValue("Messages10000", m_Messages10000, Value)
        End Set
    End Property

End Class
