Imports System.Runtime.Serialization

''' <summary>
''' The audience's table members; AudienceModel adds the record card members on top of these.
''' </summary>
<DataContract>
Public Class AudienceModelBase
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property Audience() As Guid

    <DataMember()>
    Public Property AudienceDsc() As String

End Class
