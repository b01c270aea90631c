' Defines a persona record card. Its description, table and ID overrides come from PersonaDsc and
' the Persona Guid. It also holds a longer PersonaFullDsc text with three Boolean flags.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class PersonaModel
    Inherits RecordCardBaseModel

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Uses the short PersonaDsc, not PersonaFullDsc.
            Return Me.PersonaDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblPersona"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.Persona
        End Get
    End Property

    Public Sub New()
        Me.Persona = Guid.NewGuid()
        Me.PersonaDsc = ""
        Me.PersonaFullDsc = ""
        ' The three flags for PersonaFullDsc start False and are serialized with it, like the
        ' matching trio for TortenixFormCSS.
        Me.PersonaFullDsc_Modified = False
        Me.PersonaFullDsc_Read = False
        Me.PersonaFullDsc_Reading = False
        ' Archive is inherited from the base model and is cleared for every new persona.
        Me.Archive = False
    End Sub

    <DataMember()>
    Public Property Persona As Guid
    <DataMember()>
    Public Property PersonaDsc As String
    <DataMember()>
    Public Property PersonaFullDsc As String
    ''' <summary>
    ''' No code in this class changes these flags after the constructor.
    ''' </summary>
    <DataMember()>
    Public Property PersonaFullDsc_Modified As Boolean
    <DataMember()>
    Public Property PersonaFullDsc_Read As Boolean
    <DataMember()>
    Public Property PersonaFullDsc_Reading As Boolean

End Class
