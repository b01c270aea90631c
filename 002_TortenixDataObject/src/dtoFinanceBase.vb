' Abstract base for finance rows that adds a VAT code. The code starts as Guid.Empty and is
' assigned through the inherited SetDataValue, with its property name and backing field, rather
' than written directly.
Imports System.Runtime.Serialization

<DataContract()> _
Public MustInherit Class dtoFinanceBase
    Inherits DataObjectArchivableRecordCardRowBase

    Private m_VATCode As Guid = Guid.Empty

    Public Sub New()
        MyBase.New()
    End Sub

    <DataMember()> _
    Public Property VATCode As Guid
        Get
            Return m_VATCode
        End Get
        Set(ByVal Value As Guid)
            SetDataValue(NameOf(VATCode), m_VATCode, Value)
        End Set
    End Property

End Class
