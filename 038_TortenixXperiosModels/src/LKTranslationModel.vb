' Stores a translation row of source and key strings with a description text, exposed as an
' ILKRowBaseModel row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKTranslationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    <DataMember>
    Public Property Translation As Guid
    <DataMember>
    Public Property Source As String
    <DataMember>
    Public Property TranslationKey As String
    <DataMember>
    Public Property TranslationDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID returns the Translation Guid, not TranslationKey, so rows are told apart by that Guid.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.Translation
        End Get
    End Property

#End Region

#Region "Methods"

#End Region

End Class
