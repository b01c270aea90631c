Imports Tortenix.Core

''' <summary>
''' Lookup row of RegisterKey as the data proxy's local table holds it; the field names match
''' syncRegisterKeyModel.
''' </summary>
Public Class LKRegisterKeyModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property RegisterKey As Guid

    Public Property RegisterKeyDsc As String

    Public Property RegisterKeyChar As String

    Public Property Present As Boolean

    Public Property Chargeable As Boolean

    Public Property ColourHex As String

    Public Property ParentCanSelect As Boolean

    Public Property AbsentReasonProvided As Boolean

    Public Property Colour As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return RegisterKey
        End Get
    End Property

End Class
