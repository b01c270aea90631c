' Serializable lookup row for a resource group that carries its parent category's Guid,
' description and type code, plus a ledger code Guid, and derives a readable category type from
' the code.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable> <DataContract()>
Public Class dtoResourceGroupLookup
    Inherits DataObjectLookupRowBase

    <DataMember> Public Overrides Property ID As Guid?

    <DataMember> <DisplayName("Resource Group Description")> Public Property ResourceGroupDsc As String

    <DataMember> <DisplayName("Resource Category Description")> Public Property ResourceCategoryDsc As String

    <DataMember> Public Property ResourceCategory As Guid

    <DataMember> Public Property LedgerCodeID As Guid

    <DataMember> <DisplayName("Resource Category Type")> Public Property ResourceCategoryType As String
    ''' <summary>
    ''' Uses the same code-to-label mapping as dtoResourceCategoryLookup, so both rows show the same
    ''' text for the same code; unknown, empty or Nothing codes give General. It has no DataMember,
    ''' so only the code is serialized and the text is derived wherever the row is read.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryTypeDsc As String
        Get
            Select Case ResourceCategoryType
                Case "I"
                    Return "Instruments"
                Case "S"
                    Return "Sheet Music"
                Case "C"
                    Return "Costumes"
                Case "R"
                    Return "Resource Packs"
                Case "L"
                    Return "Library"
                Case "A"
                    Return "Assets"
                Case Else
                    Return "General"
            End Select
        End Get
    End Property

    <DataMember> Public Property Archive As Boolean

End Class
