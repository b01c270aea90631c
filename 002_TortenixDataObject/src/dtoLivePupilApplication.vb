''' <summary>
''' Serializable record of one pupil's application, with the activity and venue as text
''' descriptions, the date applied, and a status held as free text rather than a fixed set.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoLivePupilApplication
    <Runtime.Serialization.DataMember()> Public Property ActivityDsc As String
    <Runtime.Serialization.DataMember()> Public Property ApplicationDate As DateTime
    <Runtime.Serialization.DataMember()> Public Property PupilName As String
    <Runtime.Serialization.DataMember()> Public Property Status As String
    <Runtime.Serialization.DataMember()> Public Property VenueDsc As String

End Class
