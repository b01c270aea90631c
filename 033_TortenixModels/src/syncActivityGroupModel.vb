''' <summary>
''' Serialised group. Its DataMember fields match the lookup row: key, description and archive
''' flag.
''' </summary>
Public Class syncActivityGroupModel
    Inherits Tortenix.Xperios.Core.BaseModel
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityGroup As System.Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityGroupDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

    ''' <summary>
    ''' The Activity Group holds a list of Groups for each Activity
    ''' </summary>
    Public Sub New()
    End Sub


End Class
