' Holds one link row pairing a group with a subject, keyed by its own GroupSubject value;
' properties store and return their fields, all but ID carry DataMember, and ID hands GroupSubject
' to ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKGroupSubjectModel
    Inherits BaseModel
    Implements ILKRowBaseModel


#Region "Members"
    Private _GroupSubject As Guid
    Private _GroupID As System.Guid
    Private _Subject As System.Guid

#End Region

#Region "Public Properties"
    <DataMember()>
    Public Property GroupSubject As Guid
        Get
            Return _GroupSubject
        End Get
        Set(ByVal value As Guid)
            _GroupSubject = value
        End Set
    End Property

    <DataMember()>
    Public Property GroupID As Guid
        Get
            Return _GroupID
        End Get
        Set(ByVal value As Guid)
            _GroupID = value
        End Set
    End Property

    <DataMember()>
    Public Property [Subject] As Guid
        Get
            Return _Subject
        End Get
        Set(ByVal value As Guid)
            _Subject = value
        End Set
    End Property
    <DataMember()>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Returns GroupSubject, not GroupID, so interface consumers identify the link row itself
    ''' rather than its group.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return GroupSubject
        End Get
    End Property

#End Region

End Class
