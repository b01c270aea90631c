' View-model contract over a settable LKTeachingContractModel, exposing signing rules and the
' contract document's name and media type. ContractDocumentUploaded is a nullable Date and may be
' Nothing.
Imports Tortenix.Xperios.Models
Public Interface ILKTeachingContractViewModel
    Inherits ILKBaseViewModel


    Property LKTeachingContractModel As LKTeachingContractModel

    ReadOnly Property TeacherContractDsc As String
    ReadOnly Property ContractBasis As Byte
    ReadOnly Property ContractRequiresSigning As Boolean
    ReadOnly Property ContractSigningFrequency As String
    ReadOnly Property ContractDocumentName As String
    ReadOnly Property ContractDocumentMediaType As String
    ReadOnly Property ContractDocumentUploaded As Date?

End Interface
