' Carries one school type record with its key, description and a school-year span, and exposes
' SchoolType as the ILKRowBaseModel ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKSchoolTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "const"

#End Region

#Region "var"

#End Region

#Region "prop"

    <DataMember>
    Public Property SchoolType As Guid
    <DataMember>
    Public Property SchoolTypeDsc As String
    ''' <summary>
    ''' The class sets no range or ordering on SchoolYearFrom and SchoolYearTo.
    ''' </summary>
    <DataMember>
    Public Property SchoolYearFrom As Integer
    <DataMember>
    Public Property SchoolYearTo As Integer

#End Region


#Region "ILKRowBaseModel"
    Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
        Get
            Return SchoolType
        End Get
    End Property
#End Region

End Class
