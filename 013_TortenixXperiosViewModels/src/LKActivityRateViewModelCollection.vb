' Holds the activity-rate lookup list for a view and exposes a filtered, capped view of it for
' binding. LoadLookupItemsAsync fills VMLK from ActivityRateProxy, and the VMFilteredLK getter
' then works from LKFilter, the archive setting and four rate-type flags. When the additional
' filter is switched off, GetFilteredLKList combines the rates of the ticked types. Each flag
' setter, ShowFilterChanged and the load raise VMFilteredLK so that bound controls query the list
' again.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.XPerios.Client
Public Class LKActivityRateViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKActivityRateViewModel)
    Private m_IncludeDirectTuitionCharge As Boolean
    Private m_IncludeGroupMembershipCharge As Boolean
    Private m_IncludeHireCharge As Boolean
    Private m_IncludeIndirectTuitionCharge As Boolean

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKActivityRateViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is taken as the text of an ID. It
            ' returns only the rate with that exact ID string, ignoring the archive setting and
            ' LookupTakeNo.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString() = LKFilter)
            End If
            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If
                Dim L As IEnumerable(Of LKActivityRateViewModel) = GetFilteredLKList()

                ' A non-Nothing result from GetFilteredLKList still gets the archive rule and the
                ' LookupTakeNo cap. The prefix search below runs only when it returns Nothing.
                If Not L Is Nothing Then
                    If IncludeArchive Then
                        Return L.Take(LookupTakeNo)
                    Else
                        Return L.Where(Function(x) x.Archive = False).Take(LookupTakeNo)
                    End If

                Else
                    If IncludeArchive Then
                        Return VMLK.Where(Function(x) x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower) OrElse x.AccountCode.ToLower.StartsWith(LKFilter.ToLower)).Take(LookupTakeNo)
                    Else
                        ' With or without archived rates, the filter text may match either the description
                        ' or the account code, ignoring case.
                        Return VMLK.Where(Function(x) (x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower) OrElse x.AccountCode.ToLower.StartsWith(LKFilter.ToLower)) AndAlso x.Archive = False).Take(LookupTakeNo)
                    End If

                End If
            Catch ex As Exception

                ' Any exception while building the list gives Nothing to the binding instead of
                ' propagating.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKActivityRateViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set

            ' Moves the CollectionChanged subscription from the old collection to the new one, so
            ' a replaced collection no longer calls into this instance. VMFilteredLK is not raised
            ' here; LoadLookupItemsAsync raises it after filling the list.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' The ID must be present in VMLK, otherwise FirstOrDefault yields Nothing and the call
        ' throws.
        VMLK.FirstOrDefault(Function(x) x.ID = ID).LookupChanged()
    End Sub

    Public Sub New()
        ShowAdditionalFilterArea = True
        ShowAdditionalFilterOn = True
    End Sub

    ''' <summary>
    ''' These labels return the localized text for each rate type, falling back to the English
    ''' string given.
    ''' </summary>
    Public ReadOnly Property DirectTuitionCharge_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DirectTuitionCharge", "Direct Tuition")
        End Get
    End Property

    Public ReadOnly Property IndirectTuitionCharge_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IndirectTuitionCharge", "Indirect Tuition")
        End Get
    End Property

    Public ReadOnly Property IncludeGroupMembershipCharge_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GroupMembershipCharge", "Group Membership")
        End Get
    End Property

    Public ReadOnly Property IncludeHireCharge_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("HireCharge", "Hire")
        End Get
    End Property

    Public Property IncludeDirectTuitionCharge As Boolean
        Get
            Return m_IncludeDirectTuitionCharge
        End Get
        Set(ByVal Value As Boolean)
            ' Notifications fire only when ChangePropertyValue reports a change, and VMFilteredLK
            ' is raised too so the bound list applies the new type selection.
            If ChangePropertyValue(Me.m_IncludeDirectTuitionCharge, Value) Then
                Me.RaisePropertyChanged("IncludeDirectTuitionCharge")
                Me.RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Public Property IncludeGroupMembershipCharge As Boolean
        Get
            Return m_IncludeGroupMembershipCharge
        End Get
        Set(ByVal Value As Boolean)
            If ChangePropertyValue(Me.m_IncludeGroupMembershipCharge, Value) Then
                Me.RaisePropertyChanged("IncludeGroupMembershipCharge")
                Me.RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Public Property IncludeHireCharge As Boolean
        Get
            Return m_IncludeHireCharge
        End Get
        Set(ByVal Value As Boolean)
            If ChangePropertyValue(Me.m_IncludeHireCharge, Value) Then
                Me.RaisePropertyChanged("IncludeHireCharge")
                Me.RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Public Property IncludeIndirectTuitionCharge As Boolean
        Get
            Return m_IncludeIndirectTuitionCharge
        End Get
        Set(ByVal Value As Boolean)
            If ChangePropertyValue(Me.m_IncludeIndirectTuitionCharge, Value) Then
                Me.RaisePropertyChanged("IncludeIndirectTuitionCharge")
                Me.RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Public Overrides Sub ShowFilterChanged()
        ' Writes the fields directly instead of through the setters, so the list is re-notified
        ' once rather than once per flag.
        Me.m_IncludeDirectTuitionCharge = False
        Me.m_IncludeGroupMembershipCharge = False
        Me.m_IncludeHireCharge = False
        Me.m_IncludeIndirectTuitionCharge = False

        Me.RaisePropertyChanged("VMFilteredLK")
        Me.RaisePropertyChanged("IncludeDirectTuitionCharge")
        Me.RaisePropertyChanged("IncludeGroupMembershipCharge")
        Me.RaisePropertyChanged("IncludeHireCharge")
        Me.RaisePropertyChanged("IncludeIndirectTuitionCharge")
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' When ShowAdditionalFilterOff is False the base class filtering is used unchanged.
        If Not ShowAdditionalFilterOff Then
            Return MyBase.GetFilteredLKList()
        End If
        ' Starts empty and adds each ticked type: D direct tuition, S indirect tuition, H hire, G
        ' group membership. With no flag set the result is empty. An empty LKFilter matches every
        ' rate of a type. For example, with direct tuition and hire ticked and LKFilter "sw", the
        ' result is the D and H rates whose description starts with "sw", in any case.
        Dim I = Enumerable.Empty(Of LKActivityRateViewModel)()
        If Me.IncludeDirectTuitionCharge = True Then I = VMLK.Where(Function(x) x.ActivityRateType = "D" AndAlso (LKFilter = "" OrElse x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower)))
        If Me.IncludeIndirectTuitionCharge = True Then I = I.Union(VMLK.Where(Function(x) x.ActivityRateType = "S" AndAlso (LKFilter = "" OrElse x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower))))
        If Me.IncludeIndirectTuitionCharge = True Then I = I.Union(VMLK.Where(Function(x) x.ActivityRateType = "S" AndAlso (LKFilter = "" OrElse x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower))))
        If Me.IncludeHireCharge = True Then I = I.Union(VMLK.Where(Function(x) x.ActivityRateType = "H" AndAlso (LKFilter = "" OrElse x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower))))
        If Me.IncludeGroupMembershipCharge = True Then I = I.Union(VMLK.Where(Function(x) x.ActivityRateType = "G" AndAlso (LKFilter = "" OrElse x.ActivityRateDsc.ToLower.StartsWith(LKFilter.ToLower))))

        ' The combined set is sorted by description before VMFilteredLK applies the archive rule
        ' and the cap.
        Return I.OrderBy(Function(x) x.ActivityRateDsc)


    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim l = Await New ActivityRateProxy().ActivityRateLookupAsync(Predicate)

        ' On failure VMLK is replaced by an empty collection, so bindings show no items instead of
        ' stale ones.
        If (Not l.Success) Then
            Me.VMLK = New ObservableCollection(Of LKActivityRateViewModel)()
        Else

            Me.VMLK = New ObservableCollection(Of LKActivityRateViewModel)()
            For Each _rateHead As LKActivityRateModel In l.ModelList
                ' Each model is wrapped in a view model that keeps a reference back to this
                ' collection.
                Me.VMLK.Add(New LKActivityRateViewModel() With {.LKActivityRateModel = _rateHead, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect on and at least one item, the entry whose description equals the filter
        ' text is made current.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then

            Await Me.SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")

        ' The server reply is returned so the caller can check Success.
        Return l
    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As System.Threading.Tasks.Task
        ' An index of -1 picks the first filtered item whose description equals LKFilter exactly,
        ' with case counting, or Nothing when none matches. Any other index picks that position in
        ' the filtered list.
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.FirstOrDefault(Function(x) x.ActivityRateDsc = LKFilter))
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If

    End Function

End Class
