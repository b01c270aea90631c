''' <summary>
''' Serializable record of one resource hire, naming the pupil, the resource type's description and
''' the date the resource was provided.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoLiveResourceHire


    <Runtime.Serialization.DataMember()> Public Property DateProvided As DateTime
    <Runtime.Serialization.DataMember()> Public Property PupilName As String
    <Runtime.Serialization.DataMember()> Public Property ResourceTypeDsc As String

End Class
