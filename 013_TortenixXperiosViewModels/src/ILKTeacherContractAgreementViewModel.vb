' View-model contract over a settable LKTeacherContractAgreementModel. AcademicYear always holds a
' value, while AcademicYearTerm is nullable, so an agreement may carry no term.
Imports Tortenix.Xperios.Models
Public Interface ILKTeacherContractAgreementViewModel
    Inherits ILKBaseViewModel


    Property LKTeacherContractAgreementModel As LKTeacherContractAgreementModel

    ReadOnly Property TeacherContract As Guid
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property AcademicYearTerm As Guid?
    ReadOnly Property AgreementDate As Date

End Interface
