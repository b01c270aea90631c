' Read-only view of a vision workflow that exposes only its description text, alongside the
' settable model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionWorkflowViewModel "

Public Interface ILKVisionWorkflowViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionWorkflowModel As LKVisionWorkflowModel

    Overloads ReadOnly Property VisionWorkflowDsc As String

#End Region


End Interface

#End Region
