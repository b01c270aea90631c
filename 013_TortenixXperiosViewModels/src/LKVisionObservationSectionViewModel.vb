Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Wraps one LKVisionObservationSectionModel. Each field getter returns a placeholder in design
''' mode or while the model is Nothing, so bindings never reach a missing model.
''' </summary>
Public Class LKVisionObservationSectionViewModel
  Inherits LKBaseViewModel
  Implements ILKVisionObservationSectionViewModel

#Region "Model Property Pass Through"
  ''' <summary>
  ''' The main carrier LK model.  Provides direct through access to the model and also acts as a loaded flag
  ''' </summary>
  Public Property LKVisionObservationSectionModel As LKVisionObservationSectionModel Implements ILKVisionObservationSectionViewModel.LKVisionObservationSectionModel
    Get
      ' The model is stored in the base LKBaseModel, so this property and the base read the same
      ' object.
      Return Me.LKBaseModel
    End Get
    Set(value As LKVisionObservationSectionModel)
      Me.LKBaseModel = value
      RaisePropertyChanged("LKVisionObservationSectionModel")
    End Set
  End Property

  ''' <summary>
  ''' Returns the unique identifier for this entity
  ''' </summary>
  Public Overrides ReadOnly Property ID As Guid
    Get
      ' A missing model gives the empty Guid and does not throw. EnsureItemLoadedAsync uses the
      ' model being Nothing as its not-loaded flag.
      If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKVisionObservationSectionModel.ID
      End If

    End Get
  End Property

#Region "VisionObservationSection: VisionObservationSectionNo FieldModelBinder"

  ''' <summary>
  ''' The user's language table wins. Otherwise the language string is used, with the English text
  ''' as its default.
  ''' </summary>
  Public ReadOnly Property VisionObservationSection_Label() As String
    Get
      Dim _label As String = ""

      'Test if value exists in the UserLanguageTable and send back
      If Not UserGetLabelDsc("VisionObservationSection", _label) Then
        _label = XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
      End If
      Return _label
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility associated with a given field from the model
  ''' </summary>
  ''' <returns>True if the current field is visible</returns>
  Public ReadOnly Property VisionObservationSection_Visible() As Boolean
    Get
      ' Hide gives False and Show gives True. Notspecified gives True for this field. Any other
      ' value gives False.
      Select Case UserCodeCheckVisibility("VisionObservationSection")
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

#End Region

#Region "VisionObservationSection: VisionObservationSectionNo FieldModelBinder"

  Public ReadOnly Property VisionObservationSectionDsc() As String Implements ILKVisionObservationSectionViewModel.VisionObservationSectionDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then
        Return "(VisionObservationSectionDsc Value)"
      Else
        Return LKVisionObservationSectionModel.VisionObservationSectionDsc
      End If
    End Get
  End Property

  Public ReadOnly Property VisionObservationSectionDsc_Label() As String
    Get
      Dim _label As String = ""

      'Test if value exists in the UserLanguageTable and send back
      If Not UserGetLabelDsc("VisionObservationSectionDsc", _label) Then
        _label = XperiosLanguage.GetLanguageString("VisionObservationSectionDsc", "Vision Observation Section")
      End If
      Return _label
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility associated with a given field from the model
  ''' </summary>
  ''' <returns>True if the current field is visible</returns>
  Public ReadOnly Property VisionObservationSectionDsc_Visible() As Boolean
    Get
      ' Same mapping as the other fields, except that Notspecified depends on whether the
      ' description has a value.
      Select Case UserCodeCheckVisibility("VisionObservationSectionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In VB, a Nothing string compares equal to "", so a missing description is hidden as
          ' well. The design-mode placeholder is non-empty, so the field stays visible in the
          ' designer.
          If VisionObservationSectionDsc = "" Then
            Return False
          Else
            Return True
          End If

        Case Else
          Return False

      End Select
    End Get
  End Property

#End Region

#Region "VisionObservationSection: VisionObservationSectionNo FieldModelBinder"

  ''' <summary>
  ''' Byte limits the number to 0-255. The placeholder 1 is used in design mode or when there is
  ''' no model.
  ''' </summary>
  Public ReadOnly Property VisionObservationSectionNo() As Byte Implements ILKVisionObservationSectionViewModel.VisionObservationSectionNo
    Get
      If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then
        Return 1
      Else
        Return LKVisionObservationSectionModel.VisionObservationSectionNo
      End If
    End Get
  End Property

  Public ReadOnly Property VisionObservationSectionNo_Label() As String
    Get
      Dim _label As String = ""

      'Test if value exists in the UserLanguageTable and send back
      If Not UserGetLabelDsc("VisionObservationSectionNo", _label) Then
        _label = XperiosLanguage.GetLanguageString("VisionObservationSectionNo", "Vision Observation Section No")
      End If
      Return _label
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility associated with a given field from the model
  ''' </summary>
  ''' <returns>True if the current field is visible</returns>
  Public ReadOnly Property VisionObservationSectionNo_Visible() As Boolean
    Get
      ' Notspecified shows the number whatever its value, unlike the description.
      Select Case UserCodeCheckVisibility("VisionObservationSectionNo")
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

#End Region

#Region "VisionObservation: VisionObservation FieldModelBinder"

  Public ReadOnly Property VisionObservation() As Guid Implements ILKVisionObservationSectionViewModel.VisionObservation
    Get
      If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKVisionObservationSectionModel.VisionObservation
      End If
    End Get
  End Property

  Public ReadOnly Property VisionObservation_Label() As String
    Get
      Dim _label As String = ""

      'Test if value exists in the UserLanguageTable and send back
      If Not UserGetLabelDsc("VisionObservation", _label) Then
        _label = XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
      End If
      Return _label
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility associated with a given field from the model
  ''' </summary>
  ''' <returns>True if the current field is visible</returns>
  Public ReadOnly Property VisionObservation_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservation")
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

#End Region

#Region "SectionExplanation: SectionExplanation FieldModelBinder"

  Public ReadOnly Property SectionExplanation() As String Implements ILKVisionObservationSectionViewModel.SectionExplanation
    Get
      If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then
        Return "(SectionExplanation Value)"
      Else
        Return LKVisionObservationSectionModel.SectionExplanation
      End If
    End Get
  End Property

  Public ReadOnly Property SectionExplanation_Label() As String
    Get
      Dim _label As String = ""

      'Test if value exists in the UserLanguageTable and send back
      If Not UserGetLabelDsc("SectionExplanation", _label) Then
        _label = XperiosLanguage.GetLanguageString("SectionExplanation", "Section Explanation")
      End If
      Return _label
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility associated with a given field from the model
  ''' </summary>
  ''' <returns>True if the current field is visible</returns>
  Public ReadOnly Property SectionExplanation_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SectionExplanation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' An empty or Nothing explanation is hidden when no visibility rule is set.
          If SectionExplanation = "" Then
            Return False
          Else
            Return True
          End If

        Case Else
          Return False

      End Select
    End Get
  End Property

#End Region

#Region "ColourHex: ColourHex FieldModelBinder"

  Public ReadOnly Property ColourHex() As String Implements ILKVisionObservationSectionViewModel.ColourHex
    Get
      If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then
        Return "(ColourHex Value)"
      Else
        Return LKVisionObservationSectionModel.ColourHex
      End If
    End Get
  End Property

  Public ReadOnly Property ColourHex_Label() As String
    Get
      Dim _label As String = ""

      'Test if value exists in the UserLanguageTable and send back
      If Not UserGetLabelDsc("ColourHex", _label) Then
        _label = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
      End If
      Return _label
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility associated with a given field from the model
  ''' </summary>
  ''' <returns>True if the current field is visible</returns>
  Public ReadOnly Property ColourHex_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ColourHex")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' An empty or Nothing colour is hidden when no visibility rule is set.
          If ColourHex = "" Then
            Return False
          Else
            Return True
          End If

        Case Else
          Return False

      End Select
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Overrides the archive boolean allowing pass through to the model
  ''' </summary>
  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' A missing model counts as not archived, so the item survives the archive filter in the
      ' collection.
      If Bootstrapper.IsDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then
        Return False
      Else
        Return LKVisionObservationSectionModel.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Archive_Label() As String
    Get
      Dim _label As String = ""

      'Test if value exists in the UserLanguageTable and send back
      If Not UserGetLabelDsc("Archive", _label) Then
        _label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _label
    End Get
  End Property

  ''' <summary>
  ''' Returns the visibility associated with a given field from the model
  ''' </summary>
  ''' <returns>True if the current field is visible</returns>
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

#End Region

  ''' <summary>
  ''' Overridable property determining the display name of
  ''' the data contained in the view model. 
  ''' </summary>
  ''' <remarks>Can be modified as required for display purposes</remarks>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' GetDisplayName takes precedence. The description is used only when it returns an empty
      ' or Nothing value.
      Dim dsc As String = GetDisplayName()
      If dsc = "" Then dsc = VisionObservationSectionDsc
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Ensures the model is loaded, fetching it from the server if it has not yet been populated
  ''' </summary>
  ''' <param name="ID">A Guid defining the ID of the model to load</param>
  ''' <returns>A ServerReplyContext denoting the result of processing call</returns>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    Dim _LK As ServerLKModelReplyContext(Of LKVisionObservationSectionModel)

    ' The server is called only while no model is held. If a model is already loaded, ID is
    ' ignored even when it differs from the loaded model's ID.
    If LKVisionObservationSectionModel Is Nothing Then
      _LK = Await New VisionObservationSectionProxy().VisionObservationSectionLookupItemAsync(ID)

      If Not _LK.Success Then
        ' On failure the model stays Nothing, so a later call fetches again.
        Return _LK.ToServerReplyContext
      Else
        LKVisionObservationSectionModel = _LK.Model
      End If
    End If

    ' The same fresh reply is returned whether the model was already loaded or has just been
    ' fetched.
    Return New ServerReplyContext
  End Function

End Class
