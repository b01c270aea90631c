' Carries one language row with a Language Guid, LanguageDsc and LanguageCode as DataMember
' properties; ID reads the Guid and Archive is left without DataMember, meeting ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKLanguageModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property Language As Guid

    <DataMember>
    Public Property LanguageDsc As String

    <DataMember>
    Public Property LanguageCode As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Language
        End Get
    End Property
End Class
