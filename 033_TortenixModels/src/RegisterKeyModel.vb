' Defines one register key as a record card: its description, character, presence and charge
' flags, and a colour held in two forms. The constructor gives a new key and blank values. The
' overrides report RegisterKeyDsc, a fixed table name and RegisterKey.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class RegisterKeyModel : Inherits RecordCardBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        RegisterKey = System.Guid.NewGuid
        RegisterKeyDsc = ""
        RegisterKeyChar = ""
        Present = False
        Chargeable = False
        ' Colour and ColourHex are set independently, and neither is derived from the other here.
        Colour = ""
        Archive = False
        ColourHex = ""
    End Sub
#End Region

#Region "Properties"

    <DataMember>
    Public Property RegisterKey As Guid
    <DataMember>
    Public Property RegisterKeyDsc As String
    <DataMember>
    Public Property RegisterKeyChar As String
    <DataMember>
    Public Property Present As Boolean
    <DataMember>
    Public Property Chargeable As Boolean
    <DataMember>
    Public Property Colour As String
    <DataMember>
    Public Property ColourHex As String
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return RegisterKeyDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblRegisterKey"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return RegisterKey
        End Get
    End Property
#End Region

End Class
