' Keeps a teacher record's lookup lists and its sync copy in step with the server through the data
' proxies. UpdateLKData reads the item model's change flags and then either sends a flat
' syncTeacherModel built from this view model's properties or asks the teacher proxy to delete by
' TeacherID. LoadLookups fetches six lookup lists one after another, wraps each returned model in
' its matching lookup view model, and raises change notices so that bindings depending on those
' lists read them again. LookupsLoaded is the state shared across calls, and it lets a successful
' load run once per instance.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.Interfaces

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel

#Region "Sync"
    ''' <summary>
    ''' The proxy is passed in by the caller rather than created here. A record that is neither
    ''' added, modified nor deleted makes no server call, and the task completes without doing
    ''' anything.
    ''' </summary>
    Public Async Function UpdateLKData(TeacherProxy As DataProxy.TeacherProxy) As Task
        ' The added-or-modified check comes first, so a model flagged as both changed and deleted
        ' is sent as an update and never reaches the delete branch.
        If ItemModel.WasAddedOrModified Then

            ' The sync model is a flat snapshot of the view model's current property values. It is
            ' built fresh on each call, so edits made after this point are not included in this
            ' send.
            Dim uContext As syncTeacherModel = New syncTeacherModel


            uContext.TeacherID = TeacherID
            uContext.DateStarted = DateStarted
            uContext.DateFinished = DateFinished
            uContext.PayReference = PayReference
            uContext.ContractBasis = ContractBasis
            uContext.QualifiedTeacher = QualifiedTeacher
            uContext.DfEENo = DfEENo
            uContext.TravelBase = TravelBase
            uContext.StdPayCode = StdPayCode
            uContext.BackPayCode = BackPayCode
            uContext.SickPayCode = SickPayCode
            uContext.ExpensesCode = ExpensesCode
            uContext.Area = Area
            uContext.Faculty = Faculty
            uContext.TeacherContract = TeacherContract
            uContext.LineManager = LineManager
            uContext.BioText = BioText
            uContext.VisionModerator = VisionModerator
            uContext.VisionAdministrator = VisionAdministrator
            uContext.DBSCheck = DBSCheck
            uContext.DBSCheckSubmit = DBSCheckSubmit
            uContext.DBSCheckRef = DBSCheckRef
            uContext.DBSFormSentToContactDate = DBSFormSentToContactDate
            uContext.DBSFormReturnedFromContactDate = DBSFormReturnedFromContactDate
            uContext.DBSCheckNotes = DBSCheckNotes
            uContext.BOPAExpires = BOPAExpires
            uContext.BOPALocalAuthority = BOPALocalAuthority
            uContext.NINumber = NINumber
            uContext.JobRole = JobRole
            uContext.VisionLicenceAllocated = VisionLicenceAllocated
            uContext.AppraiseLicenceAllocated = AppraiseLicenceAllocated

            ' The archive state travels with the same update. Archiving a record therefore goes
            ' through the update branch and not the delete branch.
            uContext.Archive = Me.Archive
            uContext.ArchivedDate = Me.ArchivedDate
            Await TeacherProxy.UpdateTeacherToSyncAsync(True, uContext, False)
        Else
            ' The delete sends only the key. None of the other properties are read on this path.
            If ItemModel.WasDeleted Then
                Await TeacherProxy.DeleteTeacherToSyncAsync(True, TeacherID, False)
            End If
        End If

    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' The lookups are loaded in a fixed order, and each await finishes before the next proxy is
    ''' called. If one lookup throws, the lists assigned before it keep their new contents and the
    ''' later ones keep their old values.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then

            ' The flag is set before the first await. A call made while this one is still
            ' loading returns True at once with the lists not yet filled. If any lookup
            ' throws, the flag is cleared so a later call loads again.
            Me.LookupsLoaded = True
            Try


            Dim AreaProxy As New DataProxy.AreaProxy
            ' ConfigureAwait(False) lets the code after each await, including the list assignments
            ' and the RaisePropertyChanged calls, run off the caller's synchronization context.
            Dim uAreaReply As ServerLKModelListReplyContext(Of LKAreaModel) = Await AreaProxy.AreaLookupAsync("", False).ConfigureAwait(False)
            Dim uAreaList As New List(Of LKAreaViewModel)
            ' A reply without Success still replaces the list, here with an empty one. The list is
            ' never left as it was, and callers never see Nothing after a reply comes back.
            If uAreaReply.Success Then
                For Each xModel As LKAreaModel In uAreaReply.ModelList
                    Dim xViewModel As New LKAreaViewModel
                    xViewModel.LKAreaModel = xModel
                    uAreaList.Add(xViewModel)
                Next
                Me.AreaLK = uAreaList
            Else
                Me.AreaLK = New List(Of LKAreaViewModel)
            End If
            ' The notices go out even when the list came back empty. This way any display name
            ' resolved against the old list is read again.
            RaisePropertyChanged(NameOf(AvailableAreaLK))
            RaisePropertyChanged(NameOf(Area_DisplayName))
            RaisePropertyChanged(NameOf(Area_DisplayName))

            Dim FacultyProxy As New DataProxy.FacultyProxy
            Dim uFacultyReply As ServerLKModelListReplyContext(Of LKFacultyModel) = Await FacultyProxy.FacultyLookupAsync("", False).ConfigureAwait(False)
            Dim uFacultyList As New List(Of LKFacultyViewModel)
            If uFacultyReply.Success Then
                For Each xModel As LKFacultyModel In uFacultyReply.ModelList
                    Dim xViewModel As New LKFacultyViewModel
                    xViewModel.LKFacultyModel = xModel
                    uFacultyList.Add(xViewModel)
                Next
                Me.FacultyLK = uFacultyList
            Else
                Me.FacultyLK = New List(Of LKFacultyViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableFacultyLK))
            RaisePropertyChanged(NameOf(Faculty_DisplayName))
            RaisePropertyChanged(NameOf(Faculty_DisplayName))

            Dim TeacherContractProxy As New DataProxy.TeacherContractProxy
            Dim uTeacherContractReply As ServerLKModelListReplyContext(Of LKTeacherContractModel) = Await TeacherContractProxy.TeacherContractLookupAsync("", False).ConfigureAwait(False)
            Dim uTeacherContractList As New List(Of LKTeacherContractViewModel)
            If uTeacherContractReply.Success Then
                For Each xModel As LKTeacherContractModel In uTeacherContractReply.ModelList
                    Dim xViewModel As New LKTeacherContractViewModel
                    xViewModel.LKTeacherContractModel = xModel
                    uTeacherContractList.Add(xViewModel)
                Next
                Me.TeacherContractLK = uTeacherContractList
            Else
                Me.TeacherContractLK = New List(Of LKTeacherContractViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableTeacherContractLK))
            RaisePropertyChanged(NameOf(TeacherContract_DisplayName))
            RaisePropertyChanged(NameOf(TeacherContract_DisplayName))

            ' This proxy is a local one made for the lookup and is separate from the one that
            ' UpdateLKData receives.
            Dim TeacherProxy As New DataProxy.TeacherProxy
            Dim uTeacherReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await TeacherProxy.TeacherLookupAsync("", False).ConfigureAwait(False)
            Dim uTeacherList As New List(Of LKTeacherViewModel)
            If uTeacherReply.Success Then
                For Each xModel As LKTeacherModel In uTeacherReply.ModelList
                    Dim xViewModel As New LKTeacherViewModel
                    xViewModel.LKTeacherModel = xModel
                    uTeacherList.Add(xViewModel)
                Next
                Me.TeacherLK = uTeacherList
            Else
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableTeacherLK))
            ' This notice is raised by a string literal, unlike the NameOf calls around it, so a
            ' renamed property would not be caught at compile time.
            RaisePropertyChanged("Teacher_DisplayName")
            ' The line manager's display name is refreshed after the teacher list loads, because
            ' LineManager is resolved against that list.
            RaisePropertyChanged(NameOf(LineManager_DisplayName))


            Dim LocalAuthorityProxy As New DataProxy.LocalAuthorityProxy
            Dim uLocalAuthorityReply As ServerLKModelListReplyContext(Of LKLocalAuthorityModel) = Await LocalAuthorityProxy.LocalAuthorityLookupAsync("", False).ConfigureAwait(False)
            Dim uLocalAuthorityList As New List(Of LKLocalAuthorityViewModel)
            If uLocalAuthorityReply.Success Then
                For Each xModel As LKLocalAuthorityModel In uLocalAuthorityReply.ModelList
                    Dim xViewModel As New LKLocalAuthorityViewModel
                    xViewModel.LKLocalAuthorityModel = xModel
                    uLocalAuthorityList.Add(xViewModel)
                Next
                Me.LocalAuthorityLK = uLocalAuthorityList
            Else
                Me.LocalAuthorityLK = New List(Of LKLocalAuthorityViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableLocalAuthorityLK))
            RaisePropertyChanged("LocalAuthority_DisplayName")
            ' The BOPA local authority display name depends on the local authority list, so it is
            ' refreshed here.
            RaisePropertyChanged(NameOf(BOPALocalAuthority_DisplayName))

            Dim JobRoleProxy As New DataProxy.JobRoleProxy
            Dim uJobRoleReply As ServerLKModelListReplyContext(Of LKJobRoleModel) = Await JobRoleProxy.JobRoleLookupAsync("", False).ConfigureAwait(False)
            Dim uJobRoleList As New List(Of LKJobRoleViewModel)
            If uJobRoleReply.Success Then
                For Each xModel As LKJobRoleModel In uJobRoleReply.ModelList
                    Dim xViewModel As New LKJobRoleViewModel
                    xViewModel.LKJobRoleModel = xModel
                    uJobRoleList.Add(xViewModel)
                Next
                Me.JobRoleLK = uJobRoleList
            Else
                Me.JobRoleLK = New List(Of LKJobRoleViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableJobRoleLK))
            ' JobRole is the last lookup, so once these notices are raised every list has been
            ' assigned.
            RaisePropertyChanged(NameOf(JobRole_DisplayName))
            RaisePropertyChanged(NameOf(JobRole_DisplayName))

            Catch
                Me.LookupsLoaded = False
                ' Throw with no operand rethrows the original exception with its stack trace
                ' intact, after the flag has been cleared.
                Throw
            End Try
        End If
        ' True is returned both after a fresh load and when the flag was already set. A failed
        ' load does not return False; its exception reaches the caller instead.
        Return True

    End Function

#End Region

End Class
