' Read-only view of one section's response within a vision assignment item, joining the two by
' Guid keys and carrying free-text Target and CPD values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionObservationSectionResponseViewModel "

Public Interface ILKVisionObservationSectionResponseViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionObservationSectionResponseModel As LKVisionObservationSectionResponseModel

    Overloads ReadOnly Property VisionAssignmentItem As System.Guid
    Overloads ReadOnly Property VisionObservationSection As System.Guid
    Overloads ReadOnly Property Target As String
    Overloads ReadOnly Property CPD As String

#End Region


End Interface

#End Region
