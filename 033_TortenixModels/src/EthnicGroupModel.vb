' Describes one ethnic-group record. The constructor starts it unarchived with a new Guid, blank
' text and a zero Position. The overrides expose its description, fixed table name and key to the
' record-card base class.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class EthnicGroupModel
    Inherits RecordCardBaseModel


    ''' <summary>
    ''' Guid ID of EthnicGroup (Base model ID property is tied to this one)
    ''' </summary>
    <DataMember()>
    Property EthnicGroup As Guid
    <DataMember()>
    Property EthnicGroupDsc As String
    <DataMember()>
    Property Position As Integer
    <DataMember()>
    Property CentralCodes As String


    Public Sub New()

        EthnicGroup = Guid.NewGuid
        EthnicGroupDsc = ""
        Archive = False
        ' Every new instance starts with the same Position of 0 until a caller sets it.
        Position = 0
        CentralCodes = ""

    End Sub


    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return EthnicGroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblEthnicGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return EthnicGroup
        End Get
    End Property

End Class
