' Holds one item of a TortenixForm, keyed by TortenixFormItem and linked to its form Guid. It
' carries a type code, a sequence number, label and sub-label text, and validation settings:
' numeric and character-count bounds, a regex, a formula and a column name. ILKRowBaseModel
' returns the item key as ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKTortenixFormItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property TortenixFormItem As Guid
    <DataMember> Public Property TortenixForm As Guid
    <DataMember> Public Property TortenixFormItemType As Byte
    ''' <summary>
    ''' Declared as Byte, so sequence numbers can only run from 0 to 255.
    ''' </summary>
    <DataMember> Public Property SequenceNo As Byte

    <DataMember> Public Property Label As String
    <DataMember> Public Property SubLabel As String
    <DataMember> Public Property MinValue As Integer
    <DataMember> Public Property MaxValue As Integer
    <DataMember> Public Property ValidRegex As String
    <DataMember> Public Property ValidFormula As String
    <DataMember> Public Property MaxChar As Integer
    <DataMember> Public Property MinChar As Integer
    <DataMember> Public Property ColumnName As String

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TortenixFormItem
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
