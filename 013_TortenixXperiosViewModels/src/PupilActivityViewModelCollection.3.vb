' Handles selection of a pupil activity row: inside a toolbar scope it stores the row in the
' selected-item property for the grid named by DataGridUID, resets the tab and view mode, runs the
' shared processing step, then requests a toolbar refresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection,
               IActivityClientViewModel,
               IExcelViewModel


    Public Overrides Async Function CurrentListViewModelChangedAsync(ByVal Value As IPupilActivityViewModel) As Task(Of Boolean)

        ' The Using block disposes the scope on every exit, including an exception from the
        ' awaited processing call.
        Using ToolbarCoordinator.BeginScope()

            ' A Nothing value skips all selection work but still requests the refresh and returns
            ' True.
            If (Value IsNot Nothing) Then

                ' An unmatched grid name stores the value nowhere, yet the remaining steps still
                ' run.
                Select Case DataGridUID

                    Case "dgCurrent"
                        Me.CurrentListSelectedItem = Value
                    Case "dgAlumni"
                        Me.AlumniGroupMemberListSelectedItem = Value
                    Case "dgWaiting"
                        Me.WaitingGroupMemberListSelectedItem = Value

                End Select

                Me.SelectedTabIndex = 0
                Select Case Me.PupilActivityViewMode
                    Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToStudy,
                         IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToGroup,
                         IPupilActivityViewModelCollection.PupilActivityViewModeEnum.WithdrawalRequest
                        'do not change the view if the user has selected to view transfer audition information!
                    Case Else
                        ' Any mode besides the three transfer and withdrawal modes, for example an
                        ' already active detail mode, falls back to Summary here.
                        Me.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
                End Select

                ' Runs after the selection and view mode are set, so it sees the new state.
                Await Me.ProcessCurrentListViewModelChangedAsync(Value)

                RaisePropertyChanged("TabEvidence_Visible")

            End If

            ToolbarCoordinator.RequestToolbarRefresh()

        End Using

        Return True

    End Function

End Class
