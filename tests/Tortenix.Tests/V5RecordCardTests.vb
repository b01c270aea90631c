Imports System.Reflection
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Tortenix.Xperios.Core
Imports Xunit

' V5's record card for an area (049), on 043's record-card base: a model loaded into the card and
' its description changed there; the configuration card's email template tick box; and V5's menu
' (049's Menu.xml), which names the record cards. Also rows of V5's lists as the program runs them
' (not as the designer shows them): a diary entry's end set, an exam application's fields read, a
' teacher card's line manager fields read, and a form item's type picked again in the form designer.
' The menu is MenuManager's shared state, which the Xperios console's tests also load.
<Collection("LocalDatabase")>
Public Class V5RecordCardTests

    <Fact>
    Public Sub ChangingAFieldOnAnAreaCardChangesItsModelAndMarksItModified()
        Dim Model As New AreaModel With {.Area = Guid.NewGuid, .AreaDsc = "North"}
        Model.AcceptAllChanges()
        Dim Card As New AreaViewModel
        Card.ItemModel = Model
        Card.Modified = False

        Card.AreaDsc = "North East"

        Assert.Equal("North East", Model.AreaDsc)
        Assert.Equal(DataEnums.ObjectStateEnum.Modified, Model.ObjectState)
        Assert.True(Card.Modified)
    End Sub

    <Fact>
    Public Sub AnEmptyDescriptionIsIgnoredByTheAreaCard()
        Dim Model As New AreaModel With {.Area = Guid.NewGuid, .AreaDsc = "North"}
        Model.AcceptAllChanges()
        Dim Card As New AreaViewModel
        Card.ItemModel = Model
        Card.Modified = False

        Card.AreaDsc = Nothing

        Assert.Equal("North", Model.AreaDsc)
        Assert.False(Card.Modified)
    End Sub

    <Fact>
    Public Sub TickingAnEmailTemplateBoxOnTheConfigurationCardKeepsTheTemplate()
        Dim Template = Guid.NewGuid
        Dim Model As New ConfigurationModel With {.EmailTemplateRefundSuccess = Template}
        Model.AcceptAllChanges()
        Dim Card As New ConfigurationViewModel
        Card.ItemModel = Model

        Card.EmailTemplateRefundSuccess_IsChecked = True

        Assert.Equal(Template, Model.EmailTemplateRefundSuccess)
        Assert.True(Card.EmailTemplateRefundSuccess_IsChecked)
    End Sub

    ''' <summary>Runs Check as the program runs, not as the designer shows the view models.</summary>
    Private Shared Sub AtRun(Check As Action)
        Dim WasDesignMode = Bootstrapper.IsDesignMode
        Bootstrapper.IsDesignMode = False
        Try
            Check()
        Finally
            Bootstrapper.IsDesignMode = WasDesignMode
        End Try
    End Sub

    <Fact>
    Public Sub ADiaryEntryEndingTheNextDayLastsItsWholeDays()
        AtRun(Sub()
                  Dim Entry As New DiaryViewModel(New DiaryViewModelCollection, True) With {.ItemModel = New DiaryModel With {.StartDateTime = New Date(2025, 3, 10, 9, 0, 0)}}

                  Entry.EndDateTime = New Date(2025, 3, 11, 10, 0, 0)

                  Assert.Equal(1500, Entry.Duration)
                  Assert.Equal(New Date(2025, 3, 11, 10, 0, 0), Entry.EndDateTime)
              End Sub)
    End Sub

    <Fact>
    Public Sub AnExamApplicationWithNoDiscountCodeAndNoSessionRowReadsZeroDiscountAndCost()
        AtRun(Sub()
                  ' Its lists' session rows not loaded yet, as on a card just opened.
                  Dim Application As New ExamSessionApplicantViewModel(New ExamSessionApplicantViewModelCollection, True) With {.ItemModel = New Tortenix.Xperios.Models.ExamSessionApplicantModel}

                  Assert.Equal(0D, Application.DiscountCodeID_DiscountCodeValue)
                  Assert.Equal(0D, Application.ExamSession_Cost)
              End Sub)
    End Sub

    <Fact>
    Public Sub ATeacherWhoseLineManagerIsNotInTheListReadsNoManagersDetails()
        AtRun(Sub()
                  Dim Manager As New LKTeacherModel With {.TeacherID = Guid.NewGuid, .VisionModerator = True, .VisionAdministrator = True, .QualifiedTeacher = True, .ContractBasis = 1}
                  Dim Card As New TeacherViewModel With {.ItemModel = New TeacherModel With {.LineManager = Manager.TeacherID}}
                  Card.TeacherLK = New List(Of LKTeacherViewModel) From {New LKTeacherViewModel With {.LKTeacherModel = Manager}}
                  Assert.True(Card.LineManager_VisionModerator)

                  ' Another manager picked whose row the card's list does not hold.
                  Card.LineManager = Guid.NewGuid

                  Assert.False(Card.LineManager_VisionModerator)
                  Assert.False(Card.LineManager_VisionAdministrator)
                  Assert.False(Card.LineManager_QualifiedTeacher)
                  Assert.Equal(0, Card.LineManager_ContractBasis)
              End Sub)
    End Sub

    <Fact>
    Public Sub AFormItemOfTypeDateOrCheckBoxAndTextKeepsItsTypeWhenPickedAgain()
        AtRun(Sub()
                  Dim Items As New TortenixFormItemViewModelCollection
                  Items.LoadDependantList({5, 8}.Select(Function(t) New Tortenix.Xperios.Models.TortenixFormItemModel With {.TortenixFormItemType = CByte(t)}).ToList())
                  For Each Item In Items.vmList
                      Dim Stored = Item.ItemModel.TortenixFormItemType
                      Assert.Contains(Item.SelectedTortenixFormItemType, Item.TortenixFormItemTypeList)

                      Item.SelectedTortenixFormItemType = Item.SelectedTortenixFormItemType

                      Assert.Equal(Stored, Item.ItemModel.TortenixFormItemType)
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub TheV5MenuLoadsFromItsResourceAndEachRecordCardItNamesStands()
        ' As ConsoleViewModel loads it once a database is open.
        Dim ViewModels As Assembly = GetType(ConsoleViewModel).Assembly
        Dim Reply = MenuManager.LoadMenu(ViewModels.GetManifestResourceStream(ViewModels.GetName.Name & ".Menu.xml"), ViewModels)

        Assert.True(Reply.Success)
        Assert.Equal(MenuCommandType.TaskMenu, MenuManager.MenuStack.ChildItems.Single(Function(x) x.ItemKey = "Tasks_Band").ItemType)
        Dim Cards = MenuManager.MenuStack.ChildItems.SelectMany(Function(x) x.ChildItems.Concat(x.ChildItems.SelectMany(Function(y) y.ChildItems))).
            Where(Function(x) x.ItemType = MenuCommandType.RecordCard OrElse x.ItemType = MenuCommandType.SingleRecordCard).ToList
        Assert.Contains(Cards, Function(x) x.ItemKey = "Pupil")
        For Each Card In Cards
            ' The names the console opens an entry by: its lookup list and its record card.
            Assert.NotNull(ViewModels.GetType("Tortenix.ViewModels.LK" & Card.ItemKey & "ViewModelCollection"))
            Assert.IsAssignableFrom(Of IRecordCardBaseViewModel)(Card.GetViewModel)
        Next
    End Sub

End Class
