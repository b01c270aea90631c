' Wraps one issue team member lookup model for binding, exposing its ID, team, user, first and
' last name, plus a label and a visibility flag for each field. Every value getter reads through
' the typed cast of the base model and returns fixed values in design mode or when no model is
' set. Labels and visibility come from the base class's per-field user settings, keyed by the
' field name. EnsureItemLoadedAsync fills the model from the issue team member proxy when none is
' set yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKIssueTeamMemberViewModel
  Inherits LKBaseViewModel
  Implements ILKIssueTeamMemberViewModel

#Region "Properties"

  Public Shadows Property LKIssueTeamMemberModel() As Models.LKIssueTeamMemberModel Implements ILKIssueTeamMemberViewModel.LKIssueTeamMemberModel
    Get
      ' The base model is stored untyped, so DirectCast gives Nothing when it is unset and throws
      ' InvalidCastException if it holds another model type.
      Return DirectCast(LKBaseModel, Models.LKIssueTeamMemberModel)
    End Get
    Set(ByVal Value As Models.LKIssueTeamMemberModel)
      ' Assigning the shared base field means every value getter below reads from the new model on
      ' its next call.
      LKBaseModel = Value
      RaisePropertyChanged("LKIssueTeamMemberModel")
    End Set
  End Property

  Public Overloads Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode is checked first so the designer never touches a model, and the same guard
      ' keeps a view model with no model from throwing.
      If Bootstrapper.IsDesignMode OrElse LKIssueTeamMemberModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKIssueTeamMemberModel.ID
    End Get
  End Property

#Region "IssueTeamMember"

  Public ReadOnly Property IssueTeamMember_Label As String
    Get
      Dim Value As String = ""
      ' UserGetLabelDsc receives Value, and its Boolean result decides the source: True keeps what
      ' it produced, while False replaces it with the language string keyed by the field name,
      ' with the English default text. Every _Label property follows this pattern.
      If UserGetLabelDsc("IssueTeamMember", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("IssueTeamMember", "Issue Team Member")
      End If
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Item visibility.
  ''' </summary>
  Public ReadOnly Property IssueTeamMember_Visible As Boolean
    Get
      ' Hide maps to False, Show and Notspecified to True, and any other enum value to False, so a
      ' field is shown unless the user settings hide it.
      Select Case UserCodeCheckVisibility("IssueTeamMember")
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

#Region "IssueTeam"

  Public ReadOnly Property IssueTeam As Guid Implements ILKIssueTeamMemberViewModel.IssueTeam
    Get
      If Bootstrapper.IsDesignMode OrElse LKIssueTeamMemberModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKIssueTeamMemberModel.IssueTeam
    End Get
  End Property

  Public ReadOnly Property IssueTeam_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("IssueTeam", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
      End If
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Item visibility.
  ''' </summary>
  Public ReadOnly Property IssueTeam_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("IssueTeam")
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

#Region "UserID"

  Public ReadOnly Property UserID As Guid Implements ILKIssueTeamMemberViewModel.UserID
    Get
      If Bootstrapper.IsDesignMode OrElse LKIssueTeamMemberModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKIssueTeamMemberModel.UserID
    End Get
  End Property

  Public ReadOnly Property UserID_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("UserID", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("UserID", "User ID")
      End If
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Item visibility.
  ''' </summary>
  Public ReadOnly Property UserID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID")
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

#Region "FirstName"

  Public ReadOnly Property FirstName As String Implements ILKIssueTeamMemberViewModel.FirstName
    Get
      If Bootstrapper.IsDesignMode OrElse LKIssueTeamMemberModel Is Nothing Then Return "(FirstName Value)" Else Return LKIssueTeamMemberModel.FirstName
    End Get
  End Property

  Public ReadOnly Property FirstName_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("FirstName", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Item visibility.
  ''' </summary>
  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When the settings leave it open, the field shows only with a non-empty name. VB's =
          ' treats Nothing as equal to an empty string, so a missing name hides it too, while in
          ' design mode the fixed sample text keeps it visible.
          If FirstName = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "LastName"

  Public ReadOnly Property LastName As String Implements ILKIssueTeamMemberViewModel.LastName
    Get
      If Bootstrapper.IsDesignMode OrElse LKIssueTeamMemberModel Is Nothing Then Return "(LastName Value)" Else Return LKIssueTeamMemberModel.LastName
    End Get
  End Property

  Public ReadOnly Property LastName_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("LastName", Value) = False Then
        Value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Item visibility.
  ''' </summary>
  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same rule as FirstName_Visible, applied to LastName.
          If LastName = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

  Public Overrides ReadOnly Property DisplayName() As String
    Get
      Return GetDisplayName()
    End Get
  End Property

  Public Overrides Function GetDisplayName() As String
    ' "Ann" and "Lee" give "Ann Lee". Concatenation treats Nothing as empty, so a missing last
    ' name gives "Ann " with a trailing space, and with no model the two fixed bracketed texts are
    ' joined.
    Return FirstName & " " & LastName
  End Function

#End Region

#Region "Methods"

  ''' <summary>
  ''' Loads only when no model is set, and the ID argument is then ignored, so a view model already
  ''' holding a model keeps it. A failed lookup returns the converted proxy reply and leaves the
  ''' model Nothing. On success the model is stored through the setter, which raises
  ''' PropertyChanged, and a new ServerReplyContext is returned.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    If LKIssueTeamMemberModel Is Nothing Then
      Dim KeyReply = Await New DataProxy.IssueTeamMemberProxy().IssueTeamMemberLookupItemAsync(ID)
      If Not KeyReply.Success Then Return KeyReply.ToServerReplyContext
      LKIssueTeamMemberModel = KeyReply.Model
    End If
    Return New ServerReplyContext
  End Function

#End Region


End Class
