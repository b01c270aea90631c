' View-model contract over a settable LKVisionObservationSectionResponseModel, linking an
' assignment item to a section with Target and CPD text.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionObservationSectionResponseViewModel
    Inherits ILKBaseViewModel


    Property LKVisionObservationSectionResponseModel As LKVisionObservationSectionResponseModel

    ReadOnly Property VisionAssignmentItem As Guid
    ReadOnly Property VisionObservationSection As Guid
    ReadOnly Property Target As String
    ReadOnly Property CPD As String

End Interface
