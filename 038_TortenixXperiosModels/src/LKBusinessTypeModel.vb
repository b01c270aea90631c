' Carries one business type's key, description and integer category; ID returns the BusinessType
' key so generic ILKRowBaseModel code can identify the row, and Archive completes that interface.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKBusinessTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property BusinessType As Guid
    <DataMember()>
    Public Property BusinessTypeDsc As String
    <DataMember()>
    Public Property BusinessTypeCategory As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return BusinessType
        End Get
    End Property
End Class
