Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core

Namespace WithdrawalMembers

    ''' <summary>
    ''' What a pupil activity list's withdrawal (PupilActivityViewModelCollection.WithdrawalPupilActivityAsync)
    ''' asks of the view models it works with: the root's web proxy and message panel, and the parent's
    ''' diary entries. A namespace of its own (imported by the project), so that their names do not
    ''' stand for the types of the same names.
    ''' </summary>
    Public Module WithdrawalExtensions

        ''' <summary>
        ''' The client of the data server's controller actions that a view model names itself.
        ''' </summary>
        <Extension>
        Public Function WebProxy(ViewModel As IUpdateableViewModel) As Tortenix.Xperios.DataProxy.WebControllerProxy
            Return New Tortenix.Xperios.DataProxy.WebControllerProxy
        End Function

        ''' <summary>
        ''' Adds a message to the console's notifications (its message panel), with the view model it
        ''' is about; a red message is an error.
        ''' </summary>
        <Extension>
        Public Sub AddToMessagePanel(ViewModel As IUpdateableViewModel, Message As String, AboutViewModel As IUpdateableViewModel, Colour As System.Drawing.Color)
            XperiosViewModel.ConsoleViewModel?.AddNotification(If(Colour.ToArgb = System.Drawing.Color.Red.ToArgb, TortenixCoreEnums.NotificationTypeEnum.Error_Notification, TortenixCoreEnums.NotificationTypeEnum.Message_Notification), Message, "", AboutViewModel)
        End Sub

        ''' <summary>
        ''' The diary entries of an activity service (the withdrawal task, an activity's card); none
        ''' for any other view model.
        ''' </summary>
        <Extension>
        Public Function DiaryViewModelCollection(ViewModel As IUpdateableViewModel) As IEnumerable(Of DiaryViewModel)
            Return If(CType(TryCast(ViewModel, IActivityServiceViewModel)?.DiaryViewModelCollection?.VmList, IEnumerable(Of DiaryViewModel)), Enumerable.Empty(Of DiaryViewModel)())
        End Function

    End Module

End Namespace
