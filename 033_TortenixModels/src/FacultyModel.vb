' Holds one faculty as a serializable record with a Guid key and a description. The overridden
' properties give the inherited record-card base that key, that description and the fixed table
' name "tblFaculty".
Imports System.Runtime.Serialization

Public Class FacultyModel
  Inherits Xperios.Core.RecordCardBaseModel

  <DataMember>
  Public Property Faculty As Guid

  <DataMember>
  Public Property FacultyDsc As String

#Region "Library Properties..."

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return Me.FacultyDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblFaculty"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return Me.Faculty
    End Get
  End Property

#End Region

#Region "Constructors..."

  Public Sub New()
    ' Each instance gets a new random key, so loaded data must overwrite it to refer to an
    ' existing faculty.
    Me.Faculty = Guid.NewGuid
    Me.FacultyDsc = ""
    Me.Archive = False
  End Sub

#End Region
End Class
