' Wraps one resource location model for lookup lists, exposing its ID, description and archive
' flag along with a label and visibility property for each field. Labels come first from the user
' label lookup and otherwise from the language strings. Visibility comes from the user visibility
' check for that field. The model is held in the base class's LKBaseModel. It is either assigned
' by the owning collection or fetched by ID through EnsureItemLoadedAsync. Each model-backed
' getter answers without touching the model in design mode or while no model is set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKResourceLocationViewModel
  Inherits LKBaseViewModel
  Implements ILKResourceLocationViewModel

#Region "Public Property "
  Public Property LKResourceLocationModel As LKResourceLocationModel Implements ILKResourceLocationViewModel.LKResourceLocationModel
    Get
      Return MyBase.LKBaseModel
    End Get
    Set(value As LKResourceLocationModel)
      LKBaseModel = value
      RaisePropertyChanged("LKResourceLocationModel")
    End Set
  End Property

#End Region

#Region "Overrides"
  Public Overrides ReadOnly Property ID As Guid
    Get
      ' The design-mode and no-model guards let bindings read ID before a model is assigned
      ' without a null reference.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If LKResourceLocationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKResourceLocationModel.ID
    End Get
  End Property

  Public ReadOnly Property ResourceLocation_Label As String
    Get
      Dim lLabelDsc As String = ""

      '*
      '* First try to Find User Label Dsc
      '*
      If UserGetLabelDsc("ResourceLocation", lLabelDsc) = False Then
        ' The language lookup runs only when no user label exists, with "Resource Location" as its
        ' default text.
        lLabelDsc = XperiosLanguage.GetLanguageString("ResourceLocation", "Resource Location")
      End If

      Return lLabelDsc
    End Get
  End Property
  Public ReadOnly Property ResourceLocation_Visible As Boolean
    Get
      ' Hide gives False, and Show or Notspecified gives True. Any other enum value falls to Case
      ' Else and hides the field.
      Select Case UserCodeCheckVisibility("ResourceLocation")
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
  Public ReadOnly Property ResourceLocationDsc As String Implements ILKResourceLocationViewModel.ResourceLocationDsc
    Get
      ' The literal returned here is non-empty, so in design mode or without a model the
      ' Notspecified case in ResourceLocationDsc_Visible still shows the field.
      If Bootstrapper.IsDesignMode Then Return "(ResourceLocationDsc Value)"
      If LKResourceLocationModel Is Nothing Then Return "(ResourceLocationDsc Value)"
      Return LKResourceLocationModel.ResourceLocationDsc
    End Get
  End Property
  Public ReadOnly Property ResourceLocationDsc_Label As String
    Get
      Dim lLabelDsc As String = ""

      '*
      '* First try to Find User Label Dsc
      '*
      If UserGetLabelDsc("ResourceLocationDsc", lLabelDsc) = False Then
        lLabelDsc = XperiosLanguage.GetLanguageString("ResourceLocationDsc", "Resource Location")
      End If

      Return lLabelDsc
    End Get
  End Property
  Public ReadOnly Property ResourceLocationDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceLocationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Unlike the other fields, an unconfigured description is hidden when empty. For
          ' example, a model whose ResourceLocationDsc is "" gives False, while "Warehouse A"
          ' gives True.
          If Me.ResourceLocationDsc = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      If LKResourceLocationModel Is Nothing Then Return False
      Return LKResourceLocationModel.Archive
    End Get
  End Property
  Public ReadOnly Property Archive_Label As String
    Get
      Dim lLabelDsc As String = ""

      '*
      '* First try to Find User Label Dsc
      '*
      If UserGetLabelDsc("Archive", lLabelDsc) = False Then
        lLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If

      Return lLabelDsc
    End Get
  End Property
  Public ReadOnly Property Archive_Visible As Boolean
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
      ' An empty name from the base class falls back to the description. For example,
      ' GetDisplayName returning "" and a description of "Dock 3" gives "Dock 3".
      Dim lDisplayName = GetDisplayName()
      If lDisplayName = "" Then
        Return ResourceLocationDsc
      End If
      Return lDisplayName
    End Get
  End Property

  ''' <summary>
  ''' Fetches only when no model is set yet. An existing model is kept whatever ID is passed, and
  ''' the call then returns a new ServerReplyContext.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    '*
    '* Ensure Model is here
    '*
    If LKResourceLocationModel Is Nothing Then
      With Await (New ResourceLocationProxy).ResourceLocationLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and the model stays Nothing.
        If Not .Success Then Return .ToServerReplyContext()
        ' Assigning through the property raises PropertyChanged for LKResourceLocationModel.
        LKResourceLocationModel = .Model
      End With
    End If

    Return New ServerReplyContext

  End Function


#End Region

End Class
