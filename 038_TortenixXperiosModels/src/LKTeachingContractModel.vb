' Describes one teaching contract: its description, its basis, whether and how often it must be
' signed, and details of an attached contract document, exposed as an ILKRowBaseModel row keyed by
' TeachingContract.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKTeachingContractModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    <DataMember>
    Public Property TeachingContract As Guid
    <DataMember>
    Public Property TeacherContractDsc As String
    <DataMember>
    Public Property ContractBasis As Byte
    <DataMember>
    Public Property ContractRequiresSigning As Boolean
    <DataMember>
    Public Property ContractSigningFrequency As String
    <DataMember>
    Public Property ContractDocumentName As String
    <DataMember>
    Public Property ContractDocumentMediaType As String
    ''' <summary>
    ''' Nullable, so a contract with no uploaded document can leave this as Nothing.
    ''' </summary>
    <DataMember>
    Public Property ContractDocumentUploaded As Date?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.TeachingContract
        End Get
    End Property

#End Region

#Region "Methods"

#End Region

End Class
