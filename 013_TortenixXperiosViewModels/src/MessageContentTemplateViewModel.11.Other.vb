Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class MessageContentTemplateViewModel
  Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)

    Me.OverrideType = MessageContentTemplateOverrideType.Normal
    Me.Share = False
    Me.MessageContentCategory = MessageContentTemplateCategory.Message
    Me.MessageContentType = Models.MessageContentType.NOTU

    Return Await Me.SetDefaultsCompletedAsync()

  End Function


End Class
