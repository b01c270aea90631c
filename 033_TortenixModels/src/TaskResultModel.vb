' Models one possible task outcome as a serializable record card, holding a key, a description,
' two colour strings and four Boolean flags. It plugs into the record-card base through three
' overrides that supply its description, table name and key, and its constructor fills every field
' so a new instance never carries Nothing strings.
Imports System
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports System.Runtime.Serialization

''' <summary>
''' A result that represents a task outcome.
''' </summary>
Public Class TaskResultModel

    Inherits RecordCardBaseModel

#Region "Enumerations"

#End Region

#Region "Interface Members"

    <DataMember>
    Public Property TaskResult As Guid

    <DataMember>
    Public Property TaskResultDsc As String

    <DataMember>
    Public Property Colour As String

    <DataMember>
    Public Property PayTeacher As Boolean

    <DataMember>
    Public Property ChargeCustomer As Boolean

    <DataMember>
    Public Property MakeupRequired As Boolean

    <DataMember>
    Public Property ColourHex As String

    <DataMember>
    Public Property AvailableOnline As Boolean

#End Region

#Region "Constructor"

    Public Sub New()
        ' Each new instance gets a fresh Guid, so a freshly built model already has a distinct
        ' RecordUniqueID before anything is stored.
        TaskResult = System.Guid.NewGuid
        TaskResultDsc = ""
        Colour = ""
        PayTeacher = False
        ChargeCustomer = False
        MakeupRequired = False
        ' Archive is inherited from the base model and is reset here so a new outcome starts
        ' unarchived.
        Archive = False
        ColourHex = ""
        AvailableOnline = False
    End Sub

#End Region

#Region "Overrides, Equals, GetHashCode"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The display description is the stored text, so it is an empty string for a freshly
            ' constructed model.
            Return TaskResultDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTaskResult"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return TaskResult
        End Get
    End Property

#End Region

End Class
