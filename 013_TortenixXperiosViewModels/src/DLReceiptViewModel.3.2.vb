Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class DLReceiptViewModel

#Region "Remap Parent ViewModel"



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



#End Region

#Region "Construction"


#End Region

#Region "Methods"



    ''' <summary>
    ''' The server is told which record type to return by the runtime type name of the current
    ''' model. On error the current model is kept and the reply is returned for the caller to
    ''' inspect. On success the model is replaced by the server copy. Before the first load (no
    ''' model held yet) the key comes from the lookup row the ledger list built this entry from.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        If ItemModelBase Is Nothing Then Return Await GetItemAsync(Me.TransID, IncludeDependantsMask)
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
    ''' The dependants read with the receipt: its IncludeDependantsMask.
    ''' </summary>
    Private ReadOnly Property _IncludeDependents As Integer
        Get
            Return IncludeDependantsMask
        End Get
    End Property

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' A Cancel on the save-changes question stops the reload, and nothing is fetched.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        ' Lookups load only when the item has no ParentCollection.
        If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()
        Dim result = Await (New DLReceiptProxy(UseMaster, False)).GetDLReceiptModelAsync(ID)
        If result.Success Then
            ' A successful call that returns no model is reported as not found, and the
            ' current model is kept.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"DLReceipt with ID {ID} not found", "", "")
                Return result.ToServerReplyContext()
            End If
            Me.ItemModel = result.Model

            Await Me.LoadLinkedTablesAsync()
            Await Me.AfterGetItemAsync()
            ' Cleared last, so the freshly loaded item starts unmodified.
            Me.Modified = False
        End If
        Return result.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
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
















    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Return Me.AcademicYear_AcademicYearLK?.OpenProgression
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



#End Region

#Region "DLReceipt.CardTransaction(tblCardTransaction)"

    ''' <summary>
    ''' This runs only while a card transaction key is set; the loader reuses the cached lookup
    ''' while its ID matches CardTransaction.
    ''' </summary>
    Public Async Function EnsureCardTransaction_CardTransactionLKLoadedAsync() As Task

        If Not Me.CardTransaction Is Nothing Then

            'Perform lazy loading of lookups here....
            'Note we attempt to load the lookup each time this property is asked
            'for a value until it {the Lookup at this.CardTransaction ) is filled,
            'after which no further calls are made.

            Await GetCardTransaction_CardTransactionLKAsync()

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






#End Region

#End Region

#End Region

End Class
