' Wraps a report-comment model for display and exposes its fields read-only, each paired with a
' label and a visibility flag. Every value property reads through LKReportCommentModel and returns
' a fixed placeholder in design mode or when no model is set. Labels prefer a user-defined
' description and otherwise fall back to a language string with an English default. Visibility
' asks UserCodeCheckVisibility and, for some fields, hides an empty value when no rule is given.
' EnsureItemLoadedAsync fetches the model through ReportCommentProxy only when none is loaded, and
' IsSelected notifies both bindings and an optional callback.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKReportCommentViewModel
  Inherits LKBaseViewModel
  Implements ILKReportCommentViewModel

  Public Sub New()
    MyBase.New()
  End Sub

  Public Property LKReportCommentModel As LKReportCommentModel Implements ILKReportCommentViewModel.LKReportCommentModel
    Get
      ' The model is held in LKBaseModel rather than in a field of this class, so this typed
      ' property and LKBaseModel always refer to the same object.
      Return LKBaseModel
    End Get
    Set(value As LKReportCommentModel)
      LKBaseModel = value
      ' Only this property's change is announced; CommentText, Position and the other values
      ' derived from the model get no notification of their own here.
      RaisePropertyChanged("LKReportCommentModel")
    End Set
  End Property
  Public Overrides ReadOnly Property ID As Guid
    Get
      ' In design mode, or before a model is assigned, a fixed placeholder GUID is returned so the
      ' getter never dereferences Nothing.
      If Bootstrapper.IsDesignMode OrElse LKReportCommentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKReportCommentModel.ID
    End Get
  End Property
  Public ReadOnly Property ReportComment_Label As String
    Get
      Dim _cd As String = ""
      ' When UserGetLabelDsc returns True, the text left in _cd is used as the label; otherwise
      ' the language lookup supplies one, with "Report Comment" as its default.
      If UserGetLabelDsc("ReportComment", _cd) Then
        Return _cd
      End If
      Return XperiosLanguage.GetLanguageString("ReportComment", "Report Comment")
    End Get
  End Property
  Public ReadOnly Property ReportComment_Visible As Boolean
    Get
      ' Hide gives False, Show and Notspecified give True, and any other result hides the field.
      Select Case UserCodeCheckVisibility("ReportComment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ReportCommentCategory As Guid Implements ILKReportCommentViewModel.ReportCommentCategory
    Get
      If Bootstrapper.IsDesignMode OrElse LKReportCommentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKReportCommentModel.ReportCommentCategory
    End Get
  End Property
  Public ReadOnly Property ReportCommentCategory_Label As String
    Get
      Dim _cd As String = ""
      If UserGetLabelDsc("ReportCommentCategory", _cd) Then
        Return _cd
      End If
      Return XperiosLanguage.GetLanguageString("ReportCommentCategory", "Report Comment Category")
    End Get
  End Property
  Public ReadOnly Property ReportCommentCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReportCommentCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CommentText As String Implements ILKReportCommentViewModel.CommentText
    Get
      If Bootstrapper.IsDesignMode OrElse LKReportCommentModel Is Nothing Then
        ' Design mode or a missing model returns sample text, which is non-empty, so
        ' CommentText_Visible stays True in that state.
        Return "(CommentText Value)"
      Else
        Return LKReportCommentModel.CommentText
      End If
    End Get
  End Property
  Public ReadOnly Property CommentText_Label As String
    Get
      Dim _cd As String = ""
      If UserGetLabelDsc("CommentText", _cd) Then
        Return _cd
      End If
      Return XperiosLanguage.GetLanguageString("CommentText", "Comment Text")
    End Get
  End Property
  Public ReadOnly Property CommentText_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CommentText")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no explicit rule, an empty comment is hidden: "" gives False while "Note" gives
          ' True.
          If CommentText = "" Then Return False
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Position As Integer Implements ILKReportCommentViewModel.Position
    Get
      ' The placeholder 1 is non-zero, so Position_Visible still shows the field in design mode or
      ' when no model is set.
      If Bootstrapper.IsDesignMode OrElse LKReportCommentModel Is Nothing Then Return 1
      Return LKReportCommentModel.Position
    End Get
  End Property
  Public ReadOnly Property Position_Label As String
    Get
      Dim _cd As String = ""
      If UserGetLabelDsc("Position", _cd) Then
        Return _cd
      End If
      Return XperiosLanguage.GetLanguageString("Position", "Position")
    End Get
  End Property
  Public ReadOnly Property Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no explicit rule, a position of 0 is treated as unset and hidden; any other
          ' value, including negatives, is shown.
          If Position = 0 Then Return False
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode OrElse LKReportCommentModel Is Nothing Then Return False
      Return LKReportCommentModel.Archive
    End Get
  End Property
  Public ReadOnly Property Archive_Label As String
    Get
      Dim _cd As String = ""
      If UserGetLabelDsc("Archive", _cd) Then
        Return _cd
      End If
      Return XperiosLanguage.GetLanguageString("Archive", "Archive")
    End Get
  End Property
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CategoryDsc As String Implements ILKReportCommentViewModel.CategoryDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKReportCommentModel Is Nothing Then
        Return "(CategoryDsc Value)"
      Else
        Return LKReportCommentModel.CategoryDsc
      End If
    End Get
  End Property
  Public ReadOnly Property CategoryDsc_Label As String
    Get
      Dim _cd As String = ""
      If UserGetLabelDsc("CategoryDsc", _cd) Then
        Return _cd
      End If
      Return XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
    End Get
  End Property
  Public ReadOnly Property CategoryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CategoryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no explicit rule, the category is hidden only when its description is the empty
          ' string.
          If CategoryDsc = "" Then Return False
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' The display text comes entirely from GetDisplayName.
      Return GetDisplayName()
    End Get
  End Property
  Private m_IsSelected As Boolean

  Public Property IsSelected As Boolean
    Get
      Return m_IsSelected
    End Get
    Set(value As Boolean)
      ' The notification and the callback fire only when ChangePropertyValue reports a change, so
      ' assigning the current value again triggers neither.
      If ChangePropertyValue(m_IsSelected, value, "") Then
        RaisePropertyChanged("IsSelected")
        ' The callback receives this item and the new value; the null-conditional call skips it
        ' when no handler has been assigned.
        Me.IsSelectedChangedAction?.Invoke(Me, value)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Assigned by the owner to react to selection changes; it runs after the IsSelected notification
  ''' has been raised.
  ''' </summary>
  Public Property IsSelectedChangedAction As Action(Of LKReportCommentViewModel, Boolean)

  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    ' The lookup runs only while no model is loaded; an existing model is kept even when the
    ' requested ID differs from its own.
    If IsNothing(LKReportCommentModel) Then
      Dim _sr As ServerLKModelReplyContext(Of LKReportCommentModel)
      _sr = Await (New ReportCommentProxy()).ReportCommentLookupItemAsync(ID)
      ' On failure the server reply is converted and returned and the model stays unset; on
      ' success the model is assigned, which raises its change notification, and a new
      ' ServerReplyContext is returned.
      If Not _sr.Success Then
        Return _sr.ToServerReplyContext
      Else
        Me.LKReportCommentModel = _sr.Model
      End If
    End If
    Return New ServerReplyContext()
  End Function
End Class
