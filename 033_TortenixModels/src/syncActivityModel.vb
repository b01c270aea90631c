''' <summary>
''' Data-contract form of LKActivityModel, with the same five fields each tagged DataMember, but
''' with no ID property and no ILKRowBaseModel implementation.
''' </summary>
Public Class syncActivityModel
    Inherits Tortenix.Xperios.Core.BaseModel
    <System.Runtime.Serialization.DataMember()>
    Public Property Activity As System.Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityDsc As String
    ''' <summary>
    ''' Nullable, so an activity need not belong to a group or have a default subject.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityGroup As System.Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property DefaultSubject As System.Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

    ''' <summary>
    ''' The Activity holds a list of Activities for the Organisation
    ''' </summary>
    Public Sub New()
    End Sub


End Class
