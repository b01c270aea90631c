' Exposes the read-only values, labels, formatted text and visibility flags that a view binds to
' for an invoice line, drawn from a linked invoice-line lookup, a ledger-code lookup and a pupil
' lookup. Values for the SubsidyTransLineID fields come from SubsidyTransLineID_DLInvoiceLineLK,
' fall back to Nothing or zero when that lookup is absent, and return fixed values in design mode.
' Labels and formatting first ask UserGetLabelDsc or UserGetFormattedValue and use built-in
' defaults only when those return False. The ledger-code lookup is found synchronously in a list
' and cached in a field. The pupil lookup is fetched asynchronously through PupilProxy and then
' announced through property-changed notifications.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLInvoiceLineViewModel
#Region "SubsidyTransLineID_SourceID"
    Public ReadOnly Property SubsidyTransLineID_SourceID_Visible() As Boolean
        Get
            ' A user-code override wins first. Only Default falls back to the view-mode rule, and
            ' any other enum value hides the field. In Edit mode the field shows only when a
            ' source value exists; outside Edit it always shows.
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.SubsidyTransLineID_SourceID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'if it is not edit mode then we must be in datagrid so always show
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "SubsidyTransLineID_ActivityRate"
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property SubsidyTransLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed Guid is returned, so the designer gets a value without
                ' touching the lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional yields Nothing when the linked line lookup is absent, and
                ' the Visible getter below treats that as hidden in Edit mode.
                Return Me.SubsidyTransLineID_DLInvoiceLineLK?.ActivityRate
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_ActivityRate_Label As String
        Get
            Dim strResult As String = ""
            ' UserGetLabelDsc fills strResult by reference and returns True when it supplies a
            ' label. Otherwise the language string keyed "ActivityRate" is used, with "Activity
            ' Rate" as its fallback text.
            If Me.UserGetLabelDsc("SubsidyTransLineID_ActivityRate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing here comes from a missing lookup or a missing rate, and both
                        ' hide the field in Edit mode.
                        If Me.SubsidyTransLineID_ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'if it is not edit mode then we must be in datagrid so always show
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "SubsidyTransLineID_PupilID"
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property SubsidyTransLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' As with the activity rate, a missing linked lookup gives Nothing rather than
                ' failing.
                Return Me.SubsidyTransLineID_DLInvoiceLineLK?.PupilID
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_PupilID_Label As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_PupilID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strResult
        End Get
    End Property

#End Region
#Region "SubsidyTransLineID_PaidValue"
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property SubsidyTransLineID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The If coalesces a missing lookup to 0D, so an absent link and a paid value of
                ' exactly zero give the same result.
                Return If(Me.SubsidyTransLineID_DLInvoiceLineLK?.PaidValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_PaidValue_Formatted() As String
        Get
            Dim strResult As String = ""
            If Me.UserGetFormattedValue("SubsidyTransLineID_PaidValue", strResult) = False Then
                ' "{0:c}" formats as currency in the current culture. For example, 12.5 becomes
                ' "£12.50" under en-GB.
                strResult = String.Format("{0:c}", SubsidyTransLineID_PaidValue)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_PaidValue_Label As String
        Get
            Dim strResult As String = ""
            If Me.UserGetLabelDsc("SubsidyTransLineID_PaidValue", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyTransLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Zero hides the field in Edit mode, and this includes lines whose lookup
                        ' is missing, because those also read as 0.
                        If Me.SubsidyTransLineID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'if it is not edit mode then we must be in datagrid so always show
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "SubsidyTransLineID_Reference"

#End Region
#Region "LedgerCode_LedgerCodeLK"
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    ''' <summary>
    '''  Link to the required Lookup by the LedgerCode value
    ''' </summary>
    Public Property LedgerCode_LedgerCodeLK() As LKLedgerCodeViewModel
        Get
            'if we have a parent collection the get from there
            If (Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LedgerCodeViewModel)) Then
                ' The match uses GetType Is, so only an exact LedgerCodeViewModel parent
                ' qualifies. Its own lookup is returned without checking LedgerCode or the cache.
                Return CType(ParentCollection.ParentUpdateableViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
            ElseIf (Not ParentCollection Is Nothing AndAlso ParentCollection.LedgerCodeLK Is Nothing) Then
                ' The parent collection exists but has no lookup list, so there is nothing to
                ' search.
                Return Nothing
            ElseIf (ParentCollection Is Nothing AndAlso Me.LedgerCodeLK Is Nothing) Then
                ' The line has no parent collection and no lookup list of its own.
                Return Nothing
            Else
                ' The cached item is reused while its ID still equals LedgerCode. A changed
                ' LedgerCode forces a fresh linear search.
                If ((m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode)) Then
                    ' The cache is cleared first, so a search that finds no match returns Nothing
                    ' instead of the stale item.
                    Me.m_LedgerCode_LedgerCodeLK = Nothing
                    'read the parent collection - not alwyas populated
                    If Not ParentCollection Is Nothing Then
                        ' The first item whose ID matches wins. The parent's list takes precedence
                        ' whenever a parent collection exists.
                        For Each item In ParentCollection.LedgerCodeLK
                            If (item.ID = Me.LedgerCode) Then
                                Me.m_LedgerCode_LedgerCodeLK = item
                                Exit For
                            End If
                        Next
                    Else
                        'otherwise we have to read from here - the default way
                        For Each item In LedgerCodeLK
                            If (item.ID = Me.LedgerCode) Then
                                Me.m_LedgerCode_LedgerCodeLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If

                Return m_LedgerCode_LedgerCodeLK
            End If
        End Get
        Set(value As LKLedgerCodeViewModel)
            ' Setting Nothing stores it but leaves LedgerCode unchanged. A non-null value copies
            ' its ID into LedgerCode only when the ID differs, so re-assigning the same lookup
            ' does not mark anything modified.
            Me.m_LedgerCode_LedgerCodeLK = value
            If Not (Me.m_LedgerCode_LedgerCodeLK Is Nothing) AndAlso Not (Me.LedgerCode = Me.m_LedgerCode_LedgerCodeLK.ID) Then
                Me.LedgerCode = Me.m_LedgerCode_LedgerCodeLK.ID
                ' An attached line flags its parent collection as modified; a detached line flags
                ' itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property LedgerCode_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' This returns Nothing whenever the ledger-code lookup cannot be resolved.
                Return Me.LedgerCode_LedgerCodeLK?.DisplayName
            End If
        End Get
    End Property
#End Region
#Region "LedgerCode_LedgerCodeDsc"

#End Region
#Region "LedgerCode_LedgerCodeRef"

#End Region
#Region "LedgerCode_LedgerCodeType"


#End Region
#Region "LedgerCode_Archive"
    <VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' This reads the Archive flag of the ledger-code lookup that the getter above
                ' resolves.
                Return Me.LedgerCode_LedgerCodeLK?.Archive
            End If
        End Get
    End Property

#End Region
#Region "PupilID_PupilLK"

    Private m_PupilID_PupilLK As LKPupilViewModel
    ''' <summary>
    '''  Link to the required Lookup by the PupilID value
    ''' </summary>
    Public Property PupilID_PupilLK() As LKPupilViewModel
        Get
            ' A Nothing PupilID clears the cache below, so a later PupilID always triggers a fresh
            ' load.
            If PupilID IsNot Nothing Then
                If Me.m_PupilID_PupilLK Is Nothing OrElse (Me.m_PupilID_PupilLK.ID <> Me.PupilID) Then
                    ' Fire-and-forget load. The getter returns the cached lookup at once, and that
                    ' value is Nothing or belongs to the previous pupil until the load finishes.
                    ' Callers that need the current pupil should await
                    ' EnsurePupilID_PupilLKLoadedAsync first. The line loads its own lookup (the
                    ' ledger's owner, which the first form asked, cannot set it on the line).
                    Task.Run(Async Function()
                                 ' EnsureLKLoadedAsync checks the cache again and reports its own
                                 ' read failures, so this background task needs no error handling.
                                 Await Me.EnsureLKLoadedAsync("PupilID_PupilLK", Me.PupilID)
                             End Function)
                End If
            Else
                Me.m_PupilID_PupilLK = Nothing
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            Me.m_PupilID_PupilLK = value
            ' The explicit Is Nothing test is needed because comparing a Nothing PupilID with <>
            ' yields Nothing, not True, and would skip the assignment.
            If Not (Me.m_PupilID_PupilLK Is Nothing) AndAlso ((Me.PupilID <> Me.m_PupilID_PupilLK.ID) OrElse Me.PupilID Is Nothing) Then
                Me.PupilID = Me.m_PupilID_PupilLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loads the pupil lookup only when PupilID is set and the cache is empty or holds another
    ''' pupil. Otherwise it completes without doing any work.
    ''' </summary>
    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' Both branches run the same load, one for an empty cache and one for a cache holding
        ' another pupil. With no PupilID the returned task is already complete.
        If PupilID IsNot Nothing Then
            If Me.m_PupilID_PupilLK IsNot Nothing Then
                If Me.m_PupilID_PupilLK.ID <> Me.PupilID Then
                    Await Task.Run(Async Function()
                                       Await Me.EnsureLKLoadedAsync("PupilID_PupilLK", Me.PupilID)
                                       Return Nothing
                                   End Function)
                End If
            Else
                Await Task.Run(Async Function()
                                   Await Me.EnsureLKLoadedAsync("PupilID_PupilLK", Me.PupilID)
                                   Return Nothing
                               End Function)
            End If
        End If
    End Function
    ''' <summary>
    ''' Loads the lookup LookupName of the line for ID ("PupilID_PupilLK": the pupil); a lookup
    ''' already held for ID is kept, and after a failed read the error is shown and the old one stays.
    ''' </summary>
    Public Async Function EnsureLKLoadedAsync(LookupName As String, ID As Guid?) As Task
        ' Only the pupil lookup name is handled; any other name, or a Nothing ID, returns at once.
        If ID Is Nothing OrElse LookupName <> NameOf(PupilID_PupilLK) Then Exit Function
        ' This second cache check stops repeated fire-and-forget loads from re-reading a pupil
        ' that is already held.
        If Me.m_PupilID_PupilLK IsNot Nothing AndAlso Me.m_PupilID_PupilLK.ID = ID.Value Then Exit Function
        ' UseMaster is passed through to the proxy unchanged.
        Dim Reply = Await New PupilProxy(Me.UseMaster, False).PupilLookupItemAsync(ID.Value)
        If Not Reply.Success Then
            ' On failure the error is shown and the cached lookup is left as it was.
            BaseViewModel.DisplayErrorMessage("Lookup Pupil", Reply.ErrorContext, Nothing)
            Exit Function
        End If
        ' The new lookup wraps the returned model. Both the lookup and PupilID_DisplayName are
        ' raised, because the display name reads through the lookup, and LookupPopulated then
        ' reports which lookup was filled.
        Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = Reply.Model}
        RaisePropertyChanged(NameOf(PupilID_PupilLK))
        RaisePropertyChanged(NameOf(PupilID_DisplayName))
        LookupPopulated(NameOf(PupilID_PupilLK))
    End Function
    Public ReadOnly Property PupilID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading the display name goes through the PupilID_PupilLK getter, which can
                ' start a background load and return Nothing until that load finishes.
                Return Me.PupilID_PupilLK?.DisplayName
            End If
        End Get
    End Property
#End Region
#Region "PupilID_PupilNo"

#End Region
#Region "PupilID_LastName"

#End Region
#Region "PupilID_DietaryNeeds"

#End Region
#Region "PupilID_MedicalNotes"

#End Region
#Region "PupilID_MedicalInformationXML"

#End Region

End Class
