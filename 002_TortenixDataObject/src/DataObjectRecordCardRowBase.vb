' Declares the abstract record-card row contract: each derived row must expose its identifier,
' that identifier's column name and a description.
Imports System.Runtime.Serialization


<DataContract()> _
Public MustInherit Class DataObjectRecordCardRowBase
    Inherits Tortenix.Manager.DataObject.DataObjectRowBase

    Public MustOverride ReadOnly Property RecordCardID() As Guid
    Public MustOverride ReadOnly Property RecordCardIDColumnName() As String
    Public MustOverride ReadOnly Property RecordCardDsc() As String

End Class
