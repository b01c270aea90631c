Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Services
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

#Region "Xperios"

    ''' <summary>
    ''' Gets Zendevio Details associated with a clients email address, or updates the email (or ID) if no longer available
    ''' </summary>
    ''' <returns></returns>
    Public Async Function GetZendevioDetailsAsync() As Task(Of ServerReplyContext)
        Dim svrReply As New ServerReplyContext

        ' With no linked ID and an empty email, ZendevioContactModel is left as it was.
        If Me.ZendevioContactID IsNot Nothing Then
            Dim proxy As New ZendevioADMgrProxy
            Dim zendevioReply As ServerModelReplyContext(Of ZendevioContactModel) = Await proxy.GetZendevioContactModelByIDAsync(Me.ZendevioContactID.Value)

            If zendevioReply.Success = False Then

                ' The failure is matched on the literal text "does not exist" in the server
                ' message. Only that outcome drops the link. Any other failure is an immediate
                ' error stop.
                If zendevioReply.ErrorContext.Message.IndexOf("does not exist") >= 0 Then
                    BaseViewModel.DisplayMessage("Get Zendevio Details", "The associated Zendevio Account will be removed as it no longer exists")
                    ' The ID and model are cleared. Execution then falls through to load
                    ' ZendevioAccessViewModel with no ZendevioContactModel.
                    Me.ZendevioContactID = Nothing
                    Me.ZendevioContactModel = Nothing
                Else
                    BaseViewModel.DisplayErrorMessage("Get Zendevio Details", zendevioReply.ErrorContext.Message, True)

                    'An error occured with the server comms - immediate error stop
                    svrReply.Success = False
                    svrReply.ErrorContext = New ErrorContext With {
                        .AdditionalInformation = zendevioReply.ErrorContext.AdditionalInformation,
                        .Message = zendevioReply.ErrorContext.Message,
                        .MethodName = zendevioReply.ErrorContext.MethodName,
                        .StackTrace = zendevioReply.ErrorContext.StackTrace
                    }

                    ' Returning here skips loading ZendevioAccessViewModel.
                    Return svrReply

                End If
            Else
                'Server reply was valid!!
                Me.ZendevioContactModel = zendevioReply.Model
            End If
        Else
            'The email changed as there is no associated record 
            If Me.Email <> "" Then
                'A record does not exist based on email
                Me.ZendevioContactModel = Nothing
            End If

        End If

        ' svrReply is replaced here, so the caller receives the access load's result. A link
        ' dropped above is not reported as a failure.
        svrReply = Await Me.ZendevioAccessViewModel.LoadAsync(Me.ZendevioContactModel, Me)

        Return svrReply
    End Function

#End Region

#Region "LoadUser"


#End Region

    Private Async Function LoadUserAsync() As Task
        If Me.UserLoaded Then Return

        ' The scope is disposed at End Using, including on the early Exit Function.
        Using Me.ToolbarCoordinator.BeginScope

            'include the user information
            Dim svrReply As ServerReplyContext = Await Me.UserViewModel.GetItemAsync(1)

            If svrReply.Success = False Then
                BaseViewModel.DisplayErrorMessage("Get User Details", svrReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            ' UserLoaded is set only after a successful reply, so a failed load is retried on the
            ' next call.
            Me.UserLoaded = True

            'Force a refresh as the UI would have beeen frozen
            Me.ToolbarCoordinator.RequestToolbarRefresh()

        End Using

    End Function

    Private Async Function LoadDebtorAsync() As Task
        If Me.DebtorLoaded Then Return

        Using Me.ToolbarCoordinator.BeginScope

            Dim svrReply As ServerReplyContext = Await Me.DebtorViewModel.GetItemAsync(-1)
            If svrReply.Success = False Then
                BaseViewModel.DisplayErrorMessage("Get Debtor Details", svrReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            Me.DebtorViewModel.ContactViewModel = Me
            svrReply = Await Me.DebtorViewModel.InitialiseDataloadAsync

            'Set the debtor summary values
            Me.DebtorViewModel.ContactLedgerViewModelCollection.RefreshDebtorSummaryValues()

            ' The debtor is flagged loaded only after its record loads, so a failed load is
            ' retried.
            Me.DebtorLoaded = True

            'Force a refresh as the UI would have beeen frozen
            Me.DebtorViewModel.RaisePropertyChanged("")
            Me.ToolbarCoordinator.RequestToolbarRefresh()

        End Using

    End Function

    Private Async Function LoadPupilAsync() As Task
        If Me.PupilLoaded Then Return

        Using Me.ToolbarCoordinator.BeginScope

            Dim svrReply As ServerReplyContext = Await Me.PupilViewModel.InitialiseDataloadAsync

            Me.PupilViewModel.LKViewModel = New LKPupilViewModel
            Me.PupilViewModel.ID = Me.ContactID

            'The PupilModel  is stored against the Contact model row
            svrReply = Await Me.PupilViewModel.LKPupilViewModel.EnsureItemLoadedAsync(Me.ContactID)
            If svrReply.Success = False Then
                BaseViewModel.DisplayErrorMessage("Get Pupil Details", svrReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            svrReply = Await Me.PupilViewModel.GetItemAsync(-1)
            If svrReply.Success = False Then
                BaseViewModel.DisplayErrorMessage("Get Pupil Details", svrReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            Me.PupilViewModel.SelectedTabIndex = 0
            Me.PupilViewModel.ContactViewModel = Me

            ' The pupil is flagged loaded only after all replies succeed, so a failed call is
            ' retried.
            Me.PupilLoaded = True

            'Force a refresh as the UI would have beeen frozen
            Me.PupilViewModel.RaisePropertyChanged("")
            Me.ToolbarCoordinator.RequestToolbarRefresh()

        End Using

    End Function

    Private Async Function LoadSchoolAsync() As Task
        If Me.SchoolLoaded Then Return

        Using Me.ToolbarCoordinator.BeginScope
            'Load Data
            Dim svrReply As ServerReplyContext = Await Me.SchoolViewModel.InitialiseDataloadAsync

            Me.SchoolViewModel.LKViewModel = New LKSchoolViewModel()
            Me.SchoolViewModel.ID = Me.ContactID

            'have to retrieve the store sub screen
            svrReply = Await Me.SchoolViewModel.LKSchoolViewModel.GetItemAsync(Me.ContactID)
            If svrReply.Success = False Then
                BaseViewModel.DisplayErrorMessage("Get User Details", svrReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            'populate other screen parts
            svrReply = Await Me.SchoolViewModel.GetItemAsync(-1)

            'validate data
            If svrReply.Success = False Then
                ' On failure SchoolLoaded stays False, so the next call retries the whole load.
                BaseViewModel.DisplayErrorMessage("Get User Details", svrReply.ErrorContext, True, Nothing)
                Exit Function
            End If

            Me.SchoolViewModel.ContactViewModel = Me
            Me.SchoolViewModel.SelectedTabIndex = 0
            Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False

            ' The dependants are loaded before SchoolLoaded is set. If either throws, the school
            ' load is retried next time.
            Await Me.LoadScheduleDependantsAsync
            Await Me.LoadActivityDependantsAsync

            Me.SchoolLoaded = True

            'Force a refresh as the UI would have beeen frozen
            Me.SchoolViewModel.RaisePropertyChanged("")
            Me.ToolbarCoordinator.RequestToolbarRefresh()
        End Using

    End Function


End Class
