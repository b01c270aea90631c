' Represents an issue-classification row twice: once with DataMember properties for serialization,
' and once as a lookup row implementing ILKRowBaseModel over the same three columns.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for the IssueClassification Table
''' </summary>
Public Class syncIssueClassificationModel
    Inherits BaseModel

    <DataMember()>
    Public Property IssueClassification As Guid

    <DataMember()>
    Public Property IssueClassificationDsc As String
    <DataMember()>
    Public Property Archive As Boolean

End Class
''' <summary>
''' Lookup Table Model
''' </summary>
Public Class LKIssueClassificationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property IssueClassification As Guid
    Public Property IssueClassificationDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#Region "ILKRowBaseModel Implementation... NOT IMPLEMENTING PROPERTY FOR FOREIGN COLUMNAL VALUES"
    ''' <summary>
    ''' ID is read-only and forwards to IssueClassification each time it is read, so changing the
    ''' key property is the only way to change what ID reports.
    ''' </summary>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.IssueClassification
        End Get
    End Property
#End Region


End Class
