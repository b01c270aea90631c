' Serializable data-contract row for a document lookup. The three read-only flags are worked out
' from how Path ends, and they have no DataMember, so each read recomputes them instead of
' serializing them.
Imports System.Runtime.Serialization

#Region "Classification"
<Serializable>
<DataContract>
Public Class dtoDocumentLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase
    <DataMember>
    Public Overrides Property ID() As Guid?

    <DataMember>
    Public Property DocumentName As String

    <DataMember>
    Public Property DocumentVariation As String

    <DataMember>
    Public Property Path As String

    <DataMember>
    Public Property DocumentType As Int16

    Public ReadOnly Property isCommon As Boolean
        Get
            ' Case-sensitive suffix test: "Letters\Common" gives True, but "Letters\common" gives
            ' False. A Nothing Path throws NullReferenceException.
            Return Path.EndsWith("Common")
        End Get
    End Property

    Public ReadOnly Property isSingle As Boolean
        Get
            Return Path.EndsWith("Single")
        End Get
    End Property

    Public ReadOnly Property isMultiple As Boolean
        Get
            Return Path.EndsWith("Multiple")
        End Get
    End Property


End Class

#End Region
