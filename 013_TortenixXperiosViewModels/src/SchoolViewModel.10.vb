' Fetches ten lookup lists from their data proxies, wraps each entry in a lookup view model and
' stores the list on this view model: areas, funding, job roles, local authorities, personas,
' prospectuses, school categories, school types, teachers and wards. The LookupsLoaded flag guards
' the fetching. Each proxy call is awaited in turn, so the lists fill one after another in a fixed
' order. After each list is stored, change notifications go out for its bound properties, so
' bindings refresh as each list arrives. LoadLookupsCompletedAsync is awaited last, whether or not
' fetching ran.
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core


Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel


    ''' <summary>
    ''' Awaits each lookup in sequence and always returns True, even when some or all replies fail.
    ''' A failed lookup shows up only as an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Once the flag is set, later calls skip all ten fetches and go straight to the completion
        ' step.
        If Not LookupsLoaded Then

            ' The flag is set before the first await, so a second call made while this one is
            ' still waiting also skips the fetches. The flag also stays set if a later step
            ' throws.
            LookupsLoaded = True

            ' Each proxy is built with this view model's UseMaster value, so every lookup reads
            ' from the same source as the record itself.
            Dim areaProxy As New DataProxy.AreaProxy(Me.UseMaster, False)
            ' Because of ConfigureAwait(False), the code after this await may resume on a
            ' thread-pool thread. From here on, the list assignments and RaisePropertyChanged
            ' calls may run off the thread that started the load.
            Dim areaReply As Core.ServerLKModelListReplyContext(Of Models.LKAreaModel) = Await areaProxy.AreaLookupAsync("").ConfigureAwait(False)
            Dim areaVML As New List(Of LKAreaViewModel)
            ' On success, each model in ModelList becomes one wrapper, in the reply's order. For
            ' example, a reply of three areas yields three LKAreaViewModel entries.
            If areaReply.Success Then

                For Each itm In areaReply.ModelList
                    areaVML.Add(New LKAreaViewModel With {.LKAreaModel = itm})
                Next

                AreaLK = areaVML

            Else
                ' A failed reply stores a new empty list rather than keeping any earlier value.
                ' Bindings then see zero items instead of Nothing.
                AreaLK = New List(Of LKAreaViewModel)
            End If

            ' Both the bound list and the display name are re-raised, because the display name
            ' resolves through this newly stored list.
            RaisePropertyChanged("AvailableAreaLK")
            RaisePropertyChanged("Area_DisplayName")

            Dim fundingProxy As New DataProxy.FundingProxy(Me.UseMaster, False)
            ' Funding follows the same pattern: success wraps every model, and failure stores an
            ' empty list.
            Dim fundingReply As Core.ServerLKModelListReplyContext(Of Models.LKFundingModel) = Await fundingProxy.FundingLookupAsync("").ConfigureAwait(False)
            Dim fundingVML As New List(Of LKFundingViewModel)
            If fundingReply.Success Then

                For Each itm In fundingReply.ModelList
                    fundingVML.Add(New LKFundingViewModel With {.LKFundingModel = itm})
                Next

                FundingLK = fundingVML

            Else
                FundingLK = New List(Of LKFundingViewModel)
            End If

            ' The funding display name is raised only after FundingLK is replaced, so it resolves
            ' against the new list.
            RaisePropertyChanged("AvailableFundingLK")
            RaisePropertyChanged("Funding_DisplayName")

            Dim jobroleProxy As New DataProxy.JobRoleProxy(Me.UseMaster, False)
            Dim jobroleReply As Core.ServerLKModelListReplyContext(Of Models.LKJobRoleModel) = Await jobroleProxy.JobRoleLookupAsync("").ConfigureAwait(False)
            Dim jobroleVML As New List(Of LKJobRoleViewModel)
            If jobroleReply.Success Then

                For Each itm In jobroleReply.ModelList
                    jobroleVML.Add(New LKJobRoleViewModel With {.LKJobRoleModel = itm})
                Next

                JobRoleLK = jobroleVML

            Else
                JobRoleLK = New List(Of LKJobRoleViewModel)
            End If

            ' Only the list property is raised for job roles; no display-name notification is
            ' sent.
            RaisePropertyChanged("AvailableJobRoleLK")

            Dim localauthorityProxy As New DataProxy.LocalAuthorityProxy(Me.UseMaster, False)
            ' The local authority list is loaded the same way, and both its list and its display
            ' name are notified afterwards.
            Dim localauthorityReply As Core.ServerLKModelListReplyContext(Of Models.LKLocalAuthorityModel) = Await localauthorityProxy.LocalAuthorityLookupAsync("").ConfigureAwait(False)
            Dim localauthorityVML As New List(Of LKLocalAuthorityViewModel)
            If localauthorityReply.Success Then

                For Each itm In localauthorityReply.ModelList
                    localauthorityVML.Add(New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = itm})
                Next

                LocalAuthorityLK = localauthorityVML

            Else
                LocalAuthorityLK = New List(Of LKLocalAuthorityViewModel)
            End If

            RaisePropertyChanged("AvailableLocalAuthorityLK")
            RaisePropertyChanged("LocalAuthority_DisplayName")

            Dim personaProxy As New DataProxy.PersonaProxy(Me.UseMaster, False)
            Dim personaReply As Core.ServerLKModelListReplyContext(Of Models.LKPersonaModel) = Await personaProxy.PersonaLookupAsync("").ConfigureAwait(False)
            Dim personaVML As New List(Of LKPersonaViewModel)
            If personaReply.Success Then

                For Each itm In personaReply.ModelList
                    personaVML.Add(New LKPersonaViewModel With {.LKPersonaModel = itm})
                Next

                PersonaLK = personaVML

            Else
                PersonaLK = New List(Of LKPersonaViewModel)
            End If

            ' As with job roles, personas raise only their list property.
            RaisePropertyChanged("AvailablePersonaLK")

            Dim prospectusProxy As New DataProxy.ProspectusProxy(Me.UseMaster, False)
            ' The prospectus list follows the same success-or-empty rule.
            Dim prospectusReply As Core.ServerLKModelListReplyContext(Of Models.LKProspectusModel) = Await prospectusProxy.ProspectusLookupAsync("").ConfigureAwait(False)
            Dim prospectusVML As New List(Of LKProspectusViewModel)
            If prospectusReply.Success Then

                For Each itm In prospectusReply.ModelList
                    prospectusVML.Add(New LKProspectusViewModel With {.LKProspectusModel = itm})
                Next

                ProspectusLK = prospectusVML

            Else
                ProspectusLK = New List(Of LKProspectusViewModel)
            End If

            RaisePropertyChanged("AvailableProspectusLK")
            RaisePropertyChanged("Prospectus_DisplayName")

            Dim schoolCategoryProxy As New DataProxy.SchoolCategoryProxy(Me.UseMaster, False)
            ' School categories use the same wrap-and-store steps, and both the list and the
            ' display name are raised.
            Dim schoolCategoryReply As Core.ServerLKModelListReplyContext(Of Models.LKSchoolCategoryModel) = Await schoolCategoryProxy.SchoolCategoryLookupAsync("").ConfigureAwait(False)
            Dim schoolCategoryVML As New List(Of LKSchoolCategoryViewModel)
            If schoolCategoryReply.Success Then

                For Each itm In schoolCategoryReply.ModelList
                    schoolCategoryVML.Add(New LKSchoolCategoryViewModel With {.LKSchoolCategoryModel = itm})
                Next

                SchoolCategoryLK = schoolCategoryVML

            Else
                SchoolCategoryLK = New List(Of LKSchoolCategoryViewModel)
            End If

            RaisePropertyChanged("AvailableSchoolCategoryLK")
            RaisePropertyChanged("SchoolCategory_DisplayName")

            Dim schooltypeProxy As New DataProxy.SchoolTypeProxy(Me.UseMaster, False)
            ' School types use the same pattern, and both their list and display name are
            ' notified.
            Dim schooltypeReply As Core.ServerLKModelListReplyContext(Of Models.LKSchoolTypeModel) = Await schooltypeProxy.SchoolTypeLookupAsync("").ConfigureAwait(False)
            Dim schooltypeVML As New List(Of LKSchoolTypeViewModel)
            If schooltypeReply.Success Then

                For Each itm In schooltypeReply.ModelList
                    schooltypeVML.Add(New LKSchoolTypeViewModel With {.LKSchoolTypeModel = itm})
                Next

                SchoolTypeLK = schooltypeVML

            Else
                SchoolTypeLK = New List(Of LKSchoolTypeViewModel)
            End If

            RaisePropertyChanged("AvailableSchoolTypeLK")
            RaisePropertyChanged("SchoolType_DisplayName")

            Dim teacherProxy As New DataProxy.TeacherProxy(Me.UseMaster, False)
            ' The teacher lookup feeds two properties: AvailableTeacherLK and the manager display
            ' name raised below.
            Dim teacherReply As Core.ServerLKModelListReplyContext(Of Models.LKTeacherModel) = Await teacherProxy.TeacherLookupAsync("").ConfigureAwait(False)
            Dim teacherVML As New List(Of LKTeacherViewModel)
            If teacherReply.Success Then

                For Each itm In teacherReply.ModelList
                    teacherVML.Add(New LKTeacherViewModel With {.LKTeacherModel = itm})
                Next

                TeacherLK = teacherVML

            Else
                TeacherLK = New List(Of LKTeacherViewModel)
            End If

            RaisePropertyChanged("AvailableTeacherLK")
            ' The manager display name is re-raised here because it resolves through TeacherLK,
            ' which has just been replaced.
            RaisePropertyChanged("Manager_DisplayName")

            Dim wardProxy As New DataProxy.WardProxy(Me.UseMaster, False)
            ' Wards are the last list fetched, so their notifications are the final ones before
            ' the completion step.
            Dim wardReply As Core.ServerLKModelListReplyContext(Of Models.LKWardModel) = Await wardProxy.WardLookupAsync("").ConfigureAwait(False)
            Dim wardVML As New List(Of LKWardViewModel)
            If wardReply.Success Then

                For Each itm In wardReply.ModelList
                    wardVML.Add(New LKWardViewModel With {.LKWardModel = itm})
                Next

                WardLK = wardVML

            Else
                WardLK = New List(Of LKWardViewModel)
            End If

            RaisePropertyChanged("AvailableWardLK")
            RaisePropertyChanged("Ward_DisplayName")

        End If

        ' This runs on every call, including calls that skipped the fetches. Any work that depends
        ' on the lookups being in place therefore belongs in this completion step.
        Await LoadLookupsCompletedAsync()

        ' The result is always True. Callers cannot use it to tell whether any lookup succeeded.
        Return True

    End Function

End Class
