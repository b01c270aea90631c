' View-model contract over a settable LKTeacherPayScaleModel, tying a teacher contract to a pay
' scale and a Byte point with an effective date.
Imports Tortenix.Xperios.Models
Public Interface ILKTeacherPayScaleViewModel
    Inherits ILKBaseViewModel


    Property LKTeacherPayScaleModel As LKTeacherPayScaleModel

    ReadOnly Property TeacherContract As Guid
    ReadOnly Property EffectiveDate As Date
    ReadOnly Property PayScale As Guid
    ReadOnly Property PayScalePoint As Byte


End Interface
