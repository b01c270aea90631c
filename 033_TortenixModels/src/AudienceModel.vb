' Adapts the audience record to the record-card contract through three overridden read-only
' properties: the inherited audience description, the inherited Guid key and a fixed table name.
Imports Tortenix.Core
Imports System.Runtime.Serialization


<DataContract>
Public Class AudienceModel
    Inherits AudienceModelBase
    Implements IRecordCardBaseModel


    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return MyBase.AudienceDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblAudience"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return MyBase.Audience
        End Get
    End Property

End Class
