' Holds one genre as a serializable record with a Guid key, a description and an integer Position.
' The overrides report the key, the description and the fixed table name "tblGenre" to the
' inherited record-card base.
Imports System.Runtime.Serialization

Public Class GenreModel
  Inherits Xperios.Core.RecordCardBaseModel

  <DataMember>
  Public Property Genre As Guid

  <DataMember>
  Public Property GenreDsc As String

  <DataMember>
  Public Property Position As Integer

#Region "Library Properties..."

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return Me.GenreDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblGenre"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      ' The Genre Guid doubles as the record's unique id, so reassigning Genre changes the
      ' identity the base class sees.
      Return Me.Genre
    End Get
  End Property

#End Region

#Region "Constructors..."

  Public Sub New()
    Me.Genre = Guid.NewGuid
    Me.GenreDsc = ""
    Me.Archive = False
    Me.Position = 0
  End Sub

#End Region

End Class
