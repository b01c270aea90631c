' Carries a business type's Guid, description and archive flag, each marked DataMember, like
' LKBusinessTypeModel without its ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncBusinessTypeModel
    Inherits BaseModel

#Region " Model Structure "

    <DataMember()>
    Public Property BusinessType As Guid

    <DataMember()>
    Public Property BusinessTypeDsc As String

    <DataMember()>
    Public Property Archive As Boolean

#End Region

End Class
