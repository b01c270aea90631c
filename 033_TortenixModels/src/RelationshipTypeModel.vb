' Defines one relationship type as a record card with a description, an integer Position and two
' flags. The constructor sets a new key, a zero position and False flags. The overrides report
' RelationshipTypeDsc, a fixed table name and RelationshipType.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class RelationshipTypeModel : Inherits RecordCardBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        RelationshipType = System.Guid.NewGuid
        RelationshipTypeDsc = ""
        Archive = False
        ' Every new instance starts at Position 0, so several unsaved ones share the same value
        ' until a caller sets it.
        Position = 0
        ParentGuardianCarer = False
        IncludeInCorrespondence = False

    End Sub

#End Region

#Region "Properties"

    <DataMember>
    Public Property RelationshipType As Guid
    <DataMember>
    Public Property RelationshipTypeDsc As String

    <DataMember>
    Public Property Position As Integer
    <DataMember>
    Public Property ParentGuardianCarer As Boolean
    <DataMember>
    Public Property IncludeInCorrespondence As Boolean

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return RelationshipTypeDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblRelationshipType"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return RelationshipType
        End Get
    End Property
#End Region


End Class
