' Wraps one learning-duration lookup model for display and fetches that model by ID through the
' data proxy. For each field it exposes the value, a label and a visibility flag. Each value
' getter reads the model, but returns fixed values when Bootstrapper.isDesignMode is set or no
' model is assigned, so bindings never dereference a missing model. Labels come from user
' overrides first, then the language table. Visibility comes from UserCodeCheckVisibility, and
' some fields are hidden by default when empty. If GetAbbrv gives nothing, AbbrvDsc is built from
' DisplayName, and an empty GetDisplayName makes DisplayName fall back to LearningDurationDsc.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Public Class LKLearningDurationViewModel
  Inherits LKBaseViewModel
  Implements ILKLearningDurationViewModel

#Region " Constructor "

#End Region

#Region " Properties "

  Public Property LKLearningDurationModel As LKLearningDurationModel Implements ILKLearningDurationViewModel.LKLearningDurationModel

  Public Overrides ReadOnly Property ID As Guid Implements ILKLearningDurationViewModel.ID
    Get
      ' Returns a fixed Guid instead of reading a model that is absent or unused in the designer.
      If Bootstrapper.isDesignMode OrElse LKLearningDurationModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKLearningDurationModel.ID
    End Get
  End Property

  '@Description('Label for LearningDuration')
  Public ReadOnly Property LearningDuration_Label As String
    Get
      Dim strLearningDuration_Label As String = ""
      ' UserGetLabelDsc is asked first; only when it returns False does the language table supply
      ' the text, with "Learning Duration" as the default for the key.
      If UserGetLabelDsc("LearningDuration", strLearningDuration_Label) = False Then
        strLearningDuration_Label = Language.GetLanguageString("LearningDuration", "Learning Duration")
      End If
      Return strLearningDuration_Label
    End Get
  End Property

  '@Description('Visibility for LearningDuration')
  Public ReadOnly Property LearningDuration_Visible As Boolean
    Get
      ' Maps the user visibility setting: VisibleFalse hides, VisibleTrue and VisibleDefault both
      ' show, and any other value hides.
      Select Case UserCodeCheckVisibility("LearningDuration")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LearningDurationDsc As String Implements ILKLearningDurationViewModel.LearningDurationDsc
    Get
      If Bootstrapper.isDesignMode OrElse LKLearningDurationModel Is Nothing Then Return "(LearningDurationDsc Value)"
      Return LKLearningDurationModel.LearningDurationDsc
    End Get
  End Property

  '@Description('Label for LearningDurationDsc')
  Public ReadOnly Property LearningDurationDsc_Label As String
    Get
      Dim strLearningDurationDsc_Label As String = ""
      If UserGetLabelDsc("LearningDurationDsc", strLearningDurationDsc_Label) = False Then
        ' The default text matches the LearningDuration label, so both fields read "Learning
        ' Duration" unless a user label or language entry differs.
        strLearningDurationDsc_Label = Language.GetLanguageString("LearningDurationDsc", "Learning Duration")
      End If
      Return strLearningDurationDsc_Label
    End Get
  End Property

  '@Description('Visibility for LearningDurationDsc')
  Public ReadOnly Property LearningDurationDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningDurationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
          ' Under VisibleDefault an empty description hides the field; in design mode or with no
          ' model the placeholder text is returned, so the field stays visible.
          If LearningDurationDsc = "" Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Position As Integer Implements ILKLearningDurationViewModel.Position
    Get
      'Handle designer not Wanting to work nice
      If Bootstrapper.isDesignMode OrElse LKLearningDurationModel Is Nothing Then Return 1
      Return LKLearningDurationModel.Position
    End Get
  End Property

  '@Description('Label for Position')
  Public ReadOnly Property Position_Label As String
    Get
      Dim strPosition_Label As String = ""
      If UserGetLabelDsc("Position", strPosition_Label) = False Then
        strPosition_Label = Language.GetLanguageString("Position", "Position")
      End If
      Return strPosition_Label
    End Get
  End Property

  '@Description('Visibility for Position')
  Public ReadOnly Property Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
          ' Under VisibleDefault a Position of 0 hides the field; design mode yields 1, so the
          ' field shows there.
          If Position = 0 Then Return False
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' Without a model the item counts as not archived, so the collection's archive filters keep
      ' it.
      If Bootstrapper.isDesignMode OrElse LKLearningDurationModel Is Nothing Then Return False
      Return LKLearningDurationModel.Archive
    End Get
  End Property

  '@Description('Label for Archive')
  Public ReadOnly Property Archive_Label As String
    Get
      Dim strArchive_Label As String = ""
      If UserGetLabelDsc("Archive", strArchive_Label) = False Then
        strArchive_Label = Language.GetLanguageString("Archive", "Archive")
      End If
      Return strArchive_Label
    End Get
  End Property

  '@Description('Visibility for Archive')
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' Example: if GetAbbrv returns "" and GetDisplayName returns "", the abbreviation is
      ' CoreFunctions.GetAbbreviation applied to LearningDurationDsc.
      Dim abbrv = GetAbbrv()
      If abbrv = "" Then abbrv = CoreFunctions.GetAbbreviation(DisplayName)
      Return abbrv
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' GetDisplayName takes precedence; an empty result falls back to the description, which may
      ' itself be the design-mode text.
      Dim strDisplayName As String = GetDisplayName()
      If strDisplayName = "" Then strDisplayName = LearningDurationDsc
      Return strDisplayName
    End Get
  End Property

#End Region

#Region " Routine  "

  ''' <summary>
  ''' Loads one item by ID from LearningDurationProxy. On failure the proxy reply is converted and
  ''' returned, and the current model is left unchanged. On success the model is replaced and an
  ''' empty ServerReplyContext is returned.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim LKProxy As New DataProxy.LearningDurationProxy
    Dim LDReply = Await LKProxy.LearningDurationLookupItemAsync(ID, False)
    If LDReply.Success = False Then Return LDReply.ToServerReplyContext
    LKLearningDurationModel = LDReply.Model
    Return New ServerReplyContext
  End Function

#End Region

End Class
