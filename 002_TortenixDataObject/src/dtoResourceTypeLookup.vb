' Holds one resource type row as a lookup record on DataObjectLookupRowBase. Only DataMember
' properties are written by a DataContractSerializer, and DisplayName supplies captions to
' component-metadata readers such as bound grids. ResourceCategoryTypeDsc is computed on each read
' from ResourceCategoryType, so it is never serialized.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoResourceTypeLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("Resource Type Description")>
    Public Property ResourceTypeDsc As String
    <DataMember, DisplayName("Resource Group Description")>
    Public Property ResourceGroupDsc As String
    <DataMember, DisplayName("Resource Category Description")>
    Public Property ResourceCategoryDsc As String
    <DataMember>
    Public Property ResourceGroup As Guid
    <DataMember, DisplayName("Resource Category Type")>
    Public Property ResourceCategoryType As String
    ''' <summary>
    ''' Maps the one-letter code to a label, for example "S" gives "Sheet Music"; Nothing, an empty
    ''' string or any unlisted code falls to "General".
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
    <DataMember>
    Public Property Archive As Boolean

End Class
