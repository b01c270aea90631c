' Loads the centre, teacher, booker and repairer details for the current contact into their child
' view models when they are needed. Each loader follows the same sequence inside a toolbar scope.
' It initialises the child's data load, attaches a new lookup view model keyed by ContactID, makes
' sure that lookup item is loaded, and then fetches the item with GetItemAsync(-1). Only the
' GetItemAsync reply is checked, and a failure shows an error and returns without setting the
' loaded flag, so a later call tries again. The centre and teacher loaders also load the schedule
' and activity dependants before the toolbar refresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ContactViewModel
  Implements IActivityServiceViewModel

  Private Async Function LoadCentreAsync() As Task

    If CentreLoaded Then Exit Function

    ' End Using disposes the scope on every exit path, including the early Exit Function after a
    ' failed fetch.
    Using MyToolbarScope = ToolbarCoordinator.BeginScope()

      Dim myContext As ServerReplyContext = Await CentreViewModel.InitialiseDataloadAsync

      CentreViewModel.LKViewModel = New LKCentreViewModel
      CentreViewModel.ID = ContactID
      ' Only the last reply held in myContext is tested below, so this result and the one from
      ' InitialiseDataloadAsync are replaced before any check.
      myContext = Await CentreViewModel.LKCentreViewModel.EnsureItemLoadedAsync(ContactID)

      myContext = Await CentreViewModel.GetItemAsync(-1)

      If myContext.Success = False Then
        BaseViewModel.DisplayErrorMessage("Get Centre Details", myContext.ErrorContext, True, Nothing)
        Exit Function
      End If

      CentreViewModel.ContactViewModel = Me

      Await LoadScheduleDependantsAsync()
      Await LoadActivityDependantsAsync()

      CentreLoaded = True

      ' An empty property name tells bindings that every property of the centre view model has
      ' changed.
      CentreViewModel.RaisePropertyChanged("")

      ToolbarCoordinator.RequestToolbarRefresh()
    End Using

  End Function

  Private Async Function LoadTeacherAsync() As Task

    If TeacherLoaded Then Exit Function 'Do not repeat the load

    Using MyToolbarScope = ToolbarCoordinator.BeginScope()

      Dim myContext As ServerReplyContext = Await TeacherViewModel.InitialiseDataloadAsync

      TeacherViewModel.LKViewModel = New LKTeacherViewModel
      TeacherViewModel.ID = ContactID
      myContext = Await TeacherViewModel.LKTeacherViewModel.EnsureItemLoadedAsync(ContactID)

      myContext = Await TeacherViewModel.GetItemAsync(-1)

      If myContext.Success = False Then
        BaseViewModel.DisplayErrorMessage("Get Teacher Details", myContext.ErrorContext, True, Nothing)
        Exit Function
      End If

      ' Makes the first contract the current record before the schedule and activity dependants
      ' load.
      Await TeacherViewModel.TeacherContractViewModelCollection.SetCurrentListItemAsync(SetCurrentRecordEnum.FirstRecord, True)

      Await LoadScheduleDependantsAsync()
      Await LoadActivityDependantsAsync()

      TeacherLoaded = True

      TeacherViewModel.RaisePropertyChanged("")

      ToolbarCoordinator.RequestToolbarRefresh()
    End Using

  End Function

  Private Async Function LoadBookerAsync() As Task

    If BookerLoaded Then Exit Function

    Using MyToolbarScope = ToolbarCoordinator.BeginScope()

      Dim myContext As ServerReplyContext = Await BookerViewModel.InitialiseDataloadAsync

      BookerViewModel.LKViewModel = New LKBookerViewModel
      BookerViewModel.ID = ContactID
      myContext = Await BookerViewModel.LKBookerViewModel.EnsureItemLoadedAsync(ContactID)

      myContext = Await BookerViewModel.GetItemAsync(-1)
      If myContext.Success = False Then
        BaseViewModel.DisplayErrorMessage("Get Booker Details", myContext.ErrorContext, True, Nothing)
        Exit Function
      End If

      BookerViewModel.ContactViewModel = Me
      BookerViewModel.RaisePropertyChanged("")

      ' The flag is set after the property refresh here, whereas the centre and teacher loaders
      ' set their flag before raising it.
      BookerLoaded = True

      ToolbarCoordinator.RequestToolbarRefresh()
    End Using

  End Function

  Private Async Function LoadRepairerAsync() As Task

    ' This loader has no loaded flag, so each call repeats the full load.
    Using MyToolbarScope = ToolbarCoordinator.BeginScope()

      Dim myContext As ServerReplyContext = Await RepairerViewModel.InitialiseDataloadAsync


      RepairerViewModel.LKViewModel = New LKRepairerViewModel
      RepairerViewModel.ID = ContactID
      myContext = Await RepairerViewModel.LKRepairerViewModel.EnsureItemLoadedAsync(ContactID)

      myContext = Await RepairerViewModel.GetItemAsync(-1)
      If myContext.Success = False Then
        BaseViewModel.DisplayErrorMessage("Get Repairer Details", myContext.ErrorContext, True, Nothing)
        Exit Function
      End If
      RepairerViewModel.ContactViewModel = Me
      RepairerViewModel.RaisePropertyChanged("")

      ToolbarCoordinator.RequestToolbarRefresh()

    End Using

  End Function

End Class
