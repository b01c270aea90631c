' Holds one SMS price record and reports it to the record-card base as its description, the table
' "tblSMSPrice" and its own Guid as unique ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Public Class SMSPriceModel
    Inherits RecordCardBaseModel
    ''' <summary>
    ''' A fresh Guid for each new instance, returned by RecordUniqueID until the property is set.
    ''' </summary>
    <DataMember> Public Property SMSPrice As Guid = Guid.NewGuid()
    <DataMember> Public Property SMSPriceDsc As String = ""
    <DataMember> Public Property NoOfTexts As Integer = 0
    <DataMember> Public Property Price As Decimal = 0D

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return SMSPriceDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSMSPrice"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return SMSPrice
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Archive = False
    End Sub

End Class
