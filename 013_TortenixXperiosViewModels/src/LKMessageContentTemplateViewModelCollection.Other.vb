Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices.CallerMemberNameAttribute
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Partial Public Class LKMessageContentTemplateViewModelCollection
    ''' <summary>
    ''' This is the primary template category for the selected service category. Several storage
    ''' movements share StockMovement, and Aktenanlage and Auftrag share NewFolderService.
    ''' </summary>
    Public ReadOnly Property FilterMessageContentCategory1 As MessageContentTemplateModel.MessageContentCategoryEnum
        Get
            Select Case ServiceTypeCategory
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Anderes
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.Order
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Einlagerung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Auslagerung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Einschließung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Ausschließung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.InOutlagerung
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.StockMovement
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Hauslieferung
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.DeliveryMovement
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Vernichtung
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.DestructionOfFiles
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Vermietung
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.RentalAgreement
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Dokumentenversendung
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.ArchivingOfDocuments
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Aktenanlage,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Auftrag
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.NewFolderService
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Kurier
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.CourierMovement
                Case Else
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.None
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the secondary category, RentOfFolders, for storage movements, rental and document
    ''' dispatch. All other service categories return None.
    ''' </summary>
    Public ReadOnly Property FilterMessageContentCategory2 As MessageContentTemplateModel.MessageContentCategoryEnum
        Get
            Select Case ServiceTypeCategory
                Case ServiceTypeModel.ServiceTypeCategoryEnum.Einlagerung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Auslagerung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Vermietung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Dokumentenversendung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Einschließung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.Ausschließung,
                     ServiceTypeModel.ServiceTypeCategoryEnum.InOutlagerung
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.RentOfFolders
                Case Else
                    Return MessageContentTemplateModel.MessageContentCategoryEnum.None
            End Select
        End Get
    End Property

End Class
