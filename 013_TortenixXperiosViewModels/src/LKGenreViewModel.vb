' Wraps a genre model for data binding, exposing its description, position and archive flag, each
' paired with a label and a visibility flag. The model lives in the base class's LKBaseModel slot,
' so every value getter reads it through LKGenreModel and returns a fixed placeholder in design
' mode or when no model is set. Labels prefer a user-specified description and otherwise fall back
' to the language string table. EnsureItemLoadedAsync fetches the model from the genre proxy only
' when none is held yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKGenreViewModel
  Inherits LKBaseViewModel
  Implements ILKGenreViewModel

  'ASSOCIATED VIEWMODEL CLASS BACKED BY LKGenreModel

#Region "Properties"

  ''' <summary>
  ''' The setter stores into the base LKBaseModel and, in this class, raises PropertyChanged only
  ''' under the name LKGenreModel.
  ''' </summary>
  Public Property LKGenreModel As LKGenreModel Implements ILKGenreViewModel.LKGenreModel
    Set(value As LKGenreModel)
      Me.LKBaseModel = value
      RaisePropertyChanged("LKGenreModel")
    End Set
    Get
      Return Me.LKBaseModel
    End Get
  End Property

#Region "Overrides"

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode and a missing model both return the same fixed ID instead of throwing.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      If LKGenreModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKGenreModel.ID
    End Get
  End Property

#End Region


  Public ReadOnly Property Genre_Label As String
    Get
      Dim label As String = ""
      ' UserGetLabelDsc fills label by reference and returns True only when the user supplied a
      ' description; otherwise the language lookup supplies the default.
      If UserGetLabelDsc("Genre", label) = False Then
        'User did not specify Label Dsc, use default
        label = XperiosLanguage.GetLanguageString("Genre", "Genre")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property Genre_Visible As Boolean
    Get

      ' Hide and any unlisted value hide the field, while Show and Notspecified both show it, so
      ' Genre is visible unless explicitly hidden.
      Select Case UserCodeCheckVisibility("Genre")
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

  Public ReadOnly Property GenreDsc As String Implements ILKGenreViewModel.GenreDsc
    Get
      If Bootstrapper.IsDesignMode Then Return "(GenreDsc Value)"
      If LKGenreModel Is Nothing Then Return "(GenreDsc Value)"
      Return LKGenreModel.GenreDsc
    End Get
  End Property

  Public ReadOnly Property GenreDsc_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("GenreDsc", label) = False Then
        'User did not specify Label Dsc, use default
        label = XperiosLanguage.GetLanguageString("GenreDsc", "Genre")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property GenreDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("GenreDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When unspecified, visibility follows content, so an empty description hides the field.
          ' Without a model, GenreDsc returns placeholder text, so the field stays visible.
          If GenreDsc = "" Then
            Return False
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property Position As Integer Implements ILKGenreViewModel.Position
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If LKGenreModel Is Nothing Then Return 1
      Return LKGenreModel.Position
    End Get
  End Property

  Public ReadOnly Property Position_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("Position", label) = False Then
        'User did not specify Label Dsc, use default
        label = XperiosLanguage.GetLanguageString("Position", "Position")
      End If
      Return label
    End Get
  End Property

  Public ReadOnly Property Position_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' As with GenreDsc, an unspecified setting hides a Position of 0. A missing model yields
          ' 1, so the field is shown.
          If Position = 0 Then
            Return False
          Else
            Return True
          End If

        Case Else
          Return False
      End Select
    End Get
  End Property


#Region "Overrides"

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      If LKGenreModel Is Nothing Then Return False
      Return LKGenreModel.Archive
    End Get
  End Property

  Public ReadOnly Property Archive_Label As String
    Get
      Dim label As String = ""
      If UserGetLabelDsc("Archive", label) = False Then
        'User did not specify Label Dsc, use default
        label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return label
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
      ' An empty result from GetDisplayName falls back to GenreDsc. For example, with no model
      ' this yields "(GenreDsc Value)".
      Dim s = GetDisplayName()
      If s = "" Then s = Me.GenreDsc
      Return s
    End Get
  End Property

#End Region

#End Region

#Region "Methods"

  ''' <summary>
  ''' The ID argument is used only when no model is held. A proxy failure is converted into the
  ''' returned reply and leaves the model unset, while success assigns the model through
  ''' LKGenreModel, which raises its change notification.
  ''' </summary>
  Public Overloads Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

    ' "Is Nothing = False" means a model is already present, so this returns a default reply
    ' without calling the server.
    If Me.LKGenreModel Is Nothing = False Then Return New ServerReplyContext

    'Item is not completely loaded, complete it
    Dim complete = Await New DataProxy.GenreProxy().GenreLookupItemAsync(ID)
    If complete.Success = False Then Return complete.ToServerReplyContext
    Me.LKGenreModel = complete.Model
    Return New ServerReplyContext

  End Function

#End Region

End Class
