' Holds an issue-area row as a sync shape with DataMember properties and as a lookup shape with
' the same three columns that implements ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for the IssueArea Table
''' </summary>
Public Class syncIssueAreaModel
    Inherits BaseModel

    <DataMember()>
    Public Property IssueArea As Guid

    <DataMember()>
    Public Property IssueAreaDsc As String
    <DataMember()>
    Public Property Archive As Boolean

End Class
''' <summary>
''' Lookup Table Model
''' </summary>
Public Class LKIssueAreaModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property IssueArea As Guid
    Public Property IssueAreaDsc As String
    ''' <summary>
    ''' Archive is the interface's Archive member itself, so reading or setting it through
    ''' ILKRowBaseModel touches this same property.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#Region "ILKRowBaseModel Implementation... NOT IMPLEMENTING PROPERTY FOR FOREIGN COLUMNAL VALUES"
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.IssueArea
        End Get
    End Property
#End Region


End Class
