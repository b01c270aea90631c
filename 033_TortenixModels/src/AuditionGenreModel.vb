' Link record pairing an audition Guid with a genre Guid under its own key.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class AuditionGenreModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties of AuditionGenreModel "

    <DataMember()> Public Property AuditionGenre As Guid

    <DataMember()> Public Property Audition As Guid

    <DataMember()> Public Property Genre As Guid

#End Region
#Region " Constructor for AuditionGenreModel "

    Public Sub New()
        ' Every new instance gets a unique key, while audition and genre start as Guid.Empty until
        ' assigned.
        AuditionGenre = Guid.NewGuid()
        Audition = Guid.Empty
        Genre = Guid.Empty
    End Sub

#End Region

End Class
