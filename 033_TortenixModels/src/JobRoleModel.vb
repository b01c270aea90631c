' Defines a job role record card with a Guid key and a description. The overridden base properties
' return that key, the description and the table name. The constructor gives each new instance a
' fresh key, an empty description and Archive set to False.
Imports Newtonsoft.Json
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class JobRoleModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ' Table Properties
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return JobRoleDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblJobRole"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return JobRole
        End Get
    End Property

    ' Column Properties
    <DataMember()> Public Property JobRole() As Guid

    <DataMember()> Public Property JobRoleDsc() As String
#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        JobRole = Guid.NewGuid()
        JobRoleDsc = ""
        Archive = False

    End Sub
#End Region

End Class
