Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports VelneNor

' Lines of another version moved out of PupilViewModel.15.vb (out of the build, see the vbproj)
Partial Public Class PupilViewModel

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim ocrc As CommandReplyContext
        Dim tString As String

        ocrc = Await MyBase.ProcessCommandAsync(Param)

        ' The study member step runs only after the base command succeeds.
        If ocrc.Success Then
            tString = TryCast(Param, String)

            If Not tString Is Nothing Then
                Select Case tString
                    Case "AddStudyMember" 'we now have the full Pupil object
                        Dim vm As ViewModelBase

                        vm = Await Me.PupilActivityViewModelCollection.NewViewModelByTypeAsync(DataEnums.ItemTypeEnum.StudyMember)
                        ' Links the new study member to the group the activity list is
                        ' filtered by.
                        vm.StudyMemberViewModel.CurrentStudyGroupViewModel = Me.PupilActivityViewModelCollection.FilterByViewModel


                End Select

            End If

        End If

        Return ocrc
    End Function

End Class
