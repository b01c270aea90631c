' Builds the study screen's toolbar, decides which of its buttons show on each tab, and loads one
' study record with its study items through a StudyProxy. Button visibility falls through layers:
' the base class answers first, then this class answers for the study-item buttons, then on tab 1
' in edit mode the member and ledger collections answer. Loading stores the ID and dependants
' mask, checks UpdateRequiredAsync, loads lookups, clears the lists, fetches the model and then
' expands dependants. The lookup item is fetched only while LKViewModel is Nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor

Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' The base call fills ToolBarItems first, so the separator and study-item buttons come after
    ''' the base buttons, and the member and ledger toolbars are merged in after those.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddStudyItem", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddStudyItem", "Add Study Item"), .ButtonPath = "ItemAdd", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddStudyItem")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RemoveStudyItem", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveStudyItem", "Remove Study Item"), .ButtonPath = "ItemDelete", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveStudyItem")})
        MergeToolbars(ToolBarItems, StudyMemberViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.StudyMember, True))
        MergeToolbars(ToolBarItems, ContactLedgerViewModelCollection.DefineMenuToolBar)
        Return ToolBarItems

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Edit and Add record are hidden on tabs 1 and 3 whatever the base class would answer.
        If (ToolBarItemKey = "EditRecord" Or ToolBarItemKey = "AddRecord") AndAlso (Me.SelectedTabIndex = 1 Or SelectedTabIndex = 3) Then
            Return False
        End If
        ' Nothing from the base means it has no rule for this key, so the keys below get a chance
        ' to decide.
        Dim showTool As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        If showTool Is Nothing Then
            Select Case ToolBarItemKey
                Case "AddStudyItem"
                    showTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso SelectedTabIndex = 0
                Case "RemoveStudyItem"
                    ' Remove also needs a selected study item, so an empty list hides the button.
                    showTool = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso SelectedTabIndex = 0 AndAlso StudyItemViewModelCollection.CurrentListViewModel IsNot Nothing
            End Select
        End If
        ' Only a key still undecided in edit mode reaches the sub-collections, and only on tab 1,
        ' where members are asked before the ledger; any other case returns Nothing.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso showTool Is Nothing Then
            Select Case SelectedTabIndex
                Case 1
                    showTool = StudyMemberViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    If showTool Is Nothing Then showTool = ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)
            End Select
        End If

        Return showTool

    End Function

    Private Sub CalculateStatistics()

    End Sub

#Region " Interface "

#Region " ModuleViewModelBase Implementation "

#End Region

#Region " AvailabilityRecordModelBase Implementation"

#End Region

#End Region

#Region " Action Overrides "

    ''' <summary>
    ''' The ID is stored first because the other overload reads Me.ID when calling the proxy.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before UpdateRequiredAsync and LoadLinkedTablesAsync, which read the mask.
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Load the model
        If Await UpdateRequiredAsync() Then
            'Ensure lookup availability
            Me.LookupsLoaded = Await LoadLookupsAsync()

            'Clear the current lists
            BeforeGetItem()

            'Get from standard proxy
            Using ap = New StudyProxy(UseMaster, False)
                Dim result = Await ap.GetStudyModelAsync(ID, Me.IncludeDependantsMask)

                With result
                    If .Success Then
                        'Assign the model
                        If .Model Is Nothing Then
                            ' A successful reply with no model becomes a failed reply with a
                            ' not-found error, and dependants are never loaded.
                            .ResultInformation = ""
                            .Success = False
                            .ErrorContext = New ErrorContext($"Study with ID {ID} not found", "", "")
                            Return .ToServerReplyContext
                        Else
                            ItemModel = .Model
                            'Load dependants
                            Await LoadLinkedTablesAsync()
                            Await AfterGetItemAsync()

                            ' Cleared last, after the dependants and AfterGetItemAsync have run,
                            ' so the freshly loaded record starts unmodified.
                            Modified = False
                        End If
                    End If
                    Return .ToServerReplyContext
                End With

            End Using

        End If
        ' When no update is needed the proxy is never called and an empty reply is returned.
        Return New ServerReplyContext

    End Function

#End Region

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' An existing LKViewModel short-circuits the call; after a failed fetch it stays Nothing,
        ' so the next call fetches again.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using ap = New StudyProxy(UseMaster, False)
            Dim LookupReply = Await ap.StudyLookupItemAsync(ID)
            With LookupReply
                If .Success Then
                    LKViewModel = New LKStudyViewModel With {.LKStudyModel = LookupReply.Model}
                    Await LoadLookupsAsync()
                End If

                Return .ToServerReplyContext

            End With
        End Using

    End Function

#Region " Dependant Model Expansion "

    ''' <summary>
    ''' Passes ItemModel dependants to associated SubViewModels
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Bit 1 of the mask selects study items: mask 3 gives 3 And 1 = 1 and loads them, while
        ' mask 2 gives 0 and skips them.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await StudyItemViewModelCollection.LoadDependantListAsync(ItemModel.StudyItemModels)
            StudyItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentListFromItems)
        End If

        ' The reply is always an empty ServerReplyContext, whatever the loading above did.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region

#Region " Process Commands "

#End Region

End Class
