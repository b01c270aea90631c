' Saves a teacher record and keeps the other data that depends on it in step. GetLookupItem
' fetches the teacher's lookup row once. Save runs the validity check and the user-code hooks
' around the server update. It then calls UpdateLKData to push the record to sync and mirror the
' change in the console's shared lookup list, and re-syncs the FTE and qualification child rows.
' UpdateLKData reads the item model's WasAdded, WasModified and WasDeleted flags, so Save runs it
' before AcceptAllChanges.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy


Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel

#Region "Constructors"

#End Region

#Region "Methods"

    ''' <summary>
    ''' When a lookup entry is already held, this returns a new ServerReplyContext without calling
    ''' the server, so repeat calls are cheap. On a failed reply LKViewModel stays Nothing and the
    ''' failed reply goes back to the caller.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        If Me.LKViewModel Is Nothing Then
            ' The Using block disposes the proxy on both return paths inside it.
            Using vmTeacherProxy As New TeacherProxy
                Dim vmReply As ServerLKModelReplyContext(Of LKTeacherModel)

                vmReply = Await vmTeacherProxy.TeacherLookupItemAsync(Me.ID, False)

                If vmReply.Success = True Then
                    ' The returned teacher lookup row becomes the lookup entry, and the lookups are reloaded
                    ' after it is set.
                    Me.LKViewModel = New LKTeacherViewModel With {.LKTeacherModel = vmReply.Model}
                    Await LoadLookups()
                End If

                Return vmReply
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim vmReply As ServerReplyContext
        Dim vmTeacherProxy As TeacherProxy

        ' OKToSave gates the whole save. If it fails, no screen update starts and its reply is
        ' returned unchanged.
        vmReply = Me.OKToSave

        If vmReply.Success = True Then
            ' Every inner failure falls through to the EndScreenUpdate call below, so each
            ' StartScreenUpdate here is always paired with an end.
            Me.StartScreenUpdate("Updating " & Me.DisplayName, 0)

            vmReply = Await Me.BeforeUpdateUserCode

            If vmReply.Success = True Then
                vmTeacherProxy = New TeacherProxy

                ' Only a model with pending changes is sent. Otherwise vmReply stays the
                ' successful reply from BeforeUpdateUserCode and nothing more is done.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted = True Then
                    Me.UpdateStages += 1
                    vmReply = Await vmTeacherProxy.UpdateTeacherAsync(Me.ItemModel, False)
                    Me.UpdateProgress += 1

                    If vmReply.Success = True Then
                        Dim vmLKTeacherViewModelCollection As LKTeacherViewModelCollection = Nothing

                        ' The console's current collection is used only when it holds teacher
                        ' lookups. For any other type the variable stays Nothing, so UpdateLKData
                        ' skips the list edits and the child rows below are not re-synced.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKTeacherViewModelCollection Then
                            vmLKTeacherViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        ' If this hook fails, Modified stays set and the changes are not accepted,
                        ' although the server update has already succeeded.
                        vmReply = Await Me.AfterUpdateUserCode

                        If vmReply.Success = True Then
                            Me.Modified = False

                            ' This runs before AcceptAllChanges because UpdateLKData branches on
                            ' the model's added, modified and deleted state.
                            Await Me.UpdateLKData(vmTeacherProxy, vmLKTeacherViewModelCollection)

                            If Not vmLKTeacherViewModelCollection Is Nothing Then
                                vmLKTeacherViewModelCollection.RefreshLookupList()

                                Dim vmTeacherFTEProxy As New TeacherFTEProxy()

                                ' Each child row that has a model re-syncs its own lookup data
                                ' through one shared proxy. The dependant list is then refreshed
                                ' once, after the loop.
                                For Each teacherFTEViewModel As TeacherFTEViewModel In Me.TeacherFTEViewModelCollection.vmFilteredList
                                    If teacherFTEViewModel.ItemModel IsNot Nothing Then
                                        Await teacherFTEViewModel.UpdateLKData(vmTeacherFTEProxy)
                                    End If
                                Next
                                Me.TeacherFTEViewModelCollection.RefreshDependantList()

                                Dim vmTeacherQualificationProxy As New TeacherQualificationProxy()

                                For Each teacherQualificationViewModel As TeacherQualificationViewModel In Me.TeacherQualificationViewModelCollection.vmFilteredList
                                    If teacherQualificationViewModel.ItemModel IsNot Nothing Then
                                        Await teacherQualificationViewModel.UpdateLKData(vmTeacherQualificationProxy)
                                    End If
                                Next
                                Me.TeacherQualificationViewModelCollection.RefreshDependantList()

                            End If

                            ' This tells bindings to re-read LKViewModel after the lookup data has
                            ' been refreshed.
                            Me.RaisePropertyChanged("LKViewModel")

                            Me.ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If

            Me.EndScreenUpdate()
        End If

        Return vmReply
    End Function

    ''' <summary>
    ''' Mirrors a saved change into sync and into the given lookup list; the list may be Nothing,
    ''' and then only the sync call is made. The replies from the sync calls are not checked, so a
    ''' sync failure does not fail the save.
    ''' </summary>
    Public Async Function UpdateLKData(TeacherProxy As TeacherProxy, LKTeacherViewModelCollection As LKTeacherViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim vmReply As ServerReplyContext
            ' Each teacher field is copied by hand into the sync model. A new teacher field
            ' reaches sync only if it is added here.
            Dim vmsyncTeacherModel As New syncTeacherModel

            vmsyncTeacherModel.TeacherID = Me.TeacherID
            vmsyncTeacherModel.DateStarted = Me.DateStarted
            vmsyncTeacherModel.DateFinished = Me.DateFinished
            vmsyncTeacherModel.PayReference = Me.PayReference
            vmsyncTeacherModel.ContractBasis = Me.ContractBasis
            vmsyncTeacherModel.QualifiedTeacher = Me.QualifiedTeacher
            vmsyncTeacherModel.DfEENo = Me.DfEENo
            vmsyncTeacherModel.TravelBase = Me.TravelBase
            vmsyncTeacherModel.StdPayCode = Me.StdPayCode
            vmsyncTeacherModel.BackPayCode = Me.BackPayCode
            vmsyncTeacherModel.SickPayCode = Me.SickPayCode
            vmsyncTeacherModel.ExpensesCode = Me.ExpensesCode
            vmsyncTeacherModel.Area = Me.Area
            vmsyncTeacherModel.Faculty = Me.Faculty
            vmsyncTeacherModel.TeacherContract = Me.TeacherContract
            vmsyncTeacherModel.LineManager = Me.LineManager
            vmsyncTeacherModel.BioText = Me.BioText
            vmsyncTeacherModel.VisionModerator = Me.VisionModerator
            vmsyncTeacherModel.VisionAdministrator = Me.VisionAdministrator
            vmsyncTeacherModel.DBSCheck = Me.DBSCheck
            vmsyncTeacherModel.DBSCheckSubmit = Me.DBSCheckSubmit
            vmsyncTeacherModel.DBSCheckRef = Me.DBSCheckRef
            vmsyncTeacherModel.DBSFormSentToContactDate = Me.DBSFormSentToContactDate
            vmsyncTeacherModel.DBSFormReturnedFromContactDate = Me.DBSFormReturnedFromContactDate
            vmsyncTeacherModel.DBSCheckNotes = Me.DBSCheckNotes
            vmsyncTeacherModel.BOPAExpires = Me.BOPAExpires
            vmsyncTeacherModel.BOPALocalAuthority = Me.BOPALocalAuthority
            vmsyncTeacherModel.NINumber = Me.NINumber
            vmsyncTeacherModel.JobRole = Me.JobRole
            vmsyncTeacherModel.VisionLicenceAllocated = Me.VisionLicenceAllocated
            vmsyncTeacherModel.AppraiseLicenceAllocated = Me.AppraiseLicenceAllocated
            vmsyncTeacherModel.Archive = Me.Archive
            vmsyncTeacherModel.ArchivedDate = Me.ArchivedDate

            vmReply = Await TeacherProxy.UpdateTeacherToSyncAsync(True, vmsyncTeacherModel, False)

            If LKTeacherViewModelCollection IsNot Nothing Then
                Dim vmServerLKModelReplyContext As ServerLKModelReplyContext(Of LKTeacherModel)

                ' The lookup row is read again by TeacherID, so the list entry matches what the
                ' server now returns rather than the local values.
                vmServerLKModelReplyContext = Await TeacherProxy.TeacherLookupItemAsync(Me.TeacherID, False)

                If vmServerLKModelReplyContext.Success = True Then
                    If Not vmServerLKModelReplyContext.Model Is Nothing Then
                        Dim vmLKTeacherModel As LKTeacherModel = vmServerLKModelReplyContext.Model

                        ' A new record appends a fresh entry. An edited record swaps the model
                        ' inside the entry whose ID matches LKViewModel.ID, which keeps the entry
                        ' object and its place in the list. When no entry matches, the list is
                        ' left as it is.
                        If Me.ItemModel.WasAdded = True Then
                            If Not LKTeacherViewModelCollection.vmLK Is Nothing Then
                                LKTeacherViewModelCollection.vmLK.Add(New LKTeacherViewModel With {.LKTeacherModel = vmLKTeacherModel})
                            End If
                        Else
                            Dim vmLKTeacherViewModel As LKTeacherViewModel = (From LKViewModels As LKTeacherViewModel In LKTeacherViewModelCollection.vmLK Where LKViewModels.LKTeacherModel.ID = Me.LKViewModel.ID).FirstOrDefault

                            If Not vmLKTeacherViewModel Is Nothing Then
                                vmLKTeacherViewModel.LKTeacherModel = vmLKTeacherModel
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted = True Then
            ' For a deleted record, the matching lookup entry is taken out of the shared list
            ' first, and then the delete is sent to sync by TeacherID.
            Dim vmLKTeacherViewModel As LKTeacherViewModel
            Dim vmLKPTeacherModel As LKTeacherModel

            vmLKTeacherViewModel = Nothing
            vmLKPTeacherModel = Nothing

            If Not LKTeacherViewModelCollection Is Nothing Then
                vmLKTeacherViewModel = (From LKViewModels As LKTeacherViewModel In LKTeacherViewModelCollection.vmLK Where LKViewModels.LKTeacherModel.ID = Me.LKViewModel.ID).FirstOrDefault
                vmLKPTeacherModel = vmLKTeacherViewModel.LKTeacherModel
                LKTeacherViewModelCollection.vmLK.Remove(vmLKTeacherViewModel)
            End If

            Dim Reply = Await TeacherProxy.DeleteTeacherToSyncAsync(True, Me.TeacherID, False)
        End If
    End Function

#End Region

End Class
