''' <summary>
''' Persona row with a short and a full description. ILKRowBaseModel's ID is read-only and returns
''' the Persona Guid, while Archive is a plain settable flag.
''' </summary>
Public Class LKPersonaModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel

    Public Property Persona As Guid
    Public Property PersonaDsc As String
    Public Property PersonaFullDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.Persona
        End Get
    End Property
End Class
