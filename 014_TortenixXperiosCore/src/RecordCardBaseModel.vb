' Base for record-card models. It adds an archive flag that marks the object Modified only when
' the value actually changes. It also exposes read-only record type descriptors and a record ID,
' all serialized as data members with no setter here.
Imports System.Runtime.Serialization

Public Class RecordCardBaseModel
    Inherits BaseModel
    Implements IRecordCardBaseModel

    Private _Archive As Boolean
    <DataMember(Order:=1)>
    Public Property Archive() As Boolean Implements IRecordCardBaseModel.Archive
        Get
            Return _Archive
        End Get
        Set(ByVal Value As Boolean)
            ' A change is a change of the record, sent with its next save as its other edits are.
            If Value <> _Archive Then MarkAsModified()
            ' The field is assigned after the check, because comparing against the old value is
            ' what detects the change.
            _Archive = Value
        End Set
    End Property

    ''' <summary>
    ''' No code in this class assigns these backing fields after initialization. The descriptor
    ''' strings stay empty unless a subclass overrides the Overridable getters.
    ''' </summary>
    Private _RecordTypeDsc As String = ""
    <DataMember(Order:=2)>
    Public Overridable ReadOnly Property RecordTypeDsc() As String Implements IRecordCardBaseModel.RecordTypeDsc
        Get
            Return _RecordTypeDsc
        End Get
    End Property

    Private _RecordTypeTable As String = ""
    <DataMember(Order:=3)>
    Public Overridable ReadOnly Property RecordTypeTable() As String Implements IRecordCardBaseModel.RecordTypeTable
        Get
            Return _RecordTypeTable
        End Get
    End Property

    Private _RecordTypeDependents As String = ""
    <DataMember(Order:=4)>
    Public Overridable ReadOnly Property RecordTypeDependents() As String Implements IRecordCardBaseModel.RecordTypeDependents
        Get
            Return _RecordTypeDependents
        End Get
    End Property

    ''' <summary>
    ''' This keeps its type's default until an overriding getter supplies a value.
    ''' </summary>
    Private _RecordUniqueID As Guid
    <DataMember(Order:=5)>
    Public Overridable ReadOnly Property RecordUniqueID() As Guid Implements IRecordCardBaseModel.RecordUniqueID
        Get
            Return _RecordUniqueID
        End Get
    End Property

End Class
