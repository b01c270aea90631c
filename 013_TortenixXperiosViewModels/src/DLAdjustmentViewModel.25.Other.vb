Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' DirectCast throws if Param is not a ToolBarToolEnum value.
        Select Case DirectCast(Param, TortenixCoreEnums.ToolBarToolEnum)
            Case TortenixCoreEnums.ToolBarToolEnum.Exit
                ' Saving is allowed before the status is set so SaveDataAsync writes the closing
                ' status.
                Me.AllowSave = True
                Me.AllowSaveSet(AvailableTabList.DLFees) = True

                ' Exit saves status "X", Authorise saves "R" and Reject saves "J". Apart from the
                ' status, the three branches do the same thing.
                Me.Status = "X"
                Await Me.SaveDataAsync()

                ' The task is removed from the list and the count lowered by one only after the
                ' save has finished.
                If Me.CommonTaskViewModel IsNot Nothing Then
                    Me.CommonTaskViewModel.Visible = False
                    Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
                    Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
                    XperiosViewModel.DatabaseManagerViewModel.AlterTaskCount(Me.CommonTaskViewModel.ParentCollection, -1)
                End If
                Me.CloseAction.Invoke()
                Return New Core.CommandReplyContext(True)

            Case TortenixCoreEnums.ToolBarToolEnum.Authorise
                Me.AllowSave = True
                Me.AllowSaveSet(AvailableTabList.DLFees) = True

                Me.Status = "R"
                Await Me.SaveDataAsync()

                If Me.CommonTaskViewModel IsNot Nothing Then
                    Me.CommonTaskViewModel.Visible = False
                    Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
                    Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
                    XperiosViewModel.DatabaseManagerViewModel.AlterTaskCount(Me.CommonTaskViewModel.ParentCollection, -1)
                End If
                Me.CloseAction.Invoke()
                Return New Core.CommandReplyContext(True)

            Case TortenixCoreEnums.ToolBarToolEnum.Reject
                Me.AllowSave = True
                Me.AllowSaveSet(AvailableTabList.DLFees) = True

                Me.Status = "J"
                Await Me.SaveDataAsync()

                If Me.CommonTaskViewModel IsNot Nothing Then
                    Me.CommonTaskViewModel.Visible = False
                    Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
                    Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
                    XperiosViewModel.DatabaseManagerViewModel.AlterTaskCount(Me.CommonTaskViewModel.ParentCollection, -1)
                End If
                Me.CloseAction.Invoke()
                Return New Core.CommandReplyContext(True)
            Case Else
                ' Any other tool is handled by the base class.
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

End Class
