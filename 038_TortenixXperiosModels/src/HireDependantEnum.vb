''' <summary>
''' None is 0, so HireAssignmentModel implicitly takes the value 1.
''' </summary>
Public Enum HireDependantEnum
    None = 0
    HireAssignmentModel
End Enum
