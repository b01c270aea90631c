''' <summary>
''' Serialised category. Its DataMember fields are the key, description and archive flag,
''' matching the lookup row.
''' </summary>
Public Class syncActivityCategoryModel
    Inherits Tortenix.Xperios.Core.BaseModel
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityCategory As System.Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityCategoryDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

    ''' <summary>
    ''' The Activity Category holds a list of Categories for each Activity
    ''' </summary>
    Public Sub New()
    End Sub


End Class
