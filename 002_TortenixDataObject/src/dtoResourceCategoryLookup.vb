' Serializable lookup row for a resource category; its one-letter type code is serialized, while a
' computed property that is not serialized turns the code into readable text.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable> <DataContract()>
Public Class dtoResourceCategoryLookup
    Inherits DataObjectLookupRowBase

    <DataMember> Public Overrides Property ID As Guid?

    <DataMember> <DisplayName("Resource Category Description")> Public Property ResourceCategoryDsc As String
    <DataMember> <DisplayName("Resource Category Type")> Public Property ResourceCategoryType As String
    <DataMember> Public Property Archive As Boolean

    ''' <summary>
    ''' Maps the code to a label by exact string match; any other code, including empty or Nothing
    ''' (VB compares Nothing as empty), falls through to General.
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

End Class
