Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Represents an LKLibraryItem Item for the LKLibraryItem Table
''' </summary>
''' <remarks>
''' LibraryItem Guid PK
''' Title str 
''' Description str Nullable
''' Library str
''' Category str
''' Section str
''' URI str
''' URI2 str Nullable
''' MediaType str
''' Tags str Nullable
''' ContactCategory int Nullable
''' LibraryItemType int Nullable
''' TrainingContent bool Nullable
''' Publish bool Nullable
''' ShowAsNew bool Nullable
''' ShowAsUpdated bool Nullable
''' Rating float Nullable
''' SharedItem bool Nullable
''' Archive bool Nullable
''' </remarks>
Public Class LKLibraryItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property LibraryItem As Guid
    <DataMember> Public Property Title As String
    ''' <summary>
    ''' Description, URI2 and Tags are strings and can be Nothing.
    ''' </summary>
    <DataMember> Public Property Description As String
    <DataMember> Public Property Library As String
    <DataMember> Public Property Category As String
    <DataMember> Public Property Section As String
    <DataMember> Public Property URI As String
    <DataMember> Public Property URI2 As String
    <DataMember> Public Property MediaType As String
    <DataMember> Public Property Tags As String
    ''' <summary>
    ''' ContactCategory, LibraryItemType and the Boolean properties below are value types and cannot
    ''' hold Nothing; an unset value reads as 0 or False.
    ''' </summary>
    <DataMember> Public Property ContactCategory As Integer
    <DataMember> Public Property LibraryItemType As Integer
    <DataMember> Public Property TrainingContent As Boolean
    <DataMember> Public Property Publish As Boolean
    <DataMember> Public Property ShowAsNew As Boolean
    <DataMember> Public Property ShowAsUpdated As Boolean
    ''' <summary>
    ''' Single keeps about seven significant digits, so a rating such as 4.7 is stored as the
    ''' nearest binary value rather than exactly 4.7.
    ''' </summary>
    <DataMember> Public Property Rating As Single
    <DataMember> Public Property SharedItem As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.LibraryItem
        End Get
    End Property

End Class
