Imports Tortenix.Core

''' <summary>
''' Lookup row of Remission as the data proxy's local table holds it; the field names match
''' syncRemissionModel.
''' </summary>
Public Class LKRemissionModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property Remission As Guid

    Public Property RemissionDsc As String

    Public Property RemissionFullDsc As String

    Public Property RemissionType As String

    Public Property RemissionValue As Single

    Public Property AvailableOnline As Boolean

    Public Property AvailableForSchoolsPortal As Boolean

    Public Property RequestEvidence As Boolean

    Public Property Funding As Guid?

    Public Property ServiceTypeCategoryGroup As Integer

    Public Property ServiceType As Guid?

    Public Property FromSchoolYear As Byte

    Public Property ToSchoolYear As Byte

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Remission
        End Get
    End Property

End Class
