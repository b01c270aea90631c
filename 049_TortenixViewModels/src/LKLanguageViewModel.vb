' Wraps one language lookup model for binding. Each value property reads through to
' LKLanguageModel on every get, so it reflects whichever model was last assigned. Each value has a
' label property and a visibility property that try UserGetLabelDsc or UserCodeCheckVisibility
' first and fall back to translated defaults. DisplayName and AbbrvDsc fall back to LanguageCode
' when no custom text exists. GetItem fills the model from LanguageProxy by ID.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKLanguageViewModel
  Inherits LKBaseViewModel
  Implements ILKLanguageViewModel

#Region "Properties"

  ''' <summary>
  ''' Set by GetItem or by the collection loader; every value property below reads from it, so
  ''' replacing it changes what they all return.
  ''' </summary>
  Public Property LKLanguageModel As LKLanguageModel Implements ILKLanguageViewModel.LKLanguageModel
  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode or an unset model returns a constant Guid instead of dereferencing
      ' LKLanguageModel.
      If Bootstrapper.isDesignMode OrElse (LKLanguageModel Is Nothing) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKLanguageModel.ID
    End Get
  End Property

  ''' <summary>
  ''' Gets the Language from the language helpers collection.
  ''' </summary>
  Public ReadOnly Property Language_Label As String
    Get
      ' ret is used only when UserGetLabelDsc reports a label; otherwise the language string for
      ' key "Language" is taken, with "Language" as its default text.
      Dim ret As String = ""
      If Not UserGetLabelDsc("Language", ret) Then
        ret = Language.GetLanguageString("Language", "Language")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Is true of checks return true.
  ''' </summary>
  Public ReadOnly Property Language_Visible As Boolean
    Get
      ' ShowOnData returns True here without checking any value, unlike LanguageCode_Visible and
      ' LanguageDsc_Visible; any result other than the three listed hides the field.
      Select Case UserCodeCheckVisibility("Language")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnData
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LanguageCode As String Implements ILKLanguageViewModel.LanguageCode
    Get
      ' Design mode or no model yields literal sample text, which also makes LanguageCode_Visible
      ' true under ShowOnData.
      If Bootstrapper.isDesignMode OrElse (LKLanguageModel Is Nothing) Then Return "(LanguageCode Value)"
      Return LKLanguageModel.LanguageCode
    End Get
  End Property

  ''' <summary>
  ''' Gets the LanguageCode from the language helpers collection.
  ''' </summary>
  Public ReadOnly Property LanguageCode_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("LanguageCode", ret) Then
        ret = Language.GetLanguageString("LanguageCode", "Language Code")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Is true of checks return true.
  ''' </summary>
  Public ReadOnly Property LanguageCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LanguageCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnData
          ' ShowOnData shows the field only when the code is non-empty, e.g. "" hides it and "en"
          ' shows it.
          Return LanguageCode <> ""
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LanguageDsc As String Implements ILKLanguageViewModel.LanguageDsc
    Get
      If Bootstrapper.isDesignMode OrElse (LKLanguageModel Is Nothing) Then Return "(LanguageDsc Value)"
      Return LKLanguageModel.LanguageDsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the LanguageDsc from the language helpers collection.
  ''' </summary>
  Public ReadOnly Property LanguageDsc_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("LanguageDsc", ret) Then
        ' Falls back to the default text "Language", the same default as Language_Label, so the
        ' two share a caption unless one is overridden.
        ret = Language.GetLanguageString("LanguageDsc", "Language")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Is true of checks return true.
  ''' </summary>
  Public ReadOnly Property LanguageDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LanguageDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnData
          ' Same data check as LanguageCode_Visible, applied to the description.
          Return LanguageDsc <> ""
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' Without a model the item counts as not archived, so the collection's archive filters keep
      ' it.
      If Bootstrapper.isDesignMode OrElse (LKLanguageModel Is Nothing) Then Return False
      Return LKLanguageModel.Archive
    End Get
  End Property

  ''' <summary>
  ''' Gets the Archive from the language helpers collection.
  ''' </summary>
  Public ReadOnly Property Archive_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("Archive", ret) Then
        ret = Language.GetLanguageString("Archive", "Archive")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Is true of checks return true.
  ''' </summary>
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowOnData
          ' As with Language_Visible, ShowOnData does not look at the Archive value.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' An empty result from GetAbbrv falls back to an abbreviation computed from DisplayName,
      ' which may itself come from LanguageCode.
      Dim Abbrv As String = GetAbbrv()
      If Abbrv = "" Then Abbrv = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
      Return Abbrv
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim dn As String = GetDisplayName()
      ' When GetDisplayName yields nothing the language code is shown, e.g. an item with code "fr"
      ' and no display name shows "fr".
      If dn = "" Then dn = LanguageCode
      Return dn
    End Get
  End Property

#End Region

#Region "Functions"

  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim lp As New LanguageProxy
    Dim M As ServerLKModelReplyContext(Of LKLanguageModel) = Await lp.LanguageLookupItemAsync(ID, False)
    ' On failure the proxy reply is converted and returned, and LKLanguageModel keeps its previous
    ' value.
    If Not M.Success Then
      Return M.ToServerReplyContext
    End If
    LKLanguageModel = M.Model
    ' Success returns a new ServerReplyContext rather than the proxy reply M.
    Return New ServerReplyContext
  End Function

#End Region

End Class
