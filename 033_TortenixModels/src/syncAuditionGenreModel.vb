' Carries one audition-to-genre link as three Guids, each marked DataMember, with no archive flag
' or ID member.
Imports Tortenix.Core

Imports System.Runtime.Serialization

Public Class syncAuditionGenreModel
    Inherits BaseModel

    ' *****************************
    ' Variable Declaration
    ' *****************************

    <DataMember()>
    Public Property AuditionGenre As Guid

    <DataMember()>
    Public Property Audition As Guid

    <DataMember()>
    Public Property Genre As Guid

End Class
