' Supplies display state for teacher-contract fields on the pay claim view model and loads the pay
' claim from the server. The visibility getters take a per-field override from
' UserCodeCheckVisibility and otherwise show the field. The label getters fall back to a language
' string when no user label exists. GetItemAsync stores the dependants mask and returns early when
' no update is needed. Otherwise it loads lookups for a standalone model, fetches through
' TeacherPayClaimProxy, runs the linked-table and after-get steps, and clears Modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel


    Public ReadOnly Property TeacherContract_TeachingContract_Visible As Boolean
        Get
            ' Hide and Show decide the result directly. Notspecified defers to ViewMode, and every
            ' mode returns True.
            Dim vis = UserCodeCheckVisibility("TeacherContract_TeachingContract")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only when vis matches none of the three enum cases.
            Return False
        End Get
    End Property

    <VSEditor("tblTeachingContract", "ContractBasis")>
    Public ReadOnly Property TeacherContract_ContractBasis As Byte
        Get
            ' The designer gets a fixed value of 1 without needing a loaded contract.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim tmp = TeacherContract_TeacherContractLK
            ' Returning Nothing from a Byte property yields 0, so a missing contract lookup reads
            ' as 0.
            If tmp Is Nothing Then Return Nothing

            Return tmp.ContractBasis
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ContractBasis_Label As String
        Get
            Dim _label = ""
            ' When UserGetLabelDsc returns True, _label is returned as it stands after the call.
            ' Otherwise the language string is used, with the English text as default.
            If Not UserGetLabelDsc("TeacherContract_ContractBasis", _label) Then
                Return XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            End If

            Return _label
        End Get
    End Property
    Public ReadOnly Property TeacherContract_ContractBasis_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("TeacherContract_ContractBasis")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Archive_Label As String
        Get
            Dim _label = ""
            If Not UserGetLabelDsc("TeacherContract_Archive", _label) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return _label
        End Get
    End Property
    Public ReadOnly Property TeacherContract_Archive_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("TeacherContract_Archive")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    ''' <summary>
    ''' Ensure the current Item is loaded if no ID is specified. Otherwise we must assume this is an add
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of Core.ServerReplyContext)
        ' A model that is already loaded is not refetched. The caller gets a new
        ' ServerReplyContext with no server call.
        If ItemModel Is Nothing Then Return Await GetItemAsync()
        Return New ServerReplyContext
    End Function

    ''' <summary>
    '''Fetch the currently set ID item from the server
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' TeacherPayClaim supplies the ID for the overload below.
        Return Await GetItemAsync(TeacherPayClaim, IncludeDependantsMask)
    End Function
    ''' <summary>
    '''Fetch the specified ID item from the server
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored on the instance before any early return.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, ItemModel is left as it was and a new empty reply is
        ' returned.
        If Not Await (UpdateRequiredAsync()) Then Return New ServerReplyContext

        If Me.ParentCollection Is Nothing Then
            ' Items held in a ParentCollection skip loading lookups here.
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()
        Dim proxy As New DataProxy.TeacherPayClaimProxy(UseMaster)
        Dim rVal = Await proxy.GetTeacherPayClaimModelAsync(ID)
        If rVal.Success Then
            ' A successful call with no model is turned into a not-found failure. It returns
            ' before ItemModel is replaced.
            If rVal.Model Is Nothing Then
                rVal.ResultInformation = ""
                rVal.Success = False
                rVal.ErrorContext = New ErrorContext($"TeacherPayClaim with ID {ID} not found")
                Return rVal.ToServerReplyContext
            End If
            ItemModel = rVal.Model

            ' finalResult from this step and from AfterGetItemAsync is not returned. The reply
            ' reflects only the proxy call.
            Dim finalResult = Await LoadLinkedTablesAsync()

            finalResult = Await AfterGetItemAsync()

            ' Modified is cleared after the linked-table and after-get steps, so changes they make
            ' do not leave the item marked modified.
            Modified = False

        End If

        Return rVal.ToServerReplyContext
    End Function

    'Get linked properties from Fkey properties
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Returns an already completed empty reply without fetching anything.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' When an item is loaded from the server the view model will load any required linked tables.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)


        ' No linked tables are loaded, so GetItemAsync continues straight to AfterGetItemAsync.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
