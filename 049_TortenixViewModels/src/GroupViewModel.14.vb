' Loads eleven lookup lists for the group record card in one pass. For each list it calls a data
' proxy, wraps every returned server model in its matching lookup view model, stores the result in
' a `...LK` property, and then raises change notices by name for the available list and its
' display-name properties. The `LookupsLoaded` flag makes the work run once per instance. The
' lookups are awaited one after another in a fixed order, so the total wait is the sum of all
' eleven calls.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports BaseModel = Tortenix.Models.GroupModel

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of BaseModel)

#Region " Lookups "

    ''' <summary>
    ''' Overrides the base lookup loader and always returns True: after a full load, and also when
    ''' the flag shows the load already ran.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the first Await, so a second call made while the proxies are
            ' still pending skips the block instead of starting a parallel load. It is never reset
            ' here, so after any reply, including a failed one, later calls do nothing.
            Me.LookupsLoaded = True

            Dim proxy As Tortenix.DataProxy.GroupProxy = New Tortenix.DataProxy.GroupProxy()
            ' `ConfigureAwait(False)` does not force the rest of the method back onto the caller's
            ' context. The property assignments and change notices that follow can therefore run
            ' on whatever thread completes the await. Every lookup call passes the same two
            ' arguments.
            Dim replyMC As Tortenix.Models.ServerLKModelListReplyContext(Of LKGroupModel) = Await proxy.GroupLookupAsync("", False).ConfigureAwait(False)
            Dim model As LKGroupModel
            Dim replyMCList As New List(Of LKGroupViewModel)
            Dim modelVM As LKGroupViewModel

            ' On failure the property gets an empty list rather than Nothing, so bound controls
            ' always have a list to enumerate. For example, a failed reply leaves `GroupLK` with a
            ' count of 0.
            If replyMC.Success Then
                ' Each server model is wrapped one to one, in reply order. A reply of three models
                ' yields three view models in the same order.
                For Each model In replyMC.ModelList
                    modelVM = New LKGroupViewModel()
                    modelVM.LKGroupModel = model
                    replyMCList.Add(modelVM)
                Next
                ' The list is filled completely before it is assigned, so anything reading
                ' `GroupLK` never sees a partly built list.
                Me.GroupLK = replyMCList
            Else
                Me.GroupLK = New List(Of LKGroupViewModel)
            End If

            ' Notices are raised by string name, so renaming `AvailableGroupLK` or the
            ' display-name properties means changing these strings too.
            MyBase.RaisePropertyChanged("AvailableGroupLK")

            ' The display-name notices come after the list assignment, so a listener that reads
            ' those properties at that moment already sees the new list.
            MyBase.RaisePropertyChanged("Group_DisplayName")
            MyBase.RaisePropertyChanged("GroupID_DisplayName")

            ' Genre follows the same fetch, wrap, assign and notify steps as Group. A failed
            ' Success flag affects only this list, and the lookups after it still run.
            Dim proxyGenre As Tortenix.DataProxy.GenreProxy = New Tortenix.DataProxy.GenreProxy()
            Dim replyGenre As Tortenix.Models.ServerLKModelListReplyContext(Of LKGenreModel) = Await proxyGenre.GenreLookupAsync("", False).ConfigureAwait(False)
            Dim modelGenre As LKGenreModel
            Dim replyGenreList As New List(Of LKGenreViewModel)
            Dim modelGenreVM As LKGenreViewModel

            If replyGenre.Success Then
                For Each modelGenre In replyGenre.ModelList
                    modelGenreVM = New LKGenreViewModel()
                    modelGenreVM.LKGenreModel = modelGenre
                    replyGenreList.Add(modelGenreVM)
                Next
                Me.GenreLK = replyGenreList
            Else
                Me.GenreLK = New List(Of LKGenreViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableGenreLK")

            MyBase.RaisePropertyChanged("Genre_DisplayName")

            MyBase.RaisePropertyChanged("Genre_DisplayName")

            ' Activity rates use the same pattern. If an awaited proxy call throws instead of
            ' returning a reply, the exception leaves the method, and every later list keeps its
            ' earlier value.
            Dim proxyActivityRate As Tortenix.DataProxy.ActivityRateProxy = New Tortenix.DataProxy.ActivityRateProxy()
            Dim replyActivityRate As Tortenix.Models.ServerLKModelListReplyContext(Of LKActivityRateModel) = Await proxyActivityRate.ActivityRateLookupAsync("", False).ConfigureAwait(False)
            Dim modelActivityRate As LKActivityRateModel
            Dim replyActivityRateList As New List(Of LKActivityRateViewModel)
            Dim modelActivityRateVM As LKActivityRateViewModel

            ' Failure again yields an empty list, never Nothing, so `AvailableActivityRateLK`
            ' listeners always receive a list.
            If replyActivityRate.Success Then
                For Each modelActivityRate In replyActivityRate.ModelList
                    modelActivityRateVM = New LKActivityRateViewModel()
                    modelActivityRateVM.LKActivityRateModel = modelActivityRate
                    replyActivityRateList.Add(modelActivityRateVM)
                Next
                Me.ActivityRateLK = replyActivityRateList
            Else
                Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableActivityRateLK")

            MyBase.RaisePropertyChanged("ActivityRate_DisplayName")

            MyBase.RaisePropertyChanged("ActivityRate_DisplayName")

            ' VAT codes are loaded with the same per-list steps and the same empty-list fallback.
            Dim proxyVATCode As Tortenix.DataProxy.VATCodeProxy = New Tortenix.DataProxy.VATCodeProxy()
            Dim replyVATCode As Tortenix.Models.ServerLKModelListReplyContext(Of LKVATCodeModel) = Await proxyVATCode.VATCodeLookupAsync("", False).ConfigureAwait(False)
            Dim modelVATCode As LKVATCodeModel
            Dim replyVATCodeList As New List(Of LKVATCodeViewModel)
            Dim modelVATCodeVM As LKVATCodeViewModel

            If replyVATCode.Success Then
                For Each modelVATCode In replyVATCode.ModelList
                    modelVATCodeVM = New LKVATCodeViewModel()
                    modelVATCodeVM.LKVATCodeModel = modelVATCode
                    replyVATCodeList.Add(modelVATCodeVM)
                Next
                ' The fully built list replaces any previous `VATCodeLK` value in one assignment.
                Me.VATCodeLK = replyVATCodeList
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableVATCodeLK")

            MyBase.RaisePropertyChanged("VATCode_DisplayName")

            MyBase.RaisePropertyChanged("VATCode_DisplayName")
            ' Teachers are loaded next. Like Group and Centre, this block raises notices for both
            ' `Teacher_DisplayName` and `TeacherID_DisplayName`.
            Dim proxyTeacher As Tortenix.DataProxy.TeacherProxy = New Tortenix.DataProxy.TeacherProxy()
            Dim replyTeacher As Tortenix.Models.ServerLKModelListReplyContext(Of LKTeacherModel) = Await proxyTeacher.TeacherLookupAsync("", False).ConfigureAwait(False)
            Dim modelTeacher As LKTeacherModel
            Dim replyTeacherList As New List(Of LKTeacherViewModel)
            Dim modelTeacherVM As LKTeacherViewModel

            If replyTeacher.Success Then
                For Each modelTeacher In replyTeacher.ModelList
                    modelTeacherVM = New LKTeacherViewModel()
                    modelTeacherVM.LKTeacherModel = modelTeacher
                    replyTeacherList.Add(modelTeacherVM)
                Next
                ' The order of `TeacherLK` follows the order of the server reply, because the loop
                ' appends each item in turn.
                Me.TeacherLK = replyTeacherList
            Else
                Me.TeacherLK = New List(Of LKTeacherViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableTeacherLK")

            MyBase.RaisePropertyChanged("Teacher_DisplayName")

            ' The ID-based display name is refreshed as well, so a display bound through the
            ' teacher ID also updates after the list changes.
            MyBase.RaisePropertyChanged("TeacherID_DisplayName")

            ' Departments follow the same fetch, wrap, assign and notify pattern.
            Dim proxyDepartment As Tortenix.DataProxy.DepartmentProxy = New Tortenix.DataProxy.DepartmentProxy()
            Dim replyDepartment As Tortenix.Models.ServerLKModelListReplyContext(Of LKDepartmentModel) = Await proxyDepartment.DepartmentLookupAsync("", False).ConfigureAwait(False)
            Dim modelDepartment As LKDepartmentModel
            Dim replyDepartmentList As New List(Of LKDepartmentViewModel)
            Dim modelDepartmentVM As LKDepartmentViewModel

            If replyDepartment.Success Then
                For Each modelDepartment In replyDepartment.ModelList
                    modelDepartmentVM = New LKDepartmentViewModel()
                    modelDepartmentVM.LKDepartmentModel = modelDepartment
                    replyDepartmentList.Add(modelDepartmentVM)
                Next
                Me.DepartmentLK = replyDepartmentList
            Else
                Me.DepartmentLK = New List(Of LKDepartmentViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableDepartmentLK")

            MyBase.RaisePropertyChanged("Department_DisplayName")

            MyBase.RaisePropertyChanged("Department_DisplayName")

            ' Ledger codes are loaded the same way. They start only after the department call has
            ' finished, because each Await completes before the next proxy is created.
            Dim proxyLedgerCode As Tortenix.DataProxy.LedgerCodeProxy = New Tortenix.DataProxy.LedgerCodeProxy()
            Dim replyLedgerCode As Tortenix.Models.ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await proxyLedgerCode.LedgerCodeLookupAsync("", False).ConfigureAwait(False)
            Dim modelLedgerCode As LKLedgerCodeModel
            Dim replyLedgerCodeList As New List(Of LKLedgerCodeViewModel)
            Dim modelLedgerCodeVM As LKLedgerCodeViewModel

            If replyLedgerCode.Success Then
                For Each modelLedgerCode In replyLedgerCode.ModelList
                    modelLedgerCodeVM = New LKLedgerCodeViewModel()
                    modelLedgerCodeVM.LKLedgerCodeModel = modelLedgerCode
                    replyLedgerCodeList.Add(modelLedgerCodeVM)
                Next
                Me.LedgerCodeLK = replyLedgerCodeList
            Else
                Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableLedgerCodeLK")

            MyBase.RaisePropertyChanged("LedgerCode_DisplayName")

            MyBase.RaisePropertyChanged("LedgerCode_DisplayName")

            ' Centres are loaded next. This block raises notices for both `Centre_DisplayName` and
            ' `CentreID_DisplayName`.
            Dim proxyCentre As Tortenix.DataProxy.CentreProxy = New Tortenix.DataProxy.CentreProxy()
            Dim replyCentre As Tortenix.Models.ServerLKModelListReplyContext(Of LKCentreModel) = Await proxyCentre.CentreLookupAsync("", False).ConfigureAwait(False)
            Dim modelCentre As LKCentreModel
            Dim replyCentreList As New List(Of LKCentreViewModel)
            Dim modelCentreVM As LKCentreViewModel

            If replyCentre.Success Then
                For Each modelCentre In replyCentre.ModelList
                    modelCentreVM = New LKCentreViewModel()
                    modelCentreVM.LKCentreModel = modelCentre
                    replyCentreList.Add(modelCentreVM)
                Next
                ' The list order matches the reply. An empty successful reply gives an empty
                ' `CentreLK`, the same as a failed one.
                Me.CentreLK = replyCentreList
            Else
                Me.CentreLK = New List(Of LKCentreViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableCentreLK")

            MyBase.RaisePropertyChanged("Centre_DisplayName")

            MyBase.RaisePropertyChanged("CentreID_DisplayName")

            ' Service types use the same per-list steps and the same empty-list fallback.
            Dim proxyServiceType As Tortenix.DataProxy.ServiceTypeProxy = New Tortenix.DataProxy.ServiceTypeProxy()
            Dim replyServiceType As Tortenix.Models.ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await proxyServiceType.ServiceTypeLookupAsync("", False).ConfigureAwait(False)
            Dim modelServiceType As LKServiceTypeModel
            Dim replyServiceTypeList As New List(Of LKServiceTypeViewModel)
            Dim modelServiceTypeVM As LKServiceTypeViewModel

            If replyServiceType.Success Then
                For Each modelServiceType In replyServiceType.ModelList
                    modelServiceTypeVM = New LKServiceTypeViewModel()
                    modelServiceTypeVM.LKServiceTypeModel = modelServiceType
                    replyServiceTypeList.Add(modelServiceTypeVM)
                Next
                Me.ServiceTypeLK = replyServiceTypeList
            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableServiceTypeLK")

            MyBase.RaisePropertyChanged("ServiceType_DisplayName")

            MyBase.RaisePropertyChanged("ServiceType_DisplayName")

            ' Activity sections are loaded with the same pattern. Their notices are raised only
            ' after `ActivitySectionLK` is assigned.
            Dim proxyActivitySection As Tortenix.DataProxy.ActivitySectionProxy = New Tortenix.DataProxy.ActivitySectionProxy()
            Dim replyActivitySection As Tortenix.Models.ServerLKModelListReplyContext(Of LKActivitySectionModel) = Await proxyActivitySection.ActivitySectionLookupAsync("", False).ConfigureAwait(False)
            Dim modelActivitySection As LKActivitySectionModel
            Dim replyActivitySectionList As New List(Of LKActivitySectionViewModel)
            Dim modelActivitySectionVM As LKActivitySectionViewModel

            If replyActivitySection.Success Then
                For Each modelActivitySection In replyActivitySection.ModelList
                    modelActivitySectionVM = New LKActivitySectionViewModel()
                    modelActivitySectionVM.LKActivitySectionModel = modelActivitySection
                    replyActivitySectionList.Add(modelActivitySectionVM)
                Next
                Me.ActivitySectionLK = replyActivitySectionList
            Else
                Me.ActivitySectionLK = New List(Of LKActivitySectionViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableActivitySectionLK")

            MyBase.RaisePropertyChanged("ActivitySection_DisplayName")

            MyBase.RaisePropertyChanged("ActivitySection_DisplayName")

            ' Activity levels are the last of the eleven lookups. Their notices are the last ones
            ' raised before the method returns.
            Dim proxyActivityLevel As Tortenix.DataProxy.ActivityLevelProxy = New Tortenix.DataProxy.ActivityLevelProxy()
            Dim replyActivityLevel As Tortenix.Models.ServerLKModelListReplyContext(Of LKActivityLevelModel) = Await proxyActivityLevel.ActivityLevelLookupAsync("", False).ConfigureAwait(False)
            Dim modelActivityLevel As LKActivityLevelModel
            Dim replyActivityLevelList As New List(Of LKActivityLevelViewModel)
            Dim modelActivityLevelVM As LKActivityLevelViewModel

            If replyActivityLevel.Success Then
                For Each modelActivityLevel In replyActivityLevel.ModelList
                    modelActivityLevelVM = New LKActivityLevelViewModel()
                    modelActivityLevelVM.LKActivityLevelModel = modelActivityLevel
                    replyActivityLevelList.Add(modelActivityLevelVM)
                Next
                Me.ActivityLevelLK = replyActivityLevelList
            Else
                ' On failure `ActivityLevelLK` becomes an empty list, matching every other lookup
                ' here.
                Me.ActivityLevelLK = New List(Of LKActivityLevelViewModel)
            End If

            MyBase.RaisePropertyChanged("AvailableActivityLevelLK")

            MyBase.RaisePropertyChanged("ActivityLevel_DisplayName")

            MyBase.RaisePropertyChanged("ActivityLevel_DisplayName")

        End If

        ' The result does not reflect whether any lookup succeeded. Callers learn about failures
        ' only through empty lists, never through this return value.
        Return True

    End Function

#End Region

End Class
