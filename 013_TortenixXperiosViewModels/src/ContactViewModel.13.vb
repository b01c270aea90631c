' Loads the data behind a contact screen and builds its toolbar. When ComplexViewModel is set,
' InitialiseDataloadAsync awaits each related collection in turn. Then, for each category flag set
' in ContactCategory, it loads the matching category view model and merges that model's toolbar
' into ToolBarItems. Shared toolbars for the activity plan, the ledger and lesson activities are
' merged after that when any qualifying category is present. Both paths end by returning the base
' class's load result, so the replies from the sub-loads are not part of what the method returns.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Logger
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Localisation.ViewModels
Imports Tortenix.Xperios.Client
Imports VelneNor.SDK
Imports Tortenix.Xperios.Core.DataDeduplication.Parameters
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.Abstraction
Imports Tortenix.Xperios.ViewModels.Interfaces

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' The loads run one after another, never in parallel, because each Await finishes before the
    ''' next starts. A contact that is not complex skips all of this and runs only the base load.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        'Enabled asynchronous loading for complex contact view model
        If ComplexViewModel Then
            ' The replies r to f are stored but never inspected, so a sub-load that returns an
            ' unsuccessful ServerReplyContext does not stop the later steps; only a thrown
            ' exception would.
            Dim r = Await ContactActivityViewModelCollection.InitialiseDataloadAsync().ConfigureAwait(False)
            ' The pupil activity collection is always initialised here before its data load on the
            ' next line.
            Dim s = Await PupilActivityViewModelCollection.InitViewModelAsync().ConfigureAwait(False)
            Dim a = Await PupilActivityViewModelCollection.InitialiseDataloadAsync().ConfigureAwait(False)
            Dim b = Await ContactLedgerViewModelCollection.InitialiseDataloadAsync().ConfigureAwait(False)

            Dim c = Await ActivityPlanViewModelCollection.InitialiseDataloadAsync().ConfigureAwait(False)
            Dim d = Await DiaryViewModelCollection.InitialiseDataloadAsync().ConfigureAwait(False)
            Dim e = Await NonWorkingTimeViewModelCollection.InitialiseDataloadAsync().ConfigureAwait(False)
            Dim f = Await NonWorkingTimeViewModelCollection.LoadLookupsAsync().ConfigureAwait(False)
            ' This runs after all collection loads and before any category view model below is
            ' used.
            CreateContactCategoryTypeViewModels()

            'Merge rights for User model
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.User) <> 0 Then
                Dim g = Await UserViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, UserViewModel.DefineMenuToolBar())
            End If


            ' Each If block declares its own h, so reusing the name does not clash.
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.Debtor) <> 0 Then
                Dim h = Await DebtorViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, DebtorViewModel.DefineMenuToolBar())
            End If
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.Pupil) <> 0 Then
                Dim h = Await PupilViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, PupilViewModel.DefineMenuToolBar())
            End If

            'Merge rights for Teacher model
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.Teacher) <> 0 Then
                Dim h = Await TeacherViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, TeacherViewModel.DefineMenuToolBar())
            End If

            'Merge rights for Booker model
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.Booker) <> 0 Then
                Dim h = Await BookerViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, BookerViewModel.DefineMenuToolBar())
            End If

            'Merge rights for School model
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.School) <> 0 Then
                Dim h = Await SchoolViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, SchoolViewModel.DefineMenuToolBar())
            End If

            'Merge rights for Centre model
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.Centre) <> 0 Then
                Dim h = Await CentreViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, CentreViewModel.DefineMenuToolBar())
            End If

            'Merge rights for Repairer model
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.Repairer) <> 0 Then
                Dim h = Await RepairerViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, RepairerViewModel.DefineMenuToolBar())
            End If

            'Merge rights for Customer model
            If (ContactCategory And XperiosEnums.ContactCategoryEnum.Customer) <> 0 Then
                Dim h = Await CustomerViewModel.InitialiseDataloadAsync().ConfigureAwait(False)
                XperiosViewModel.MergeToolbars(ToolBarItems, CustomerViewModel.DefineMenuToolBar())
            End If

            ' A Teacher-only contact passes this test and the next one, so it gets the activity
            ' plan toolbar as well as the ledger and lesson toolbars. A Debtor-only contact passes
            ' only the next test.
            If ((ContactCategory And XperiosEnums.ContactCategoryEnum.School) <> 0 OrElse
                (ContactCategory And XperiosEnums.ContactCategoryEnum.Centre) <> 0 OrElse
                (ContactCategory And XperiosEnums.ContactCategoryEnum.Teacher) <> 0) Then

                XperiosViewModel.MergeToolbars(ToolBarItems, ActivityPlanViewModelCollection.DefineMenuToolBar())


            End If

            If ((ContactCategory And XperiosEnums.ContactCategoryEnum.Debtor) <> 0 OrElse
                (ContactCategory And XperiosEnums.ContactCategoryEnum.Pupil) <> 0 OrElse
                (ContactCategory And XperiosEnums.ContactCategoryEnum.School) <> 0 OrElse
                (ContactCategory And XperiosEnums.ContactCategoryEnum.Centre) <> 0 OrElse
                (ContactCategory And XperiosEnums.ContactCategoryEnum.Teacher) <> 0) Then

                XperiosViewModel.MergeToolbars(ToolBarItems, ContactLedgerViewModelCollection.DefineMenuToolBar())
                ' This merge requests the pupil activity toolbar for the Lessons service category
                ' set.
                XperiosViewModel.MergeToolbars(ToolBarItems, PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.Lessons, False))

            End If
            ' The complex path calls the base load last, after every toolbar merge; unlike the
            ' sub-loads, this call has no ConfigureAwait(False).
            Return Await MyBase.InitialiseDataloadAsync()
        End If
        ' This is reached only when ComplexViewModel is False.
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

End Class
