''' <summary>
''' Lookup row for an assessment code with its position, its integer value and the NQEQUIV integer,
''' all read-only.
''' </summary>
Public Interface ILKAssessmentViewModel
    Inherits ILKBaseViewModel
    Property LKAssessmentModel As Models.LKAssessmentModel
    ReadOnly Property AssessmentCode() As String
    ReadOnly Property Position() As Integer
    ReadOnly Property AssessmentValue() As Integer
    ReadOnly Property NQEQUIV() As Integer
End Interface
