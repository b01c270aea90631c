' Carries a ContactID, an optional Count and a Type on Core.ListBaseModel.
Imports System.Runtime.Serialization

Public Class Contact_SelectSchoolDashboardManifestModel
    Inherits Core.ListBaseModel

    <DataMember()>
    Public Property ContactID As Guid = Guid.NewGuid

    <DataMember()>
    Public Property Count As Integer? = Nothing

    ''' <summary>
    ''' For a Byte, Nothing means 0.
    ''' </summary>
    <DataMember()>
    Public Property Type As Byte = Nothing

End Class
