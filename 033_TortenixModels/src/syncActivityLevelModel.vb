''' <summary>
''' Serialised level. Its DataMember fields match the lookup row: key, description and archive
''' flag.
''' </summary>
Public Class syncActivityLevelModel
    Inherits Tortenix.Xperios.Core.BaseModel
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityLevel As System.Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityLevelDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

    ''' <summary>
    ''' The Activity Level holds a list of Levels for each Activity
    ''' </summary>
    Public Sub New()
    End Sub


End Class
