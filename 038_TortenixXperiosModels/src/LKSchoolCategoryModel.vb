' Model for a school category row with a Guid key and description; ID returns SchoolCategory, so
' ILKRowBaseModel callers read the key without a separate field.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKSchoolCategoryModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property SchoolCategory As Guid
    <DataMember()>
    Public Property SchoolCategoryDsc As String


    Public Overloads Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return SchoolCategory
        End Get
    End Property
End Class
