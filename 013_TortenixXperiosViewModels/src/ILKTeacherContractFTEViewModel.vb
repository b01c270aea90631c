' View-model contract over a settable LKTeacherContractFTEModel. FTE is Single, so compare values
' with a tolerance, not with equality.
Imports Tortenix.Xperios.Models
Public Interface ILKTeacherContractFTEViewModel
    Inherits ILKBaseViewModel


    Property LKTeacherContractFTEModel As LKTeacherContractFTEModel

    ReadOnly Property TeacherContract As Guid
    ReadOnly Property FTEDate As Date
    ReadOnly Property FTE As Single

End Interface
