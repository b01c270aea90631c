''' <summary>
''' Enum values are distinct powers of two, so categories can be OR-combined; UserDefined, zero,
''' sets no bit.
''' </summary>
Public Class EducationDataObjectSharedData

    Public Enum EducationContactCategoryEnum As Integer
        UserDefined = 0
        User = 1
        Debtor = 2
        Creditor = 4
        School = 8
        Centre = 16
        Teacher = 32
        ParentGuardian = 64
        Prospect = 128
        GeneralContact = 256
        Pupil = 512
    End Enum

End Class
