Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class DLReceiptViewModel
    Inherits ContactLedgerViewModel

#Region "Remap Parent ViewModel"

    ''' <summary>
    ''' The amount is read from the loaded item model first, and from the lookup view model only
    ''' when no item model is attached. In design mode it returns 1 so the designer has a value
    ''' to show.
    ''' </summary>
    Public Overrides Property TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return DirectCast(Me.ItemModel, DLReceiptModel).TransValue
                ElseIf Me.LKDLReceiptViewModel IsNot Nothing Then
                    Return Me.LKDLReceiptViewModel.GetValue(Of Decimal)("TransValue")
                Else
                    ' Nothing for a Decimal is 0, so with neither an item model nor a lookup
                    ' the amount reads as zero. The Auto visibility rule then hides it in View
                    ' mode.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            ' Writes only reach the item model. With just the lookup view model present, an
            ' assignment is dropped.
            If Me.ItemModel IsNot Nothing Then
                ' The prior value is taken before ChangePropertyValue so that PropertyModified
                ' can receive the value being replaced.
                Dim oldValue As Decimal = DirectCast(Me.ItemModel, DLReceiptModel).TransValue
                Dim propChanged = ChangePropertyValue(Of Decimal)(DirectCast(Me.ItemModel, DLReceiptModel) _
                                                                          .TransValue, value, "TransValue")
                If propChanged Then
                    RaisePropertyChanged("TransValue")
                    ' The formatted text is derived from TransValue, so bindings to it must be
                    ' told as well.
                    RaisePropertyChanged("TransValue_Formatted")
                End If
                ' The model and the modified flags are set whether or not the value actually
                ' differed, so assigning the same amount still marks the receipt as changed.
                CType(Me.ItemModel, ContactLedgerModel).MarkAsModified()

                ' Only an attached view model is in the parent's VmList, so only then is the
                ' collection flagged as well.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("TransValue", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransValue_Label As String
        Get
            Dim Result As String = ""

            ' A user-defined label wins. Otherwise the language string is used, with the
            ' English text as its fallback.
            If UserGetLabelDsc("TransValue", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_Visible As Boolean
        Get
            ' A user rule can force the field on or off. Auto hides a zero amount only in View
            ' mode, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TransValue = 0 Then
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

    Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
            ' An empty result means no user tooltip is defined for the field.
            Dim Result As String = UserDefinedToolTip("TransValue")

            If Result = "" Then
                Return ""
            Else
                Return Result
            End If
        End Get
    End Property

    Public ReadOnly Property LKDLReceiptViewModel() As LKDLReceiptViewModel
        Get
            ' CType returns Nothing when LKViewModel is Nothing. It throws
            ' InvalidCastException when LKViewModel holds another lookup type.
            Return CType(Me.LKViewModel, LKDLReceiptViewModel)
        End Get
    End Property

#End Region

#Region "Construction"

    ''' <summary>
    ''' The order matters. The model, the lookup view model and the flags are assigned first,
    ''' the view model is registered with the collection when attached, and InitialiseViewModel
    ''' runs last, after ItemTypeDsc is set.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ContactLedgerViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = True)
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        ' Visual Basic names are case-insensitive, so lkViewModel is the LKViewModel
        ' parameter. When the caller omits it, the field is Nothing until lookups are
        ' initialised.
        Me.LKViewModel = lkViewModel
        _Attached = Attach
        _ComplexViewModel = ComplexViewModel

        If Attach Then
            ' Attached view models join the parent's list. Edits then set
            ' ParentCollection.Modified, which relies on ParentCollection being non-Nothing.
            Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "DLReceipts"

        MyBase.InitialiseViewModel()

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' This always goes to the server. It does not check whether the item is already loaded.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        Return Await GetItemAsync()

    End Function


    ''' <summary>
    ''' The server is told which record type to return by the runtime type name of the current
    ''' model. On error the current model is kept and the reply is returned for the caller to
    ''' inspect. On success the model is replaced by the server copy.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim RequestContext As New ServerRequestContext(ItemModelBase, _IncludeDependents)

        Dim ReplyContext = Await ViewModelProxyClient.GetServerItemAsync(ItemModelBase.GetType.Name,
                                                                RequestContext)
        If ReplyContext.ErrorFound Then
            Return ReplyContext
        End If

        Me.ItemModelBase = ReplyContext.GetItem(Of DLReceiptModel)

        Return ReplyContext
    End Function

    ''' <summary>
    ''' This lookup starts with an empty LKDLReceiptModel. TransValue falls back to it when no
    ''' item model exists.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim lookupViewModel As New LKDLReceiptViewModel With {.LKDLReceiptModel = New LKDLReceiptModel}
        LKViewModel = lookupViewModel
    End Sub

    ''' <summary>
    ''' Asynchronous method to load all lookup data specific to a LKDLReceipt (if any) and to THIS DLReceipt viewmodel.
    ''' 
    ''' Note keys are loaded synchronously from within the LookupDataModels arrived from the server call. In turn,
    ''' the property "ApplyKeysToActiveModels" of the LookupDataModel will be set so that the models automatically
    ''' link to one another. 
    ''' Lookup tables applicable to this Class' viewmodel and it's CHILD viewmodel/s have had  
    ''' their models applied fully, and thus a flag triggers the models to self wire together upon completion of 
    ''' the look up load.
    ''' This saves effort when mapping keys to lookups.
    ''' </summary>
    ''' <returns>Returns FALSE in the event of an error condition deemed terminal.</returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)



        ' There are no lookups of its own to load, so this always reports success.
        Return True
    End Function

#Region "Lookup Data Properties"

#Region "DLReceipt.AcademicYear(tblAcademicYear)"

    'This property is auto generated in its gettable form. You may edit the set accessor to custom define keys relationships
    'ensuring that if you DO MODIFY the set accessor the contained sub code MUST be maintained as is for EACH of the RaisePropertyChangeds
    '(Note the property's code is contained within an NPP Code tag  London UK time 1137 on 01/01/2000) 

    Private WithEvents m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If Me.AcademicYear IsNot Nothing Then

                ' The test is an exact type match, so a subclass of AcademicYearViewModel as
                ' parent falls through to the collection and local lists. When it does match,
                ' the parent's own lookup is returned without comparing its ID to
                ' AcademicYear.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                    CType(Me.ParentCollection.ParentUpdateableViewModel, Object).GetType Is GetType(AcademicYearViewModel) Then
                    Return CType(Me.ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel()
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.AcademicYearLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.AcademicYearLK Is Nothing Then
                    Return Nothing
                End If

                ' The cached entry is reused while its ID still equals the key. The linear
                ' scan only runs when the key changes or nothing is cached yet.
                If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> Me.AcademicYear.Value Then
                    If Me.ParentCollection IsNot Nothing Then
                        For Each item As LKAcademicYearViewModel In Me.ParentCollection.AcademicYearLK
                            If item.ID = Me.AcademicYear.Value Then
                                m_AcademicYear_AcademicYearLK = item
                                Return m_AcademicYear_AcademicYearLK
                            End If
                        Next
                    Else
                        For Each item As LKAcademicYearViewModel In Me.AcademicYearLK
                            If item.ID = Me.AcademicYear.Value Then
                                m_AcademicYear_AcademicYearLK = item
                                Return m_AcademicYear_AcademicYearLK
                            End If
                        Next
                    End If
                Else
                    Return m_AcademicYear_AcademicYearLK
                End If

                Return m_AcademicYear_AcademicYearLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKAcademicYearViewModel)
            ' The new entry is stored even when it is Nothing, but only a non-Nothing entry
            ' writes its ID back to AcademicYear. Setting Nothing leaves the key unchanged.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ' When AcademicYear is Nothing, the `<>` comparison gives Nothing rather than
                ' True, so the explicit Is Nothing test is what makes the first assignment of
                ' a key happen.
                If Me.AcademicYear <> m_AcademicYear_AcademicYearLK.ID OrElse
                        Me.AcademicYear Is Nothing Then
                    Me.AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' An attached view model flags only its collection here, and a detached
                    ' one flags only itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' This gives Nothing when no academic year entry resolves for the current key.
                Return Me.AcademicYear_AcademicYearLK?.DisplayName
            End If
        End Get
    End Property

    'This is for the default simple look up viewmodel, based on the default display field coded in the control
    '(Hidden field ID) of the lookup.
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Visual Basic string compared with "" is also equal when it is
                        ' Nothing. So when no academic year resolves, the description is
                        ' hidden in View mode.
                        If Me.AcademicYear_AcademicYearDsc = "" Then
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

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYear_AcademicYearNo", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing an Integer with Nothing compares with 0, so a year number
                        ' of 0 is hidden in View mode.
                        If Me.AcademicYear_AcademicYearNo = Nothing Then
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

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim Result As String = ""

            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", Result) Then
                Return Result
            Else
                ' Without a user format, the date shows as a two-digit day, an abbreviated
                ' month name and a two-digit year. The month name comes from the UI culture,
                ' not the formatting culture.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
                                     Me.AcademicYear_DefaultFirstSession)
            End If
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a DateTime with Nothing compares with DateTime.MinValue,
                        ' so an unset date is hidden in View mode.
                        If Me.AcademicYear_DefaultFirstSession = Nothing Then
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

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYear_DefaultSessions", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto this field shows in both modes, so a value of 0 or False is
                    ' still displayed.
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

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYear_OpenSchedule", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If

        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenPupilProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYear_OpenPupilProgression", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return Me.AcademicYear_AcademicYearLK?.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("AcademicYear_Archive", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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

#Region "DLReceipt.CardTransaction(tblCardTransaction)"

    ''' <summary>
    ''' This runs only while a card transaction key is set. After the lookup data arrives,
    ''' CheckChangeTriggers runs so that properties depending on the card transaction
    ''' re-evaluate.
    ''' </summary>
    Public Async Function EnsureCardTransaction_CardTransactionLKLoadedAsync() As Task

        If Not Me.CardTransaction Is Nothing Then

            'Perform lazy loading of lookups here....
            'Note we attempt to load the lookup each time this property is asked
            'for a value until it {the Lookup at this.CardTransaction ) is filled,
            'after which no further calls are made.

            Await Task.Run(Async Function()
                               Await CardTransactionViewModel.GetLookupData(Me, Result, New LookupServerRequestContext(Me.AcademicYear, m_CardTransaction_CardTransactionLK.AcademicYear, TortenixXperiosApp))
                               Await CheckChangeTriggers()
                           End Function
                           )

        End If

    End Function

    'This property is auto generated in its gettable form. You may edit the set accessor to custom define keys relationships
    'ensuring that if you DO MODIFY the set accessor the contained sub code MUST be maintained as is for EACH of the RaisePropertyChangeds
    '(Note the property's code is contained within an NPP Code tag  London UK time 1137 on 01/01/2000) 

    Public WithEvents m_CardTransaction_CardTransactionLK As LKCardTransactionViewModel
    Public Property CardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            If Me.CardTransaction IsNot Nothing Then

                'Perform lazy loading of lookups here....
                'Note we attempt to load the lookup each time this property is asked
                'for a value until it {the Lookup at this.CardTransaction ) is filled,
                'after which no further calls are made.
                If m_CardTransaction_CardTransactionLK Is Nothing OrElse
                        m_CardTransaction_CardTransactionLK.ID <> Me.CardTransaction.Value Then
                    ' The getter never waits for the load. It starts it on the thread pool and
                    ' at once returns whatever is cached, which may be Nothing or an entry for
                    ' an earlier key. The fresh entry shows up on a later read, once the load
                    ' has filled the field.
                    Call Task.Run(Async Function()
                                      Await EnsureCardTransaction_CardTransactionLKLoadedAsync()
                                  End Function)
                End If
            Else
                ' Clearing the cache when the key is removed makes every CardTransaction_
                ' display property read empty, instead of showing the previous transaction.
                m_CardTransaction_CardTransactionLK = Nothing
            End If
            Return m_CardTransaction_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            m_CardTransaction_CardTransactionLK = value
            If m_CardTransaction_CardTransactionLK IsNot Nothing Then
                ' Same rule as for AcademicYear: a Nothing key makes `<>` yield Nothing, so
                ' the Is Nothing test ensures the first assignment sets the key.
                If Me.CardTransaction <> m_CardTransaction_CardTransactionLK.ID OrElse
                        Me.CardTransaction Is Nothing Then
                    Me.CardTransaction = m_CardTransaction_CardTransactionLK.ID
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CardTransaction_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading this starts the card transaction lookup load when the key has
                ' changed, so it can be Nothing until that load finishes.
                Return Me.CardTransaction_CardTransactionLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property CardTransaction_TransDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Me.CardTransaction_CardTransactionLK?.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Formatted As String
        Get
            Dim Result As String = ""

            If UserGetFormattedValue("CardTransaction_TransDate", Result) Then
                Return Result
            Else
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
                                     Me.CardTransaction_TransDate)
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransDate_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("CardTransaction_TransDate", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CardTransaction_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset transaction date equals DateTime.MinValue and is hidden in
                        ' View mode.
                        If Me.CardTransaction_TransDate = Nothing Then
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

    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property CardTransaction_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.CardTransaction_CardTransactionLK?.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Formatted As String
        Get
            Dim Result As String = ""

            If UserGetFormattedValue("CardTransaction_TransValue", Result) Then
                Return Result
            Else
                ' With no provider given, "c" uses the current culture, unlike the dates,
                ' which use the UI culture. For example, 12.5 shows as "£12.50" under en-GB.
                Return String.Format("{0:c}",
                                     Me.CardTransaction_TransValue)
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransValue_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("CardTransaction_TransValue", Result) Then
                Return Result
            Else
                Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
