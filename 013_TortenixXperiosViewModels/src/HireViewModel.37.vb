' Loader routines for the sub-tabs of a hire, each returning the server reply so callers can check
' success. The details and history loaders first load the parent collection's lookups and then
' ensure the hire item is loaded. The evidence and teacher contact loaders create their child view
' model only once and then announce it through property change notification. Any failure is shown
' through the shared error display.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Partial Class HireViewModel
#Region "Properties"

#End Region



#Region "SubTabs"
#Region " Details "
    ''' <summary>
    ''' The lookups are awaited before the item loads, and the item-load reply is returned
    ''' unchanged.
    ''' </summary>
    Protected Async Function LoadDetailsAsync() As Task(Of ServerReplyContext)
        Await ParentCollection.LoadLookupsAsync()
        Return Await EnsureItemLoadedAsync
    End Function
#End Region
#End Region
    ''' <summary>
    ''' Reads the resource assignment list first; on failure it shows the error and returns that
    ''' reply, so AfterUpdateUserCodeAsync runs only after a successful read.
    ''' </summary>
    Protected Async Function LoadResourceAsync() As Task(Of ServerReplyContext)
        Dim oServerReplyContext As ServerReplyContext = Await ParentCollection.ResourceAssignmentViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.Read)

        If Not oServerReplyContext.Success Then
            BaseViewModel.DisplayErrorMessage("LoadAsync Resources", oServerReplyContext.ErrorContext, True, Nothing)
            Return oServerReplyContext
        End If
        Return Await MyBase.AfterUpdateUserCodeAsync()
    End Function
    Protected Async Function LoadEvidenceAsync() As Task(Of ServerReplyContext)
        ' When the collection already exists, no server call is made and this default reply is
        ' returned.
        Dim oServerReplyContext As New ServerReplyContext
        '------------------------------------------------------------------------------------
        ' Load Evidence
        '------------------------------------------------------------------------------------
        If RemissionEvidenceViewModelCollection Is Nothing Then
            ' The collection is kept even if the fetch below fails, so later calls do not fetch
            ' again.
            RemissionEvidenceViewModelCollection = New RemissionEvidenceViewModelCollection(RootViewModel, Me, True)
            RemissionEvidenceViewModelCollection.InitialiseViewModel()
            oServerReplyContext = Await RemissionEvidenceViewModelCollection.GetItemsByHireIDAsync(HireID, False)
            '------------------------------------------------------------------------------------
            If oServerReplyContext.Success Then
                RaisePropertyChanged("RemissionEvidenceViewModelCollection")
            Else
                BaseViewModel.DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadRemissionEvidence", "LoadAsync Remission Evidence"), oServerReplyContext.ErrorContext, True, Nothing)
            End If
        End If
        ' Raised on every call, whether or not evidence was loaded just now.
        RaisePropertyChanged("TabEvidence_Visible")
        Return oServerReplyContext
    End Function

    Protected Async Function LoadDetailHistoryAsync() As Task(Of ServerReplyContext)
        Dim oServerReplyContext As ServerReplyContext

        Await ParentCollection.LoadLookupsAsync()
        oServerReplyContext = Await EnsureItemLoadedAsync

        If oServerReplyContext.Success Then
            RaisePropertyChanged("AdditionalInformationXML_Formatted")
        Else
            BaseViewModel.DisplayErrorMessage("LoadAsync Group Member", oServerReplyContext.ErrorContext, True, Nothing)
        End If
        Return oServerReplyContext
    End Function

    Protected Async Function LoadTeacherContactAsync() As Task(Of ServerReplyContext)
        Dim oServerReplyContext As New ServerReplyContext

        ' Skipped when the contact is already cached or there is no teacher; the default reply is
        ' then returned.
        If m_TeacherContactViewModel Is Nothing AndAlso TeacherID IsNot Nothing Then
            m_TeacherContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {.ID = TeacherID.Value}
            oServerReplyContext = Await m_TeacherContactViewModel.GetLookupItemAsync()

            If oServerReplyContext.Success Then
                RaisePropertyChanged("TeacherContactViewModel")
            Else
                BaseViewModel.DisplayErrorMessage("LoadAsync Teacher Contact Lookup", oServerReplyContext.ErrorContext, True, Nothing)
            End If
        End If
        Return oServerReplyContext
    End Function


End Class
