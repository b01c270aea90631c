Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class MessageContentTemplateViewModel
    ''' <summary>
    ''' An entry qualifies only when both its category and its type equal the given pair. A
    ''' match on just one of them is not enough.
    ''' </summary>
    Private Function GetMessageContentItem(ByVal MessageContentCat As MessageContentTemplateModel.MessageContentCategoryEnum, ByVal MessageContentTyp As MessageContentTemplateModel.MessageContentTypeEnum) As LKMessageContentTemplateViewModel
        Return GetLK(Of LKMessageContentTemplateViewModel)(Function(x)
                                                               Return x.MessageContentCategory = MessageContentCat AndAlso
                                               x.MessageContentType = MessageContentTyp
                                                           End Function)
    End Function

End Class
