' View-model contract over a settable LKTeacherContractModel, exposing a description, teacher,
' primary flag, teaching contract Guid and a Byte contract basis limited to 0 through 255.
Imports Tortenix.Xperios.Models
Public Interface ILKTeacherContractViewModel
    Inherits ILKBaseViewModel


    Property LKTeacherContractModel As LKTeacherContractModel

    ReadOnly Property TeacherContractDsc As String
    ReadOnly Property TeacherID As Guid
    ReadOnly Property PrimaryContract As Boolean
    ReadOnly Property TeachingContract As Guid
    ReadOnly Property ContractBasis As Byte


End Interface
