' Wraps one vision workflow lookup model for display, exposing its ID, description and archive
' flag along with a label and a visibility flag for each field. The data properties return fixed
' values in design mode or while no model is attached, so bindings can read them before anything
' loads. Labels come from UserGetLabelDsc and fall back to the language strings. Visibility comes
' from UserCodeCheckVisibility. EnsureItemLoadedAsync attaches a model through
' VisionWorkflowProxy, and only does so when none is set yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVisionWorkflowViewModel
  Inherits LKBaseViewModel
  Implements ILKVisionWorkflowViewModel

#Region "Properties"
  ''' <summary>
  ''' The model is stored in the base class's LKBaseModel. Setting it raises a change notification
  ''' under this property's name, so anything bound to the model re-reads it.
  ''' </summary>
  Public Property LKVisionWorkflowModel() As LKVisionWorkflowModel Implements ILKVisionWorkflowViewModel.LKVisionWorkflowModel
    Get
      Return LKBaseModel
    End Get
    Set(ByVal value As LKVisionWorkflowModel)
      LKBaseModel = value
      RaisePropertyChanged("LKVisionWorkflowModel")
    End Set
  End Property
  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode or no model returns a fixed Guid instead of touching the model. This means ID
      ' comparisons in the collection, such as RefreshModifiedItem, never dereference a null
      ' model.
      If Bootstrapper.IsDesignMode OrElse LKVisionWorkflowModel Is Nothing Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKVisionWorkflowModel.ID
      End If
    End Get
  End Property
  Public ReadOnly Property VisionWorkflow_Label() As String
#If TargetPlatformID = "UWP" Then
    Get
      Dim lbl = ""
      ' When UserGetLabelDsc returns False, the label is taken from the language strings under key
      ' "VisionWorkflow", with "Vision Workflow" passed as the default text.
      If UserGetLabelDsc("VisionWorkflow", lbl) = False Then
        lbl = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
      End If
      Return lbl
    End Get
#Else
    Get
      Dim lbl = ""
      If UserGetLabelDsc("VisionWorkflow", lbl) = False Then
        lbl = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
      End If
      Return lbl
    End Get
#End If
  End Property
  Public ReadOnly Property VisionWorkflow_Visible() As Boolean
    Get
      ' Hide and any unlisted value give False, while Show and Notspecified give True. The field
      ' therefore appears unless user code explicitly hides it.
      Select Case UserCodeCheckVisibility("VisionWorkflow")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VisionWorkflowDsc() As String Implements ILKVisionWorkflowViewModel.VisionWorkflowDsc
    Get
      ' Design mode shows a marker text. A missing model outside design mode also returns that
      ' text, so neither the filter nor the display name sees Nothing from here.
      If Bootstrapper.IsDesignMode OrElse LKVisionWorkflowModel Is Nothing Then
        Return "(VisionWorkflowDsc Value)"
      Else
        Return LKVisionWorkflowModel.VisionWorkflowDsc
      End If
    End Get
  End Property
  Public ReadOnly Property VisionWorkflowDsc_Label() As String
#If TargetPlatformID = "UWP" Then
    Get
      Dim lbl = ""
      If UserGetLabelDsc("VisionWorkflowDsc", lbl) = False Then
        lbl = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
      End If
      Return lbl
    End Get
#Else
    Get
      Dim lbl = ""
      If UserGetLabelDsc("VisionWorkflowDsc", lbl) = False Then
        lbl = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
      End If
      Return lbl
    End Get
#End If
  End Property
  Public ReadOnly Property VisionWorkflowDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Unlike the other fields, an unspecified setting hides the description when it is
          ' empty. For example, a model whose VisionWorkflowDsc is "" yields False, while a
          ' non-empty description yields True.
          If VisionWorkflowDsc = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' Without a model the item counts as not archived, so lookups that exclude archived entries
      ' still keep it.
      If Bootstrapper.IsDesignMode OrElse LKVisionWorkflowModel Is Nothing Then
        Return False
      Else
        Return LKVisionWorkflowModel.Archive
      End If
    End Get
  End Property
  Public ReadOnly Property Archive_Label() As String
#If TargetPlatformID = "UWP" Then
    Get
      Dim lbl = ""
      If UserGetLabelDsc("Archive", lbl) = False Then
        lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return lbl
    End Get
#Else
    Get
      Dim lbl = ""
      If UserGetLabelDsc("Archive", lbl) = False Then
        lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return lbl
    End Get
#End If
  End Property
  Public ReadOnly Property Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim dn As String = GetDisplayName()
      ' When GetDisplayName returns "", the description is shown instead. For example, a workflow
      ' with no display name but description "Inspect A" displays as "Inspect A".
      If dn = "" Then
        dn = VisionWorkflowDsc
      End If
      Return dn
    End Get
  End Property
#End Region

#Region "Constructors"
#End Region

#Region "Server Calls"
  ' Method to get LK model from datasource if not found in collection
  Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    Dim Ret As ServerLKModelReplyContext(Of LKVisionWorkflowModel)
    ' Loading happens only when no model is attached. An already attached model is kept even if
    ' its ID differs from the one requested.
    If LKVisionWorkflowModel Is Nothing Then
      Ret = Await New VisionWorkflowProxy().VisionWorkflowLookupItemAsync(ID)
      ' On failure the proxy reply is converted and returned, and the model stays Nothing.
      If Ret.Success = False Then Return Ret.ToServerReplyContext
      LKVisionWorkflowModel = Ret.Model
    End If
    ' Both a fresh load and an already present model end with a new default ServerReplyContext.
    Return New ServerReplyContext
  End Function
#End Region

End Class
