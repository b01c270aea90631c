' Holds one disability lookup row. ILKRowBaseModel reads its ID from Disability and its Archive
' from an ordinary settable flag.
Imports Tortenix.Core

Public Class LKDisabilityModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property Disability As Guid
    Public Property DisabilityDsc As String
    Public Property RequiresAdditionalNotes As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Disability
        End Get
    End Property
End Class
