' Fills the ten lookup lists this collection exposes by fetching each from its own data proxy,
' wrapping every returned model in a matching lookup viewmodel and assigning the result to the
' list property. The fetches run one after another, each awaited before the next begins, and
' change notifications are raised after each assignment so anything listening re-reads that list.
' The LookupsLoaded flag is the only state that stops a later call from fetching again. A failed
' fetch leaves its list empty while the other lists keep what they received, and the method then
' returns False.
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

    ''' <summary>
    ''' Loads all of the lookup lists for this viewmodel asynchronously.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set only at the very end, so a second call made while the first is still
        ' awaiting passes this check too and starts its own round of fetches.
        If Not Me.LookupsLoaded Then
            ' When this flag is set, none of the ten lists is fetched or reassigned and whatever
            ' they already hold stays, yet the method still marks the lookups loaded and returns
            ' True.
            If Not Me.IsDependancyViewModel Then
 
                ' The call is awaited here, so the next proxy is not contacted until this one
                ' answers; if the awaited call throws, the exception leaves this method before
                ' LookupsLoaded is set.
                Dim activityLookupContext = Await New DataProxy.ActivityProxy(Me.UseMaster, False).ActivityLookupAsync("")

                ' The list is built locally and assigned in one step, so listeners never see the
                ' property holding a half-filled list.
                Dim activityLookupList As New List(Of LKActivityViewModel)
                ' Each model is wrapped only when the proxy reports success; ModelList is not read
                ' on failure.
                If activityLookupContext.Success Then
                    For Each itm In activityLookupContext.ModelList
                        activityLookupList.Add(New LKActivityViewModel With {.LKActivityModel = itm})
                    Next
                    Me.ActivityLK = activityLookupList
                Else
                    ' On failure the property gets a new empty list rather than keeping its
                    ' earlier contents, so bound controls show no choices instead of stale or
                    ' missing data.
                    Me.ActivityLK = New List(Of LKActivityViewModel)
                End If
                ' The notifications name properties other than ActivityLK itself, so that anything
                ' bound to those names re-reads now that the list has changed.
                Me.RaisePropertyChanged("AvailableActivityLK")
                Me.RaisePropertyChanged("Activity_DisplayName")
 
                ' The same fetch, wrap, assign and notify pattern repeats for each remaining
                ' lookup, in this fixed order.
                Dim activityRateLookupContext = Await New DataProxy.ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync("")

                Dim activityRateLookupList As New List(Of LKActivityRateViewModel)
                If activityRateLookupContext.Success Then
                    For Each itm In activityRateLookupContext.ModelList
                        activityRateLookupList.Add(New LKActivityRateViewModel With {.LKActivityRateModel = itm})
                    Next
                    Me.ActivityRateLK = activityRateLookupList
                Else
                    Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
                End If
                Me.RaisePropertyChanged("AvailableActivityRateLK")
                ' One rate list backs four separate display-name properties, so all four are
                ' notified.
                Me.RaisePropertyChanged("ActivityRate1_DisplayName")
                Me.RaisePropertyChanged("ActivityRate2_DisplayName")
                Me.RaisePropertyChanged("ActivityRate3_DisplayName")
                Me.RaisePropertyChanged("ActivityRate4_DisplayName")
 
                Dim languageLookupContext = Await New DataProxy.LanguageProxy(Me.UseMaster, False).LanguageLookupAsync("")

                Dim languageLookupList As New List(Of LKLanguageViewModel)
                If languageLookupContext.Success Then
                    For Each itm In languageLookupContext.ModelList
                        languageLookupList.Add(New LKLanguageViewModel With {.LKLanguageModel = itm})
                    Next
                    Me.LanguageLK = languageLookupList
                Else
                    Me.LanguageLK = New List(Of LKLanguageViewModel)
                End If
                ' Only the list name is raised for languages; no display-name property is notified
                ' here.
                Me.RaisePropertyChanged("AvailableLanguageLK")
 
                Dim tortenixFormLookupContext = Await New DataProxy.TortenixFormProxy(Me.UseMaster, False).TortenixFormLookupAsync("")

                Dim tortenixFormLookupList As New List(Of LKTortenixFormViewModel)
                If tortenixFormLookupContext.Success Then
                    For Each itm In tortenixFormLookupContext.ModelList
                        tortenixFormLookupList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = itm})
                    Next
                    Me.TortenixFormLK = tortenixFormLookupList
                Else
                    Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
                End If
                Me.RaisePropertyChanged("AvailableTortenixFormLK")
                ' One form list backs two display-name properties, so both are notified.
                Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")
                Me.RaisePropertyChanged("HireInformationForm_DisplayName")
 
                Dim prospectusLookupContext = Await New DataProxy.ProspectusProxy(Me.UseMaster, False).ProspectusLookupAsync("")

                Dim prospectusLookupList As New List(Of LKProspectusViewModel)
                If prospectusLookupContext.Success Then
                    For Each itm In prospectusLookupContext.ModelList
                        prospectusLookupList.Add(New LKProspectusViewModel With {.LKProspectusModel = itm})
                    Next
                    Me.ProspectusLK = prospectusLookupList
                Else
                    Me.ProspectusLK = New List(Of LKProspectusViewModel)
                End If
                Me.RaisePropertyChanged("AvailableProspectusLK")
                Me.RaisePropertyChanged("Prospectus_DisplayName")
 
                Dim resourceGroupLookupContext = Await New DataProxy.ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync("")

                Dim resourceGroupLookupList As New List(Of LKResourceGroupViewModel)
                If resourceGroupLookupContext.Success Then
                    For Each itm In resourceGroupLookupContext.ModelList
                        resourceGroupLookupList.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = itm})
                    Next
                    Me.ResourceGroupLK = resourceGroupLookupList
                Else
                    Me.ResourceGroupLK = New List(Of LKResourceGroupViewModel)
                End If
                Me.RaisePropertyChanged("AvailableResourceGroupLK")
                Me.RaisePropertyChanged("ResourceGroup_DisplayName")
 
                Dim serviceTypeLookupContext = Await New DataProxy.ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("")

                Dim serviceTypeLookupList As New List(Of LKServiceTypeViewModel)
                If serviceTypeLookupContext.Success Then
                    For Each itm In serviceTypeLookupContext.ModelList
                        serviceTypeLookupList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = itm})
                    Next
                    Me.ServiceTypeLK = serviceTypeLookupList
                Else
                    Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                End If
                Me.RaisePropertyChanged("AvailableServiceTypeLK")
                Me.RaisePropertyChanged("ServiceType_DisplayName")
 
                Dim subjectLookupContext = Await New DataProxy.SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("")

                Dim subjectLookupList As New List(Of LKSubjectViewModel)
                If subjectLookupContext.Success Then
                    For Each itm In subjectLookupContext.ModelList
                        subjectLookupList.Add(New LKSubjectViewModel With {.LKSubjectModel = itm})
                    Next
                    Me.SubjectLK = subjectLookupList
                Else
                    Me.SubjectLK = New List(Of LKSubjectViewModel)
                End If
                ' As with languages, only the list name is raised for subjects.
                Me.RaisePropertyChanged("AvailableSubjectLK")
 
                Dim teacherLookupContext = Await New DataProxy.TeacherProxy(Me.UseMaster, False).TeacherLookupAsync("")

                Dim teacherLookupList As New List(Of LKTeacherViewModel)
                If teacherLookupContext.Success Then
                    For Each itm In teacherLookupContext.ModelList
                        teacherLookupList.Add(New LKTeacherViewModel With {.LKTeacherModel = itm})
                    Next
                    Me.TeacherLK = teacherLookupList
                Else
                    Me.TeacherLK = New List(Of LKTeacherViewModel)
                End If
                Me.RaisePropertyChanged("AvailableTeacherLK")
                ' The display-name notification for teachers names TeacherID rather than Teacher.
                Me.RaisePropertyChanged("TeacherID_DisplayName")
 
                Dim vATCodeLookupContext = Await New DataProxy.VATCodeProxy(Me.UseMaster, False).VATCodeLookupAsync("")

                Dim vATCodeLookupList As New List(Of LKVATCodeViewModel)
                If vATCodeLookupContext.Success Then
                    For Each itm In vATCodeLookupContext.ModelList
                        vATCodeLookupList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = itm})
                    Next
                    Me.VATCodeLK = vATCodeLookupList
                Else
                    Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                End If
                Me.RaisePropertyChanged("AvailableVATCodeLK")
                Me.RaisePropertyChanged("VATCode_DisplayName")
                ' All ten Success flags are checked together only after every list has been
                ' assigned, so one failure does not stop the later fetches. For example, if only
                ' the teacher fetch fails, nine lists are filled, TeacherLK is empty and the
                ' method returns False.
                If Not (activityLookupContext.Success AndAlso activityRateLookupContext.Success AndAlso
                        languageLookupContext.Success AndAlso tortenixFormLookupContext.Success AndAlso
                        prospectusLookupContext.Success AndAlso resourceGroupLookupContext.Success AndAlso
                        serviceTypeLookupContext.Success AndAlso subjectLookupContext.Success AndAlso
                        teacherLookupContext.Success AndAlso vATCodeLookupContext.Success) Then
                    ' Returning here skips setting LookupsLoaded, so the next call repeats all ten
                    ' fetches and reassigns every list, not only the one that failed.
                    Return False
                End If

            End If
            ' This is set when the lists were skipped or every fetch succeeded, so later calls do
            ' nothing. A failed fetch returns False above and leaves it unset, so the next call
            ' fetches again.
            Me.LookupsLoaded = True
        End If

        ' A failed fetch returned False above, so True here means every list loaded or none was
        ' needed.
        Return True
    End Function

End Class
