' Holds one resource category row with its key, description and category type, and exposes that
' key as ID for ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class LKResourceCategoryModel : Inherits BaseModel : Implements ILKRowBaseModel

    <DataMember()>
    Public Property ResourceCategory As Guid
    <DataMember()>
    Public Property ResourceCategoryDsc As String
    <DataMember()>
    Public Property ResourceCategoryType As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Read-only and backed by ResourceCategory, so it holds no value of its own.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ResourceCategory
        End Get
    End Property
End Class
