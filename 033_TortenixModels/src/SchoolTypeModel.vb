' Models a school type record, feeding its own Guid and description into the base record card's
' unique ID and description overrides, with a fixed table name.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class SchoolTypeModel
    Inherits Xperios.Core.RecordCardBaseModel

#Region " Constructors "

    Public Sub New()
        '*
        '* Set default values here, in case they are needed
        '*
        Me.SchoolType = Guid.NewGuid
        Me.SchoolTypeDsc = ""
        Me.Archive = False
    End Sub

#End Region

#Region " Properties "

    <DataMember> Public Property SchoolType() As Guid
    <DataMember> Public Property SchoolTypeDsc() As String

#End Region

#Region " Overrides "

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Returns an empty string until a description is set.
            Return Me.SchoolTypeDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSchoolType"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.SchoolType
        End Get
    End Property

#End Region

End Class
