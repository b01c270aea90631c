' Adds persistence, lookup loading, default values and pre-save validation to the message content
' template view model. UpdateLKDataAsync decides from the item model's change state whether to
' send the proxy a rebuilt model as an update or only the ID as a delete. LoadLookupsAsync fills
' the service type list once per instance and then always runs the base completion step.
' OKToSaveAsync runs its checks in a fixed order and returns the first error it finds. The base
' save check runs only when every check here passes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class MessageContentTemplateViewModel

  Public Async Function UpdateLKDataAsync(MessageContentTemplateProxy As MessageContentTemplateProxy) As Task

    ' Only added, modified or deleted items reach the proxy. An unchanged item makes no call.
    If MyBase.ItemModel.WasAddedOrModified() Then
      ' Builds a fresh model from the view model's current property values, so the proxy receives
      ' the edited state rather than the item model.
      Dim _MessageContentTemplate = New MessageContentTemplateModel With {.MessageContentTemplateID = Me.MessageContentTemplateID, .MessageContentTemplateDsc = Me.MessageContentTemplateDsc, .MessageContentTemplateFullDsc = Me.MessageContentTemplateFullDsc, .Share = Me.Share}
      _MessageContentTemplate.OverrideType = Me.OverrideType
      _MessageContentTemplate.MessageContentCategory = Me.MessageContentCategory
      _MessageContentTemplate.MessageContentType = Me.MessageContentType
      _MessageContentTemplate.ServiceType = Me.ServiceType
      _MessageContentTemplate.MessageContentTemplate = Me.MessageContentTemplate
      _MessageContentTemplate.SubstitutionTags = Me.SubstitutionTags
      _MessageContentTemplate.SubstitutionValues = Me.SubstitutionValues
      _MessageContentTemplate.Archive = Me.Archive
      Await MessageContentTemplateProxy.UpdateMessageContentTemplateToSyncAsync(True, _MessageContentTemplate)
    ElseIf MyBase.ItemModel.WasDeleted() Then
      Await MessageContentTemplateProxy.DeleteMessageContentTemplateToSyncAsync(True, Me.MessageContentTemplateID)

    End If

  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If Not MyBase.LookupsLoaded Then
      'Line below is preventing multiple simultaneous loads from happening and reporting.
      MyBase.LookupsLoaded = True
      'Load Lookups
      Dim ServiceTypeListReplyContext = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)

      Dim _ServiceTypeLK As New List(Of LKServiceTypeViewModel)
      ' On failure the list is set to an empty one, so bound views show no entries rather than a
      ' stale list.
      If ServiceTypeListReplyContext.Success Then
        For Each _LK In ServiceTypeListReplyContext.ModelList
          _ServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = _LK})
        Next
        Me.ServiceTypeLK = _ServiceTypeLK
      Else
        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
      End If
      ' Views bound to these dependent properties are told to refresh after the list changes.
      Me.RaisePropertyChanged("AvailableServiceTypeLK")
      Me.RaisePropertyChanged("ServiceType_DisplayName")

    End If

    ' Runs on every call, even when the lookups were already loaded.
    Await MyBase.LoadLookupsCompletedAsync

    Return True
  End Function

  Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)

    ' The values are set before the base defaults run, so the base step runs after them.
    Me.OverrideType = MessageContentTemplateModel.OverrideTypeEnum.None
    Me.Share = False
    Me.MessageContentCategory = MessageContentTemplateModel.MessageContentCategoryEnum.Generic
    Me.MessageContentType = MessageContentTemplateModel.MessageContentTypeEnum.Notification

    Return Await MyBase.SetDefaultsAsync()

  End Function

  Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

    ' Both the name and the content are required. This is checked before any server call is made.
    If MessageContentTemplateDsc = "" OrElse MessageContentTemplate = "" Then
      Dim ErrorReply As New ServerReplyContext
      ErrorReply.SetError("Update", "Please provide a Template Name and some Content", "")
      Return ErrorReply
    End If

    'Check for existing MessageContentTemplate of the the same type.
    If MyBase.ItemModel IsNot Nothing AndAlso MyBase.ItemModel.IsAdded Then
      ' Only a newly added item is checked for duplicates. The lookup is narrowed by service type
      ' when the item model has one, and otherwise matches on content type alone.
      Using _MessageContentTemplateProxy As New MessageContentTemplateProxy
        Dim _MessageContentTemplateLKListReplyContext As ServerLKModelListReplyContext(Of LKMessageContentTemplateModel)

        If MyBase.ItemModel.ServiceType IsNot Nothing Then
          _MessageContentTemplateLKListReplyContext = Await _MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeServiceTypeAsync(Me.MessageContentType, MyBase.ItemModel.ServiceType.Value)
        Else
          _MessageContentTemplateLKListReplyContext = Await _MessageContentTemplateProxy.MessageContentTemplateLookupByMessageContentTypeAsync(Me.MessageContentType)
        End If

        ' A failed lookup returns its own reply. Any existing match blocks the save.
        If Not _MessageContentTemplateLKListReplyContext.Success Then
          Return _MessageContentTemplateLKListReplyContext.ToServerReplyContext
        ElseIf _MessageContentTemplateLKListReplyContext.ModelList.Count > 0 Then
          Dim Reply As New ServerReplyContext
          Reply.SetError("Update", "A Message Content Template of this type already Exists", "")
          Return Reply
        End If
      End Using
    End If

    ' A deleted item skips tag validation and goes straight to the base check.
    If MyBase.ItemModel Is Nothing OrElse
      Not MyBase.ItemModel.IsDeleted Then
      ' Tag checks only apply to shared templates or the Notification type.
      If Me.Share OrElse Me.MessageContentType = MessageContentTemplateModel.MessageContentTypeEnum.Notification Then

        'Preflight Substitution Tags
        Dim _TagList As New List(Of String)
        ' Scans for brace pairs, so "Hi {Name}, {Code}" yields Name and Code. A "{" with no later
        ' "}" ends the scan. "{a{b}" yields "a{b", because the inner brace is not treated as a new
        ' start.
        Dim _FoundIndex As Integer = Me.MessageContentTemplate.IndexOf("{")
        While _FoundIndex >= 0
          Dim _EndFoundIndex As Integer = Me.MessageContentTemplate.IndexOf("}", _FoundIndex)
          If _EndFoundIndex = -1 Then Exit While
          _TagList.Add(Me.MessageContentTemplate.Substring(_FoundIndex + 1, _EndFoundIndex - (_FoundIndex + 1)))
          _FoundIndex = Me.MessageContentTemplate.IndexOf("{", _EndFoundIndex)

        End While

        ' An empty tag string gives no entries, so content without placeholders can be saved.
        Dim _ArgList As String() = If(Me.SubstitutionTags = "", New String() {}, Me.SubstitutionTags.Split("|"))
        ' The duplicate check ignores case, so "Name|name" is rejected.
        For _LoopIndex As Integer = 0 To _ArgList.Count - 1

          For _ReverseIndex As Integer = _LoopIndex + 1 To _ArgList.Count - 1
            If _ArgList(_LoopIndex).ToLower = _ArgList(_ReverseIndex).ToLower Then
              Dim ErrorReply As New ServerReplyContext
              ErrorReply.SetError("Validate", $"Duplication of Substitution Tag {_ArgList(_LoopIndex)}", "")
              Return ErrorReply
            End If
          Next
        Next
        ' Values are split whenever tags or values are present. Tags "A|B" with values "x|y" pass
        ' the count check, while no tags with values "x" gives 0 against 1 and fails.
        Dim _ValueArgList As String() = If(_ArgList.Length = 0 AndAlso Me.SubstitutionValues = "", New String() {}, Me.SubstitutionValues.Split("|"))
        If _ArgList.Count <> _ValueArgList.Count Then
          Dim ErrorReply As New ServerReplyContext
          ErrorReply.SetError("Validate", $"Value count not the same as Tags", "")
          Return ErrorReply
        End If
        ' Unlike the duplicate check, these containment checks are case-sensitive. An embedded
        ' {name} against the tag "Name" fails here. Because both directions are checked, the
        ' embedded tags and the declared tags must match exactly.
        For Each Tag In _TagList
          If Not _ArgList.Contains(Tag) Then
            Dim ErrorReply As New ServerReplyContext
            ErrorReply.SetError("Validate", $"Missing Substitution Tag for Embedded tag {Tag}", "")
            Return ErrorReply
          End If
        Next
        For Each Tag In _ArgList
          If Not _TagList.Contains(Tag) Then
            Dim ErrorReply As New ServerReplyContext
            ErrorReply.SetError("Validate", $"Missing Embedded tag for Substitution {Tag}", "")
            Return ErrorReply
          End If
        Next
      End If
    End If
    ' The base check runs only after all the checks above have passed.
    Return Await MyBase.OKToSaveAsync()
  End Function

End Class
