' Keeps a lookup list of resource view models that fills itself lazily from a ResourceProxy query
' and narrows it by status, category, group, type and typed search text. Reading VMFilteredLK
' while VMLK is Nothing starts a background load and returns Nothing. The load builds a predicate
' string, replaces VMLK and raises the VMFilteredLK notification so the view reads it again. Every
' filter setter clears VMLK and raises that same notification, which makes the next read reload
' with the new settings. The GettingData flag is the shared state that stops reads from starting
' overlapping loads, and CBAlias decides which item is selected once a load finishes.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


''' <summary>
''' the lookup View Model Collection for the LK
''' </summary>
Public Class LKResourceViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' the collection of LK View models
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKResourceViewModel)
        Get
            ' Any exception in this getter is swallowed and falls through to the final Return
            ' Nothing, so a binding sees an empty list instead of an error.
            Try
                'check if there is a collection, if not get data
                If VMLK Is Nothing Then
                    ' Only one background load runs at a time; the ContinueWith resets GettingData
                    ' when the task ends, whether it completed or faulted, so a failed load does
                    ' not block later reads.
                    If Not GettingData Then
                        GettingData = True
                        ' Task.Run lets the getter return at once; the loaded data reaches the
                        ' view only through the VMFilteredLK notification that the load methods
                        ' raise.
                        Task.Run(Async Function()
                                     ' A 36 character filter with a dash at index 8 has the layout
                                     ' of a Guid string, for example
                                     ' "3f2504e0-4f89-11d3-9a0c-0305e82c3301", so it is looked up
                                     ' as an exact ResourceID, lower-cased, with single quotes
                                     ' doubled to keep the SQL literal intact.
                                     If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                         Await LoadLookupItemsAsync("ResourceID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                     Else
                                         ' The status and search predicate is tried first, and it
                                         ' returns False only when the server reply failed; only
                                         ' then, and only for at least three typed characters,
                                         ' does a plain description prefix search run as a
                                         ' fallback.
                                         If Not (Await LoadLargeTableLKRecordsAsync()) AndAlso LKFilter.Length >= 3 Then
                                             Await LoadLookupItemsAsync("ResourceDsc like '" & LKFilter.Replace("'", "''") & "%'")
                                         End If
                                         GettingData = False
                                     End If
                                 End Function).ContinueWith(Sub(t) GettingData = False)
                    End If
                    ' Callers must accept Nothing here while a load is pending; the later
                    ' notification causes a fresh read.
                    Return Nothing
                End If

                'common search functionality

                'check if filtering on LK record
                Dim flist As IEnumerable(Of LKResourceViewModel) = GetFilteredLKList()
                ' A non-Nothing result from the base class's GetFilteredLKList takes precedence
                ' over the status-based views below.
                If flist IsNot Nothing Then Return flist


                'normal filetered
                If XperiosViewModel.IncludeArchive Then
                    ' With archive included, the first LookupTakeNo items are returned whatever
                    ' their status.
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                ' Disposed resources are removed before Take, so the cap counts only non-disposed
                ' items; this hides Disposed records even when IncludeDisposed asked the server
                ' for them.
                Return VMLK.Where(Function(CurrentLK) CurrentLK.LKResourceModel.ResourceStatus <> ResourceStatusEnum.Disposed).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception

            End Try


            ' Reached only after the getter threw.
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' the collection of lookup view models
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKResourceViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced collection no longer calls back. Setting Nothing is the signal used across
    ''' this class to force a reload on the next read of VMFilteredLK.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKResourceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKResourceViewModel))
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' function to refresh an LK item after modifications
    ''' </summary>
    ''' <param name="ID">LKID that has been modified</param>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Expects VMLK to be loaded and to contain a record with this ID; FirstOrDefault yields
        ' Nothing otherwise and the LookupChanged call on it would throw.
        VMLK.Where(Function(LKRecord) LKRecord.LKResourceModel.ResourceID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    ''' <summary>
    ''' filter has change reload lookup items
    ''' </summary>
    Public Overrides Sub FilterChanged()
        'this will signal the view to go an get its self
        VMLK = Nothing

    End Sub

    ''' <summary>
    ''' Turns on the additional filter area so the status and category flags below are offered in
    ''' the view.
    ''' </summary>
    Sub New()
        Me.ShowAdditionalFilterArea = True
        Me.ShowAdditionalFilterOn = True
    End Sub


#Region "Language"
    Public ReadOnly Property Status_Header As String
        Get
            ' Each label fetches a language string by key and falls back to the English text given
            ' as the second argument.
            Return XperiosLanguage.GetLanguageString("Status_Header", "Status")
        End Get
    End Property

    Public ReadOnly Property Avaliable_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Avaliable_Label", "Avaliable")
        End Get
    End Property

    Public ReadOnly Property Disposed_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Disposed_Label", "Disposed")
        End Get
    End Property

    Public ReadOnly Property InRepair_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InRepair_Label", "In Repair")
        End Get
    End Property

    Public ReadOnly Property Hire_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Hire_Label", "Hire")
        End Get
    End Property

    Public ReadOnly Property IncludeAll_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeAll_Label", "Include All")
        End Get
    End Property

    Public ReadOnly Property IncludeInstruments_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeInstruments_Label", "Include Instruments")
        End Get
    End Property

    Public ReadOnly Property IncludeSheetMusic_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeSheetMusic_Label", "Include Sheet Music")
        End Get
    End Property

    Public ReadOnly Property IncludeCostumes_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeCostumes_Label", "Include Costumes")
        End Get
    End Property

    Public ReadOnly Property IncludeEquipment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeEquipment_Label", "Include Equipment")
        End Get
    End Property
#End Region

#Region "Filters"
    ''' <summary>
    ''' The resource that SetSelectedAsync(-1) selects when the list loads. Guid.Empty (none)
    ''' until set.
    ''' </summary>
    Public Property CBAlias As Guid

    'search parameters and category
    'Tortenix resource specific
    Private m_ResourceGroup As Guid?
    ''' <summary>
    ''' Nothing means no group restriction. Unlike the Include flags, a change here does not clear
    ''' VMLK, so it takes effect at the next load.
    ''' </summary>
    Public Property ResourceGroup As Guid?
        Get
            Return m_ResourceGroup
        End Get
        Set(ByVal value As Guid?)
            If ChangePropertyValue(m_ResourceGroup, value, "") Then
                RaisePropertyChanged("ResourceGroup")

            End If
        End Set
    End Property

    Private m_ResourceType As Guid?
    ''' <summary>
    ''' Nothing means no type restriction; when a group is also set, the two are ANDed in the
    ''' predicate.
    ''' </summary>
    Public Property ResourceType As Guid?
        Get
            Return m_ResourceType
        End Get
        Set(ByVal value As Guid?)
            If ChangePropertyValue(m_ResourceType, value, "") Then
                RaisePropertyChanged("ResourceType")

            End If
        End Set
    End Property


    ''' <summary>
    ''' Resets the backing fields directly, bypassing the setters, so VMLK is cleared once and one
    ''' batch of notifications goes out instead of a reload for each flag.
    ''' </summary>
    Public Overrides Sub ShowFilterChanged()
        m_IncludeAvailable = False
        m_IncludeInRepair = False
        m_IncludeDisposed = False
        m_IncludeHire = False
        m_IncludePupilViaSchoolHire = False
        m_IncludeSchoolHire = False
        m_IncludeAll = False
        m_IncludeInstruments = False
        m_IncludeSheetMusic = False
        m_IncludeEquipment = False
        m_IncludeCostumes = False
        VMLK = Nothing
        RaisePropertyChanged("VMFilteredLK")
        RaisePropertyChanged("IncludeAvailable")
        RaisePropertyChanged("IncludeInRepair")
        RaisePropertyChanged("IncludeDisposed")
        RaisePropertyChanged("IncludeHire")
        RaisePropertyChanged("IncludePupilViaSchoolHire")
        RaisePropertyChanged("IncludeSchoolHire")
        RaisePropertyChanged("IncludeAll")
        RaisePropertyChanged("IncludeInstruments")
        RaisePropertyChanged("IncludeSheetMusic")
        RaisePropertyChanged("IncludeEquipment")
        RaisePropertyChanged("IncludeCostumes")

    End Sub

    ''' <summary>
    ''' The same text is returned for every control; ControlName is not consulted.
    ''' </summary>
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "To find a resource start to type its name or Reference, or start to type the name of the Resource Group or Category.  You can also click on the Filter button to filter on the status of the instrument"
    End Function

    Private m_IncludeAvailable As Boolean
    ''' <summary>
    ''' Each Include setter acts only on a real change, checked by ChangePropertyValue. It then
    ''' notifies its own name, drops VMLK and raises VMFilteredLK, so the bound view re-reads the
    ''' getter and that starts a load built from the new flag values.
    ''' </summary>
    Public Property IncludeAvailable As Boolean
        Get
            Return m_IncludeAvailable
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeAvailable, value, "") Then
                RaisePropertyChanged("IncludeAvailable")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adds ResourceStatus=2 to the server predicate.
    ''' </summary>
    Private m_IncludeDisposed As Boolean
    Public Property IncludeDisposed As Boolean
        Get
            Return m_IncludeDisposed
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeDisposed, value, "") Then
                RaisePropertyChanged("IncludeDisposed")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeInRepair As Boolean
    Public Property IncludeInRepair As Boolean
        Get
            Return m_IncludeInRepair
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeInRepair, value, "") Then
                RaisePropertyChanged("IncludeInRepair")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludePupilViaSchoolHire As Boolean
    Public Property IncludePupilViaSchoolHire As Boolean
        Get
            Return m_IncludePupilViaSchoolHire
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludePupilViaSchoolHire, value, "") Then
                RaisePropertyChanged("IncludePupilViaSchoolHire")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeSchoolHire As Boolean
    Public Property IncludeSchoolHire As Boolean
        Get
            Return m_IncludeSchoolHire
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeSchoolHire, value, "") Then
                RaisePropertyChanged("IncludeSchoolHire")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeHire As Boolean
    Public Property IncludeHire As Boolean
        Get
            Return m_IncludeHire
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeHire, value, "") Then
                RaisePropertyChanged("IncludeHire")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeAll As Boolean
    Public Property IncludeAll As Boolean
        Get
            Return m_IncludeAll
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeAll, value, "") Then
                RaisePropertyChanged("IncludeAll")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeInstruments As Boolean
    ''' <summary>
    ''' The loader checks Instruments, Sheet Music, Costumes and Equipment in that order, so when
    ''' several are set only the first true one restricts ResourceCategoryType.
    ''' </summary>
    Public Property IncludeInstruments As Boolean
        Get
            Return m_IncludeInstruments
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeInstruments, value, "") Then
                RaisePropertyChanged("IncludeInstruments")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeSheetMusic As Boolean
    Public Property IncludeSheetMusic As Boolean
        Get
            Return m_IncludeSheetMusic
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeSheetMusic, value, "") Then
                RaisePropertyChanged("IncludeSheetMusic")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeCostumes As Boolean
    Public Property IncludeCostumes As Boolean
        Get
            Return m_IncludeCostumes
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeCostumes, value, "") Then
                RaisePropertyChanged("IncludeCostumes")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeEquipment As Boolean
    Public Property IncludeEquipment As Boolean
        Get
            Return m_IncludeEquipment
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeEquipment, value, "") Then
                RaisePropertyChanged("IncludeEquipment")
                'this will signal the view to go an get its self
                VMLK = Nothing
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Loads nothing and returns an empty reply; the real data comes lazily through the
    ''' VMFilteredLK getter.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        'this will load the intial set of records for the Lookup table
        'this function is called by the view model before it goes for the data.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Builds a predicate from status flags, search text, group, type and category, then loads it.
    ''' It returns False only on a failed server reply, which is the cue for the getter's fallback
    ''' search.
    ''' </summary>
    Public Overrides Async Function LoadLargeTableLKRecordsAsync() As Task(Of Boolean)

        'create the filter
        Dim SearchFilter As String = ""
        ' Status flags are ORed together; with Available and Hire set the clause is
        ' "ResourceStatus=0 or ResourceStatus=3".
        If IncludeAvailable Then
            If SearchFilter <> "" Then SearchFilter &= " or "
            SearchFilter &= "ResourceStatus=0"
        End If

        If IncludeInRepair Then
            If SearchFilter <> "" Then SearchFilter &= " or "
            SearchFilter &= "ResourceStatus=1"
        End If

        If IncludeDisposed Then
            'search for disposed and archived records
            If SearchFilter <> "" Then SearchFilter &= " or "
            SearchFilter &= "ResourceStatus=2"
        End If

        If IncludeHire Then
            If SearchFilter <> "" Then SearchFilter &= " or "
            SearchFilter &= "ResourceStatus=3"
        End If

        ' Two or more typed characters add a prefix match on four columns, and any status clause
        ' is bracketed and ANDed in front. With Available set and text "Vi" this gives
        ' "(ResourceStatus=0) and ((ResourceDsc like 'Vi%') or (RefID like 'Vi%') or ...".
        If LKFilter.Length >= 2 Then

            If SearchFilter <> "" Then SearchFilter = "(" & SearchFilter & ") and "
            SearchFilter &= "((ResourceDsc like '" & LKFilter.Replace("'", "''") & "%')"
            SearchFilter &= "  or (RefID like '" & LKFilter.Replace("'", "''") & "%')"
            SearchFilter &= "  or (ResourceCategoryDsc like '" & LKFilter.Replace("'", "''") & "%')"
            SearchFilter &= "  or (ResourceGroupDsc like '" & LKFilter.Replace("'", "''") & "%'))"

        End If

        'now add the resource group and type
        Dim ParameterPredicate As String = ""
        ' Group and type are ANDed together and placed before the rest. A group alone plus the
        ' clause above yields "tblResource.ResourceGroup='...' and ((ResourceStatus=0) and ...)".
        If ResourceGroup IsNot Nothing Then ParameterPredicate &= "tblResource.ResourceGroup='" & ResourceGroup.ToString & "'"
        If ResourceType IsNot Nothing Then
            If ParameterPredicate <> "" Then ParameterPredicate &= " and "
            ParameterPredicate &= "tblResource.ResourceType='" & ResourceType.ToString & "'"
        End If

        If ParameterPredicate <> "" Then
            If SearchFilter = "" Then
                SearchFilter = ParameterPredicate
            Else
                SearchFilter = ParameterPredicate & " and (" & SearchFilter & ")"
            End If
        End If

        'clear out the current results
        VMLK = Nothing

        ' With no status flag, group, type or search text of two characters, no request is sent
        ' and VMLK stays Nothing, so the next read of VMFilteredLK runs this check again.
        If SearchFilter <> "" Then

            ' The category restriction wraps the existing predicate only when one exists, so a
            ' category flag on its own never triggers a load.
            If IncludeInstruments Then
                SearchFilter = "ResourceCategoryType='I' and (" & SearchFilter & ")"
            ElseIf IncludeSheetMusic Then
                SearchFilter = "ResourceCategoryType='S' and (" & SearchFilter & ")"
            ElseIf IncludeCostumes Then
                SearchFilter = "ResourceCategoryType='C' and (" & SearchFilter & ")"
            ElseIf IncludeEquipment Then
                SearchFilter = "ResourceCategoryType='E' and (" & SearchFilter & ")"
            End If

            Dim Reply As ServerReplyContext = Await LoadLookupItemsAsync(SearchFilter)
            ' Shows the error and returns False so the caller can try its fallback search.
            If Not Reply.Success Then
                BaseViewModel.DisplayErrorMessage("Get Lookup", Reply.ErrorContext, True, Nothing)
                Return False
            End If
            'get the first item
            Await SetSelectedAsync(-1)
            ' Raised after selection so the view re-reads the newly loaded and filtered list.
            RaisePropertyChanged("VMFilteredLK")
            Return True
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Replaces VMLK with a fresh collection built from the proxy reply and returns the reply so
    ''' callers can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        'this will load the initial set of records, used for search combos and dialogs with set VM collection

        Dim LKProxy = New ResourceProxy
        Dim RowLKLookupReply As ServerLKModelListReplyContext(Of LKResourceModel) = Await LKProxy.ResourceLookupAsync(Predicate)

        ' A failed reply still yields an empty, non-Nothing collection, so the getter stops
        ' starting new loads until a filter clears VMLK again.
        If Not RowLKLookupReply.Success Then
            VMLK = New ObservableCollection(Of LKResourceViewModel)
        Else
            VMLK = New ObservableCollection(Of LKResourceViewModel)
            For Each RowLK As LKResourceModel In RowLKLookupReply.ModelList
                ' Each model is wrapped with a back reference to this collection as
                ' ParentCollection.
                VMLK.Add(New LKResourceViewModel With {.LKResourceModel = RowLK, .ParentCollection = Me})
            Next
        End If

        'select the item set by a dialog
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' When AutoSelect is on and rows arrived, the item matching CBAlias is selected;
            ' otherwise the view is only told to re-read the list.
            Await SetSelectedAsync(-1)
        Else
            'this will signal the view to go an get its self
            RaisePropertyChanged("VMFilteredLK")
        End If

        ' The raw reply is returned, including a failed one.
        Return RowLKLookupReply

    End Function


    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        ' Index -1 means select by CBAlias. A CBAlias with no match, including Guid.Empty before
        ' it is set, passes Nothing. A Disposed match is not found unless IncludeArchive is on,
        ' because the search runs over the filtered list.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(ResourceVM) ResourceVM.LKResourceModel.ResourceID = CBAlias).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, capped sequence from VMFilteredLK, not in
            ' VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

End Class
