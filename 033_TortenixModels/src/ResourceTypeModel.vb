Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Describes the Client-side model for Tortenix_SIMS Resource Type data
''' </summary>
Public Class ResourceTypeModel
    Inherits ListBaseModel

#Region " Interface (DataMember) Properties "

    ''' <c>DataMember</c> <see cref="ResourceType"/>
    <DataMember()>
    Public Property ResourceType As Guid = Guid.NewGuid

    ''' <c>DataMember</c> <see cref="ResourceTypeDsc"/>
    <DataMember()>
    Public Property ResourceTypeDsc As String = ""

    ''' <c>DataMember</c> <see cref="ResourceGroup"/>
    <DataMember()>
    Public Property ResourceGroup As Guid = Guid.Empty

    ''' <c>DataMember</c> <see cref="Archive"/>
    <DataMember()>
    Public Property Archive As Boolean = False

#End Region

End Class
