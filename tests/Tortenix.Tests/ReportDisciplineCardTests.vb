Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The report discipline card's technique and comment lists following the items ticked in its lookup
' lists, run from 013's view model against the data server's stand-in with the customer's database
' picked.
<Collection("LocalDatabase")>
Public Class ReportDisciplineCardTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("discipline", 720000)
    End Sub

    <Fact>
    Public Async Function DisciplineCardKeepsTheTechniquesAndCommentsTickedInItsLists() As Task
        Await PickDatabaseAsync()
        ' The lookup lists read the local tables, each item with its category.
        Dim TechniqueCategory As New ReportTechniqueCategoryModel With {.ReportTechniqueCategory = Guid.NewGuid, .CategoryDsc = "Technical"}
        Using Proxy As New ReportTechniqueCategoryProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateReportTechniqueCategoryToSyncAsync(True, TechniqueCategory)).Success)
        End Using
        Dim CommentCategory As New ReportCommentCategoryModel With {.CategoryDsc = "Effort"}
        Using Proxy As New ReportCommentCategoryProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateReportCommentCategoryToSyncAsync(True, CommentCategory)).Success)
        End Using
        Dim Scales As New ReportTechniqueModel With {.TechniqueDsc = "Scales", .ReportTechniqueCategory = TechniqueCategory.ReportTechniqueCategory}
        Dim Arpeggios As New ReportTechniqueModel With {.TechniqueDsc = "Arpeggios", .ReportTechniqueCategory = TechniqueCategory.ReportTechniqueCategory}
        Using Proxy As New ReportTechniqueProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Stored = Await Proxy.UpdateReportTechniqueListToSyncAsync(True, New List(Of ReportTechniqueModel) From {Scales, Arpeggios})
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
        End Using
        Dim Practised As New ReportCommentModel With {.CommentText = "Practises well", .ReportCommentCategory = CommentCategory.ReportCommentCategory}
        Using Proxy As New ReportCommentProxy
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Stored = Await Proxy.UpdateReportCommentToSyncAsync(True, Practised)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
        End Using
        Dim Discipline As New ReportDisciplineModel With {.DisciplineDsc = "Piano"}
        Using Proxy As New ReportDisciplineProxy
            Dim Stored = Await Proxy.UpdateReportDisciplineModelAsync(Discipline)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
        End Using

        ' The card as the console opens it for a row of its list.
        Dim Card As New ReportDisciplineViewModel
        Dim Container As New DisplayContainerViewModel With {.MainDisplayPanel = New DisplayPanelViewModel}
        Card.SetDisplayContainerViewModel(Container)
        Card.SetRootViewModel(Card)
        Container.MainDisplayPanel.ViewModel = Card
        Card.RecordCardViewModelCreate(New LKReportDisciplineViewModel With {.LKReportDisciplineModel = New LKReportDisciplineModel With {.ReportDiscipline = Discipline.ReportDiscipline, .DisciplineDsc = "Piano"}},
                                       New MenuItem With {.ItemKey = "ReportDiscipline", .ItemClass = "ReportDiscipline", .ItemType = MenuCommandType.RecordCard})
        Dim Loaded = Await Card.LoadSelectedRecordCardAsync()
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Dim Techniques = Card.ReportDisciplineTechniqueViewModelCollection
        Dim Comments = Card.ReportDisciplineCommentViewModelCollection

        ' Ticking adds a row that holds the item ticked; clearing the tick removes the row again.
        Techniques.ReportTechniqueLK.Single(Function(x) x.ID = Scales.ReportTechnique).IsSelected = True
        Techniques.ReportTechniqueLK.Single(Function(x) x.ID = Arpeggios.ReportTechnique).IsSelected = True
        Techniques.ReportTechniqueLK.Single(Function(x) x.ID = Arpeggios.ReportTechnique).IsSelected = False
        Comments.ReportCommentLK.Single(Function(x) x.ID = Practised.ReportComment).IsSelected = True
        Assert.Equal({Scales.ReportTechnique}, Techniques.VmList.Where(Function(x) Not x.ItemModelBase.IsDeleted).Select(Function(x) x.ReportTechnique).ToArray())
        Assert.Equal({Practised.ReportComment}, Comments.VmList.Where(Function(x) Not x.ItemModelBase.IsDeleted).Select(Function(x) x.ReportComment).ToArray())

        Comments.ReportCommentLK.Single(Function(x) x.ID = Practised.ReportComment).IsSelected = False
        Assert.Empty(Comments.VmList.Where(Function(x) Not x.ItemModelBase.IsDeleted))
        Assert.True(Card.Modified)

        ' Ticked and cleared a second time, a technique again leaves no live row.
        Techniques.ReportTechniqueLK.Single(Function(x) x.ID = Arpeggios.ReportTechnique).IsSelected = True
        Techniques.ReportTechniqueLK.Single(Function(x) x.ID = Arpeggios.ReportTechnique).IsSelected = False
        Assert.Equal({Scales.ReportTechnique}, Techniques.VmList.Where(Function(x) Not x.ItemModelBase.IsDeleted).Select(Function(x) x.ReportTechnique).ToArray())
    End Function

End Class
