' Adds UI-bound display properties to the tuition applicant view model: values, labels, formatted
' text and visibility flags for the linked VAT code and the transferred-from activity description,
' three start-date fields, and the status icon, colour and tooltip. Every VATCode_ value reads
' through one cached lookup item resolved by VATCode_VATCodeLK, so a missing lookup yields
' Nothing, 0 or False. Label, format and visibility getters first ask user hooks and use defaults
' only when the hook declines. Transfer status comes from scanning sibling view models in
' ParentCollection.VmList, so ParentCollection must be set before those getters run.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "Overridden properties"


#End Region

#Region "Getters and Setters"

    Public ReadOnly Property TransferedFrom_ActivityDsc_Visible As Boolean
        Get
            ' The user hook decides first: Hide and Show are final. Auto hides an empty value only
            ' in View mode and always shows the field while editing. Any other result hides it.
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string equals "", so a missing description also hides
                        ' the field in View mode.
                        If TransferedFrom_ActivityDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Resolves the VAT lookup item for the current VATCode and caches it in m_VATCode_VATCodeLK.
    ''' The cache is rebuilt only when it is empty or its ID no longer matches VATCode.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If VATCode.HasValue Then
                ' When this row's collection belongs to a VATCodeViewModel, that parent's own
                ' lookup item is returned directly and the list search is skipped.
                If ParentCollection IsNot Nothing AndAlso
                   ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                   ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(VATCodeViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VATCodeLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso VATCodeLK Is Nothing Then
                    Return Nothing
                Else
                    ' A cached item for another ID is cleared first. If the search finds nothing,
                    ' Nothing is returned rather than a stale item.
                    If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                        m_VATCode_VATCodeLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            ' The search prefers the collection's shared lookup list over the
                            ' item's own VATCodeLK. It is a linear scan that stops at the first
                            ' matching ID.
                            For Each lookupItem As LKVATCodeViewModel In ParentCollection.VATCodeLK
                                If lookupItem.ID = VATCode Then
                                    m_VATCode_VATCodeLK = lookupItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lookupItem As LKVATCodeViewModel In VATCodeLK
                                If lookupItem.ID = VATCode Then
                                    m_VATCode_VATCodeLK = lookupItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_VATCode_VATCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKVATCodeViewModel)
            ' A Nothing value only clears the cache and leaves VATCode as it is. The next get then
            ' re-resolves from VATCode.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing Then
                ' When VATCode has no value, the nullable comparison gives Nothing, which VB
                ' treats as False. The HasValue test is what makes that case assign the ID.
                If VATCode <> m_VATCode_VATCodeLK.ID OrElse Not VATCode.HasValue Then
                    VATCode = m_VATCode_VATCodeLK.ID
                    ' An attached item flags its parent collection as modified. A detached one
                    ' flags itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Falls back to Nothing when no lookup item resolves.
                Return VATCode_VATCodeLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                Return VATCode_VATCodeLK?.VATCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' Labels come from the user hook when it returns True. Otherwise the language string
            ' for the VATCode context is used.
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If VATCode_VATCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing lookup gives 0, which also hides the rate in View mode under Auto
                ' visibility.
                Return If(VATCode_VATCodeLK?.VATRate, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' The hook can supply its own text. The default is the plain Single in the current
            ' culture, e.g. 0.2 becomes "0.2".
            If Not UserGetFormattedValue("VATCode_VATRate", formattedValue) Then
                formattedValue = String.Format("{0}", VATCode_VATRate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero means "no value" here, so a genuine 0 rate is also hidden in View
                        ' mode. For example, a VAT code with rate 0 shows nothing when viewing but
                        ' shows 0 when editing.
                        If VATCode_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing lookup counts as not archived.
                Return If(VATCode_VATCodeLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto, Archive is shown in both view and edit modes. A False value is
                    ' still a meaningful answer here, unlike the empty checks above.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property



#End Region

#Region "MEMBER VARIABLES"

    ''' <summary>
    ''' Backing fields for the three date properties. They are not linked to the VAT lookup logic.
    ''' </summary>
    Private m_NewStartDate As Date
    Private m_StartDateFrom As Date
    Private m_StartDateTo As Date
#End Region


    Public Property NewStartDate As Date
        Get
            Return m_NewStartDate
        End Get
        Set(value As Date)
            ' Change notification is raised only when ChangePropertyValue reports that the stored
            ' value changed, so setting an equal date raises nothing.
            If ChangePropertyValue(m_NewStartDate, value) Then
                RaisePropertyChanged("NewStartDate")
            End If
        End Set
    End Property

    Public Property StartDateFrom As Date
        Get
            Return m_StartDateFrom
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_StartDateFrom, value) Then
                RaisePropertyChanged("StartDateFrom")
            End If
        End Set
    End Property

    Public Property StartDateTo As Date
        Get
            Return m_StartDateTo
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_StartDateTo, value) Then
                RaisePropertyChanged("StartDateTo")
            End If
        End Set
    End Property















    Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            '(A) Active,
            '(Q) waiting for Schedule
            '(C) Cancelled,
            '(M) Modification Requested,
            '(O) Offered,
            '(D) Declined,
            '(V) Validation Required,
            '(W) On Waiting List / Progressed to Waiting List


            Select Case Status
                ' An active applicant with a FinishDate shows gray, which matches the "Withdrawn"
                ' tooltip. Without a FinishDate it shows green.
                Case "A" : Return If(FinishDate Is Nothing, TortenixCoreEnums.StandardColoursEnum.Green, TortenixCoreEnums.StandardColoursEnum.Gray)
                Case "C" : Return TortenixCoreEnums.StandardColoursEnum.Gray
                Case "M" : Return TortenixCoreEnums.StandardColoursEnum.Blue
                Case "O" : Return TortenixCoreEnums.StandardColoursEnum.Yellow
                Case "D" : Return TortenixCoreEnums.StandardColoursEnum.Blue
                Case "V" : Return TortenixCoreEnums.StandardColoursEnum.Blue
                ' A waiting-list entry that was progressed from elsewhere gets a separate colour
                ' from a plain waiting-list entry.
                Case "W" : Return If(ProgressedFrom Is Nothing, TortenixCoreEnums.StandardColoursEnum.Blue, TortenixCoreEnums.StandardColoursEnum.BlueGreen1)
                ' Q (waiting for schedule) has no case of its own here and falls through to green,
                ' as does any unknown status.
                Case Else : Return TortenixCoreEnums.StandardColoursEnum.Green
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Combines two facts into one of four icon names: whether any live sibling was transferred
    ''' from this item's ActivityID, and whether this item itself has TransferedFrom set. For
    ''' example, incoming with no outgoing gives "TransferFrom", and both give "TransferToFrom".
    ''' </summary>
    Public Overrides ReadOnly Property StatusIcon As String
        Get
            '(A) Active,
            '(Q) waiting for Schedule
            '(C) Cancelled,
            '(M) Modification Requested,
            '(O) Offered,
            '(D) Declined,
            '(V) Validation Required,
            '(W) On Waiting List / Progressed to Waiting List

            If ParentCollection.VmList.Any(Function(x) (x.ItemModelBase Is Nothing OrElse Not x.ItemModelBase.IsDeleted()) AndAlso
                                                        x.IsTuitionApplicantType AndAlso
                                                        CType(x, TuitionApplicantViewModel).TransferedFrom.HasValue AndAlso
                                                        CType(x, TuitionApplicantViewModel).TransferedFrom = ActivityID) Then
                ' Another applicant came from this activity, so the icon shows an outgoing
                ' transfer. It is "TransferToFrom" when this item was itself transferred in.
                Return If(TransferedFrom Is Nothing,
                    "TransferTo",
                    "TransferToFrom")
            Else
                Return If(TransferedFrom Is Nothing,
                    "TransferNone",
                    "TransferFrom")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconToolTip As String
        Get
            Select Case Status
                Case "A"
                    'a has been transfered too from a activity
                    If ParentCollection.VmList.Any(Function(x) (x.ItemModelBase Is Nothing OrElse Not x.ItemModelBase.IsDeleted()) AndAlso
                                                            x.IsTuitionApplicantType AndAlso
                                                            CType(x, TuitionApplicantViewModel).TransferedFrom.HasValue AndAlso
                                                            CType(x, TuitionApplicantViewModel).TransferedFrom = ActivityID) Then

                        Return If(TransferedFrom Is Nothing,
                                  "Transfer to another Activity",
                          "Transfer from another Activity and then onto another")
                    Else
                        ' With no transfer in either direction, FinishDate distinguishes a
                        ' withdrawn applicant from an active one.
                        If TransferedFrom Is Nothing Then
                            If Not FinishDate Is Nothing Then
                                Return "Withdrawn"
                            Else
                                Return "Active"
                            End If
                        Else
                            Return "Transfer from another Activity"
                        End If
                    End If
                Case "C"
                    Return "Cancelled"
                Case "M"
                    Return "Modification Requested"
                Case "O"
                    Return "Offer Placed"
                Case "D"
                    Return "Offer Declined"
                Case "V"
                    Return "Validation Required"
                Case "W"
                    Return If(ProgressedFrom Is Nothing,
                              "On Waiting List",
                              "Progressed and Waiting")
                Case "Q"
                    Return "Waiting for Schedule"
                Case Else
                    ' Unrecognised statuses get an empty tooltip.
                    Return ""
            End Select
        End Get

    End Property

#Region "  Objects "


    ''' <summary>
    ''' Caches the result of the one-time search in TransferedFromTuitionApplicantViewModel. The
    ''' result may stay Nothing.
    ''' </summary>
    Private m_TransferedFromTuitionApplicantViewModel As TuitionApplicantViewModel
    ''' <summary>
    ''' Set once the search has run, so later reads return the cache without rescanning. It is never
    ''' reset in this class, so a later change to TransferedFrom does not trigger a new search.
    ''' </summary>
    Private LookedForTransferedFrom As Boolean

    ''' <summary>
    ''' Lazily finds the sibling whose ActivityID equals this item's TransferedFrom, among live
    ''' direct tuition service items in ParentCollection.VmList. Returns Nothing when TransferedFrom
    ''' is Nothing.
    ''' </summary>
    Public ReadOnly Property TransferedFromTuitionApplicantViewModel As TuitionApplicantViewModel
        Get
            If Not TransferedFrom Is Nothing AndAlso
               Not LookedForTransferedFrom Then

                ' The flag is set before the search, so the property change raised below cannot
                ' cause the search to repeat when a binding re-reads the value.
                LookedForTransferedFrom = True
                m_TransferedFromTuitionApplicantViewModel = CType(ParentCollection.VmList.Where(
                    Function(x) x.IsDirectTuitionServiceType AndAlso
                                (x.ItemModelBase Is Nothing OrElse Not x.ItemModelBase.IsDeleted()) AndAlso
                                CType(x, TuitionApplicantViewModel).ActivityID = TransferedFrom).FirstOrDefault(), TuitionApplicantViewModel)

                If m_TransferedFromTuitionApplicantViewModel Is Nothing AndAlso
                   Not ParentCollection.ActivityPlanViewModelCollection Is Nothing Then
                    ' With no match in the loaded list, the background path is taken only when an
                    ' activity plan collection exists and the list is not filtered by debtor or
                    ' pupil.
                    If Not (ParentCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByDebtor OrElse
                            ParentCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByPupil) Then

                        Task.Run(Async Function()
                                 End Function)
                    End If
                Else
                    ' Runs when a match was found, and also when nothing was found and there is no
                    ' activity plan collection. Bindings then re-read the now cached value.
                    RaisePropertyChanged("TransferedFromTuitionApplicantViewModel")
                End If
            End If
            Return m_TransferedFromTuitionApplicantViewModel
        End Get
    End Property



#End Region


End Class
