''' <summary>
''' Keeps a lookup list of resource view models, fetched from a resource proxy using a query
''' predicate built from status and category flags and the typed filter text. Changing any flag or
''' the filter sets vmLK to Nothing and raises a change for vmFilteredLK. When a bound view re-reads
''' vmFilteredLK while vmLK is Nothing, the getter calls LoadLargeTableLKRecords, which builds the
''' predicate and starts LoadLookupItemsAsync on a background task. That method fills vmLK, raises
''' vmFilteredLK again and picks a default selection. The label properties supply localised texts
''' with English fallbacks.
''' </summary>
Public Class LKResourceViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Returns Nothing at once while vmLK is Nothing, after starting a load as a side effect of the
    ''' read. The view only gets data when a later vmFilteredLK notification makes it read again.
    ''' Once vmLK is set, a non-Nothing list from GetFilteredLKList wins; otherwise the result is a
    ''' slice of vmLK capped at LookupTakeNo.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKResourceViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    ' The load on ResourceDsc alone below only runs when LoadLargeTableLKRecords
                    ' reports False, and only for filter text of three or more characters.
                    If (LoadLargeTableLKRecords() = False) Then
                        If LKFilter.Length >= 3 Then
                            ' The task is not awaited, so the getter returns Nothing before
                            ' loading ends; the RaisePropertyChanged after the await is what
                            ' brings the loaded list to the bindings.
                            Call Task.Run(Async Function()
                                              ' Single quotes are doubled so the filter stays
                                              ' inside one quoted literal, e.g. Ab'c becomes
                                              ' ResourceDsc like 'Ab''c%'; the trailing % matches
                                              ' names that start with the text.
                                              Await LoadLookupItemsAsync("ResourceDsc like '" & Replace(LKFilter, "'", "''") & "%'", False)
                                              RaisePropertyChanged("vmFilteredLK")
                                          End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                Else
                    Dim mTemp As IEnumerable(Of LKResourceViewModel) = GetFilteredLKList()

                    If (mTemp IsNot Nothing) Then
                        Return mTemp
                    Else
                        ' Archived entries are dropped unless IncludeArchive is set, and only
                        ' after that is the count capped, so the cap counts non-archived entries
                        ' only.
                        If EnsembleViewModel.IncludeArchive Then
                            Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) (x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
            ' Reached when the Try block throws; the exception is swallowed, so callers must treat
            ' Nothing both as not loaded yet and as failed.
            Return Nothing
        End Get
    End Property

    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKResourceViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a discarded collection stops calling ListChanged. Setting Nothing is how the rest of the
    ''' class marks that the list must be fetched again.
    ''' </summary>
    Public Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKResourceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LKResourceViewModel))

            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Index -1 picks the first item that has ShowItem set and is not archived. Any other index
    ''' counts within vmFilteredLK, not vmLK, so with archived items hidden, index 0 is the first
    ''' non-archived entry. An out-of-range index gives Nothing.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If (Index = -1) Then
            Me.CurrentLKModel = Me.vmFilteredLK.
                Where(Function(x) x.ShowItem And (x.Archive = False)).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' Searches the full vmLK by ID, ignoring the filtered view. This needs vmLK to be loaded and
    ''' to hold that ID, because LookupChanged is called on the result directly.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim LKModel As LKResourceViewModel = Me.vmLK.
            Where(Function(LK) LK.ID = ID).FirstOrDefault
        LKModel.LookupChanged()
    End Sub

    ''' <summary>
    ''' Only clears vmLK. The vmLK setter's notification and the next read of vmFilteredLK rebuild
    ''' the query from the new LKFilter.
    ''' </summary>
    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    ''' <summary>
    ''' Each label property looks its text up by key and falls back to the English string given when
    ''' the key has no text.
    ''' </summary>
    Public ReadOnly Property Status_Header As String
        Get
            Return EnsembleViewModel.GetTextString("Status_Header", "Status")
        End Get
    End Property

    Public ReadOnly Property Avaliable_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Avaliable_Label", "Avaliable")
        End Get
    End Property

    Public ReadOnly Property Disposed_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Disposed_Label", "Disposed")
        End Get
    End Property

    Public ReadOnly Property InRepair_Label As String
        Get
            Return EnsembleViewModel.GetTextString("InRepair_Label", "In Repair")
        End Get
    End Property

    Public ReadOnly Property PupilviaSchool_Label As String
        Get
            Return EnsembleViewModel.GetTextString("PupilviaSchool_Label", "Pupil via School")
        End Get
    End Property

    Public ReadOnly Property SchoolHire_Label As String
        Get
            Return EnsembleViewModel.GetTextString("SchoolHire_Label", "School Hire")
        End Get
    End Property

    Public ReadOnly Property CentreLoan_Label As String
        Get
            Return EnsembleViewModel.GetTextString("CentreLoan_Label", "Centre Loan")
        End Get
    End Property

    Public ReadOnly Property GroupLoan_Label As String
        Get
            Return EnsembleViewModel.GetTextString("GroupLoan_Label", "Group Loan")
        End Get
    End Property

    Public ReadOnly Property TeacherLoan_Label As String
        Get
            Return EnsembleViewModel.GetTextString("TeacherLoan_Label", "Teacher Loan")
        End Get
    End Property

    Public ReadOnly Property PupilHire_Label As String
        Get
            Return EnsembleViewModel.GetTextString("PupilHire_Label", "Pupil Hire")
        End Get
    End Property

    Public ReadOnly Property IncludeAll_Label As String
        Get
            Return EnsembleViewModel.GetTextString("IncludeAll_Label", "Include All")
        End Get
    End Property

    Public ReadOnly Property IncludeInstruments_Label As String
        Get
            Return EnsembleViewModel.GetTextString("IncludeInstruments_Label", "Include Instruments")
        End Get
    End Property

    Public ReadOnly Property IncludeSheetMusic_Label As String
        Get
            Return EnsembleViewModel.GetTextString("IncludeSheetMusic_Label", "Include Sheet Music")
        End Get
    End Property

    Public ReadOnly Property IncludeCostumes_Label As String
        Get
            Return EnsembleViewModel.GetTextString("IncludeCostumes_Label", "Include Costumes")
        End Get
    End Property

    Public ReadOnly Property IncludeEquipment_Label As String
        Get
            Return EnsembleViewModel.GetTextString("IncludeEquipment_Label", "Include Equipment")
        End Get
    End Property

    ''' <summary>
    ''' Opens with the help popup enabled and the additional filter area shown in its on state.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.HelpPopupEnabled = True
        Me.ShowAdditionalFilterArea = True
        Me.ShowAdditionalFilterOn = True
    End Sub

    ''' <summary>
    ''' Resets the backing fields directly instead of going through the setters. Each setter would
    ''' otherwise clear vmLK and raise notifications, once for each of the fourteen flags. After one
    ''' clear, every flag name is raised so bound controls show the reset values.
    ''' </summary>
    Public Overrides Sub ShowFilterChanged()
        Me.m_IncludeAvailable = False
        Me.m_IncludeInRepair = False
        Me.m_IncludeDisposed = False
        Me.m_IncludePupilHire = False
        Me.m_IncludePupilViaSchoolHire = False
        Me.m_IncludeSchoolHire = False
        Me.m_IncludeCentreLoan = False
        Me.m_IncludeGroupLoan = False
        Me.m_IncludeTeacherLoan = False
        Me.m_IncludeAll = False

        Me.m_IncludeInstruments = False
        Me.m_IncludeSheetMusic = False
        Me.m_IncludeEquipment = False
        Me.m_IncludeCostumes = False

        ' vmLK is cleared before vmFilteredLK is raised, so the re-read that follows starts a
        ' fresh load rather than showing the old list.
        vmLK = Nothing
        RaisePropertyChanged("vmFilteredLK")
        RaisePropertyChanged("IncludeAvailable")
        RaisePropertyChanged("IncludeInRepair")
        RaisePropertyChanged("IncludeDisposed")
        RaisePropertyChanged("IncludePupilHire")
        RaisePropertyChanged("IncludePupilViaSchoolHire")
        RaisePropertyChanged("IncludeSchoolHire")
        RaisePropertyChanged("IncludeCentreLoan")
        RaisePropertyChanged("IncludeGroupLoan")
        RaisePropertyChanged("IncludeTeacherLoan")
        RaisePropertyChanged("IncludeAll")
        RaisePropertyChanged("IncludeInstruments")
        RaisePropertyChanged("IncludeSheetMusic")
        RaisePropertyChanged("IncludeEquipment")
        RaisePropertyChanged("IncludeCostumes")

    End Sub

    ''' <summary>
    ''' Builds a query predicate string and starts an asynchronous load with it; it returns True on
    ''' every path shown.
    ''' </summary>
    Public Overrides Function LoadLargeTableLKRecords() As Boolean
        ' Status flags only add terms while ShowAdditionalFilterOff is True. Each set flag adds
        ' ResourceStatus=n, joined with or, e.g. IncludeInRepair plus IncludeDisposed gives
        ' ResourceStatus=1 or ResourceStatus=2.
        Dim Pred As String = ""

        ' an additional filter has been selected
        If (Me.ShowAdditionalFilterOff = True) Then


            If (Me.IncludeAvailable = True) Then
                ' The separator is added only when Pred already has a term, so the first term
                ' never starts with or.
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=0"
            End If

            If (Me.IncludeInRepair = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=1"
            End If

            If (Me.IncludeDisposed = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=2"
            End If

            If (Me.IncludePupilHire = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=3"
            End If

            If (Me.IncludePupilViaSchoolHire = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=4"
            End If

            If (Me.IncludeSchoolHire = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=5"
            End If

            If (Me.IncludeCentreLoan = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=6"
            End If

            If (Me.IncludeGroupLoan = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=7"
            End If

            If (Me.IncludeTeacherLoan = True) Then
                If (Pred <> "") Then Pred = Pred & " or "
                Pred = Pred & "ResourceStatus=8"
            End If

        End If

        ' include names
        If (Me.LKFilter.Length >= 3) Then
            ' Filter text shorter than three characters adds nothing. Otherwise the text is
            ' matched as a prefix on name, reference, category and group.
            Dim SafeFilter As String = Replace(Me.LKFilter, "'", "''")
            ' The status terms are wrapped in parentheses before the and, so the or terms cannot
            ' bind across it. With the example above and filter vio the result is
            ' (ResourceStatus=1 or ResourceStatus=2) and ((ResourceDsc like 'vio%') or (RefID like
            ' 'vio%') or ...).
            If Not (Pred = "") Then Pred = "(" & Pred & ") and "
            Pred = Pred & "((ResourceDsc like '" & SafeFilter & "%')"
            Pred = Pred & "  or (RefID like '" & SafeFilter & "%')"
            Pred = Pred & "  or (ResourceCategoryDsc like '" & SafeFilter & "%')"
            Pred = Pred & "  or (ResourceGroupDsc like '" & SafeFilter & "%'))"
        End If

        ' vmLK stays Nothing until LoadLookupItemsAsync assigns it, so vmFilteredLK yields Nothing
        ' in the meantime.
        Me.vmLK = Nothing

        ' With an empty predicate nothing is fetched and vmLK stays Nothing. A category limit is
        ' added only when there is already a predicate, and only the first set flag counts, in the
        ' order Instruments, Sheet Music, Costumes, Equipment. For example, Instruments plus
        ' Costumes gives ResourceCategoryType='I' and (...).
        If (Pred <> "") Then
            If Me.IncludeInstruments = True Then
                Pred = "ResourceCategoryType='I' and (" & Pred & ")"
            ElseIf Me.IncludeSheetMusic = True Then
                Pred = "ResourceCategoryType='S' and (" & Pred & ")"
            ElseIf Me.IncludeCostumes = True Then
                Pred = "ResourceCategoryType='C' and (" & Pred & ")"
            ElseIf Me.IncludeEquipment = True Then
                Pred = "ResourceCategoryType='E' and (" & Pred & ")"
            End If

            ' Runs without being awaited; vmFilteredLK is raised once loading completes so
            ' bindings read the new list.
            Call Task.Run(Async Function()
                              Await LoadLookupItemsAsync(Pred)
                              RaisePropertyChanged("vmFilteredLK")
                          End Function).ConfigureAwait(False)
            Return True
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns the same help text whatever control name is passed.
    ''' </summary>
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "To find a resource start to type its name or Reference, or start to type the name of the Resource Group or Category.  You can also click on the Filter button to filter on the status of the instrument"
    End Function

    Private m_IncludeAvailable As Boolean
    ''' <summary>
    ''' Every flag property follows this pattern: ChangePropertyValue stores the value and reports
    ''' whether it differed. Only on a real change does the setter notify, clear vmLK and raise
    ''' vmFilteredLK, so setting the same value again causes no reload.
    ''' </summary>
    Public Property IncludeAvailable As Boolean
        Get
            Return Me.m_IncludeAvailable
        End Get
        Set(ByVal value As Boolean)

            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeAvailable, value) Then
                Me.RaisePropertyChanged("IncludeAvailable")
                vmLK = Nothing
                Me.RaisePropertyChanged("vmFilteredLK")
            End If


        End Set
    End Property

    Private m_IncludeDisposed As Boolean
    Public Property IncludeDisposed As Boolean
        Get
            Return Me.m_IncludeDisposed
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeDisposed, value) Then
                Me.RaisePropertyChanged("IncludeDisposed")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If


        End Set
    End Property

    Private m_IncludeInRepair As Boolean
    Public Property IncludeInRepair As Boolean
        Get
            Return Me.m_IncludeInRepair
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeInRepair, value) Then
                Me.RaisePropertyChanged("IncludeInRepair")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If


        End Set
    End Property

    Private m_IncludePupilViaSchoolHire As Boolean
    Public Property IncludePupilViaSchoolHire As Boolean
        Get
            Return Me.m_IncludePupilViaSchoolHire
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludePupilViaSchoolHire, value) Then
                Me.RaisePropertyChanged("IncludePupilViaSchoolHire")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If


        End Set
    End Property

    Private m_IncludeSchoolHire As Boolean
    Public Property IncludeSchoolHire As Boolean
        Get
            Return Me.m_IncludeSchoolHire
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeSchoolHire, value) Then
                Me.RaisePropertyChanged("IncludeSchoolHire")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If


        End Set
    End Property

    Private m_IncludeCentreLoan As Boolean
    Public Property IncludeCentreLoan As Boolean
        Get
            Return Me.m_IncludeCentreLoan
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeCentreLoan, value) Then
                Me.RaisePropertyChanged("IncludeCentreLoan")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If


        End Set
    End Property

    Private m_IncludeGroupLoan As Boolean
    Public Property IncludeGroupLoan As Boolean
        Get
            Return Me.m_IncludeGroupLoan
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeGroupLoan, value) Then
                Me.RaisePropertyChanged("IncludeGroupLoan")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If


        End Set
    End Property

    Private m_IncludeTeacherLoan As Boolean
    Public Property IncludeTeacherLoan As Boolean
        Get
            Return Me.m_IncludeTeacherLoan
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeTeacherLoan, value) Then
                Me.RaisePropertyChanged("IncludeTeacherLoan")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If

        End Set
    End Property

    Private m_IncludePupilHire As Boolean
    Public Property IncludePupilHire As Boolean
        Get
            Return Me.m_IncludePupilHire
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludePupilHire, value) Then
                Me.RaisePropertyChanged("IncludePupilHire")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeAll As Boolean

    ''' <summary>
    ''' Changing this flag triggers the same clear and reload as the status flags do.
    ''' </summary>
    Public Property IncludeAll As Boolean
        Get
            Return Me.m_IncludeAll
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeAll, value) Then
                Me.RaisePropertyChanged("IncludeAll")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If

        End Set
    End Property

    Private m_IncludeInstruments As Boolean
    ''' <summary>
    ''' The category flags only narrow the query when the predicate is otherwise non-empty; see the
    ''' ordering in LoadLargeTableLKRecords.
    ''' </summary>
    Public Property IncludeInstruments As Boolean
        Get
            Return Me.m_IncludeInstruments
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeInstruments, value) Then
                Me.RaisePropertyChanged("IncludeInstruments")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If

        End Set
    End Property

    Private m_IncludeSheetMusic As Boolean
    Public Property IncludeSheetMusic As Boolean
        Get
            Return Me.m_IncludeSheetMusic
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeSheetMusic, value) Then
                Me.RaisePropertyChanged("IncludeSheetMusic")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If

        End Set
    End Property

    Private m_IncludeCostumes As Boolean
    Public Property IncludeCostumes As Boolean
        Get
            Return Me.m_IncludeCostumes
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeCostumes, value) Then
                Me.RaisePropertyChanged("IncludeCostumes")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If

        End Set
    End Property

    Private m_IncludeEquipment As Boolean
    Public Property IncludeEquipment As Boolean
        Get
            Return Me.m_IncludeEquipment
        End Get
        Set(ByVal value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_IncludeEquipment, value) Then
                Me.RaisePropertyChanged("IncludeEquipment")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Creates a new ResourceProxy for each call and fetches the models matching Predicate. vmLK is
    ''' then replaced, never merged, so only the latest reply's items remain. The reply is returned
    ''' so callers can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim mDP As New Tortenix.DataProxy.ResourceProxy
        Dim mListReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKResourceModel) =
            Await mDP.ResourceLookupAsync(Predicate, UseMaster)

        If (mListReply.Success = False) Then
            ' A failed reply leaves an empty collection rather than Nothing, so vmFilteredLK does
            ' not start another load until a filter change clears vmLK again.
            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKResourceViewModel)
        Else
            ' The new collection is assigned before items are added, so each Add raises
            ' CollectionChanged into ListChanged through the handler attached in the setter.
            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKResourceViewModel)
            For Each ResourceModel In mListReply.ModelList
                ' ParentCollection links each item back to this collection.
                vmLK.Add(New LKResourceViewModel With {.LKResourceModel = ResourceModel,
                         .ParentCollection = Me})
            Next
        End If
        ' Raised after the collection is fully built, so bindings read the complete list instead
        ' of a partial one.
        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is only attempted when there are items. SetSelected(-1) may still
        ' set Nothing if every item is hidden or archived.
        If vmLK.Count > 0 Then
            Call SetSelected(-1)
        End If
        Return mListReply
    End Function

    ''' <summary>
    ''' Returns a new default reply without fetching anything; records are only loaded on demand
    ''' through vmFilteredLK and LoadLargeTableLKRecords.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext)

    End Function
End Class
