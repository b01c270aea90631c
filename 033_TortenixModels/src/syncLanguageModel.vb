' Carries the language Guid, code, description and Archive flag, each marked DataMember, mirroring
' LKLanguageModel without its ID property.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class syncLanguageModel
    Inherits BaseModel

    <DataMember>
    Public Property Language As Guid
    <DataMember>
    Public Property LanguageCode As String
    <DataMember>
    Public Property LanguageDsc As String
    <DataMember>
    Public Property Archive As Boolean

End Class
