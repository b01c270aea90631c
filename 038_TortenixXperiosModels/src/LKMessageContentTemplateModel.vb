' Holds one message content template row, with its Guid key, short and full descriptions, a Share
' flag, integer override, category and content type codes, an optional service type, and the
' template text with its substitution tags and values. It implements ILKRowBaseModel, whose ID
' reads back MessageContentTemplateID and whose Archive is a stored flag without a DataMember
' attribute.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKMessageContentTemplateModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Variables "

    <DataMember> Public Property MessageContentTemplateID As Guid
    <DataMember> Public Property MessageContentTemplateDsc As String
    <DataMember> Public Property MessageContentTemplateFullDsc As String
    <DataMember> Public Property Share As Boolean
    <DataMember> Public Property OverrideType As Integer
    <DataMember> Public Property MessageContentCategory As Integer
    <DataMember> Public Property MessageContentType As Integer
    <DataMember> Public Property ServiceType As Guid?

    <DataMember> Public Property MessageContentTemplate As String
    <DataMember> Public Property SubstitutionTags As String
    <DataMember> Public Property SubstitutionValues As String


#End Region


#Region " Interface Implementations "

    ''' <summary>
    ''' ID has no setter and is computed on each read, so only assigning MessageContentTemplateID
    ''' changes it.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return MessageContentTemplateID
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

End Class
