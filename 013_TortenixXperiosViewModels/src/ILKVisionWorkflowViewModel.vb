' View-model contract over a settable LKVisionWorkflowModel, exposing only the workflow
' description.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionWorkflowViewModel
    Inherits ILKBaseViewModel


    Property LKVisionWorkflowModel As LKVisionWorkflowModel

    ReadOnly Property VisionWorkflowDsc As String

End Interface
