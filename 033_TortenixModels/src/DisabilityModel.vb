' Describes a disability record for data-contract serialization: a GUID key, a description and a
' flag for whether extra notes are needed. The record-card overrides return the key, the
' description and a fixed table name.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class DisabilityModel
  Inherits RecordCardBaseModel

#Region "Public Properties"

  <DataMember()>
  Public Property Disability As System.Guid

  <DataMember()>
  Public Property DisabilityDsc As String

  <DataMember()>
  Public Property RequiresAdditionalNotes As Boolean

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return Me.DisabilityDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblDisability"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As System.Guid
    Get
      Return Me.Disability
    End Get
  End Property
#End Region

#Region "Public Methods"

  ''' <summary>
  ''' New instances get a fresh GUID key, empty text, notes not required and an unarchived state.
  ''' </summary>
  Public Sub New()
    MyBase.New
    'Defaults:
    Disability = Guid.NewGuid
    DisabilityDsc = ""
    RequiresAdditionalNotes = False
    Archive = False
  End Sub

#End Region

End Class
