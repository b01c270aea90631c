' Extends the message content template view model with read-only display properties for fields of
' a linked service type, the rules that tie template fields to Share, toolbar items, and loading
' of the item and its lookup. Each display property and each visibility rule is a separate member.
' Each visibility property asks UserCodeCheckVisibility. The override here decides Share and its
' three dependent fields and passes every other name to the base class. PropertyModified resets
' those dependents when Share is cleared and raises change notices so bound visibility is read
' again. Loading goes from GetItemAsync(ID) to the parameterless overload, which fetches the model
' through a data proxy and then loads linked tables.
Imports Tortenix.Xperios.Core

Partial Public Class MessageContentTemplateViewModel

    ''' <summary>
    ''' Shows for Show or Notspecified and hides for Hide or any other value, so unlike Area and
    ''' InvoiceFrom it stays visible when empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads Area through the ServiceType_ServiceTypeLK lookup, and the ?. operator yields Nothing
    ''' instead of throwing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            ' In design mode it returns a fixed Guid without touching the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ServiceType_ServiceTypeLK?.Area
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim result As String = ""
            ' A label from user code takes priority, and otherwise the language string keyed
            ' "Area" is used, with "Area" as its default.
            If Not UserGetLabelDsc("ServiceType_Area", result) Then
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified in view mode, an empty Area is hidden so read-only screens
                    ' omit blank fields. In any other mode the field is shown so it can be filled
                    ' in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not ServiceType_Area.HasValue Then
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

    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            ' In design mode it returns a fixed date parsed by CDate instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return ServiceType_ServiceTypeLK?.InvoiceFrom
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim result As String = ""
            ' Text from user code wins. Otherwise a value is formatted as two-digit day,
            ' abbreviated month and two-digit year in the current UI culture, and a missing value
            ' stays "".
            If Not UserGetFormattedValue("ServiceType_InvoiceFrom", result) Then
                If ServiceType_InvoiceFrom.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrom", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Uses the same rule as Area: hidden in view mode when there is no date, and
                    ' shown otherwise.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not ServiceType_InvoiceFrom.HasValue Then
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

    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' Archive has no value property here, so Notspecified simply shows it.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only Share and its three dependent fields are decided here. Every other name, including the
    ''' ServiceType_ ones above, is passed to the base class.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName

            Case NameOf(Share)

                ' Share can only be seen when the current customer model is the master database,
                ' and it is hidden everywhere else.
                Return If(XperiosViewModel.CurrentCustomerModel.IsMasterDatabase, TortenixCoreEnums.CheckVisibilityEnum.Notspecified, TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case NameOf(MessageContentType),
                 NameOf(MessageContentCategory),
                 NameOf(OverrideType)
                ' These fields follow Share and are hidden while Share is False.
                Return If(Share, TortenixCoreEnums.CheckVisibilityEnum.Notspecified, TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    ''' <summary>
    ''' Runs after a property changes. It handles side effects first and then always calls the base
    ''' for every property name.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case NameOf(Share)
                ' Turning Share off puts the three dependent fields back to fixed values, so
                ' hidden fields keep no shared settings.
                If Share = False Then
                    MessageContentType = 999999
                    MessageContentCategory = 1
                    OverrideType = 0
                End If
                ' Visibility is derived from Share through UserCodeCheckVisibility, so these
                ' notices are needed or bound controls would keep their old visibility.
                RaisePropertyChanged("MessageContentType_Visible")
                RaisePropertyChanged("MessageContentCategory_Visible")
                RaisePropertyChanged("OverrideType_Visible")
            Case NameOf(MessageContentType)
                ' The Selected properties depend on the underlying value, so bindings need a
                ' notice when it changes.
                RaisePropertyChanged("SelectedMessageContentType")
            Case NameOf(MessageContentCategory)
                RaisePropertyChanged("SelectedMessageContentCategory")

        End Select
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub


#Region "Menu ToolBars and Ribbons Support"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills the shared ToolBarItems list, and its return value is ignored. The
        ' items added here are appended after a separator.
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep1",
            .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ViewEmail",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("TestView_ToolTip", "View Email"),
                         .ButtonPath = "ViewDocument",
                         .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ViewEmail")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "TidyHTML",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("TidyHTML_ToolTip", "Tidy HTML"),
                         .ButtonPath = "TidyHTML",
                         .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("TidyHTML")})
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "ViewEmail"
                Return True
            Case "TidyHTML"
                ' Tidy HTML is offered only in edit mode, while View Email is always shown.
                Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#End Region

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID for the parameterless overload, which reads Me.ID for the fetch.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' When UpdateRequiredAsync returns False, it returns an empty reply and leaves the current
        ' item unchanged.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        ' Lookups are loaded and BeforeGetItem runs before the fetch, so they are ready when the
        ' model is assigned.
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim reply As ServerModelReplyContext(Of Models.MessageContentTemplateModel) = Await New DataProxy.MessageContentTemplateProxy(UseMaster, False).GetMessageContentTemplateModelAsync(ID)
        If reply.Success Then
            ' A successful call with no model is turned into a failure with a not-found error, so
            ' callers never get a successful reply with nothing loaded.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("MessageContentTemplate with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ItemModel = reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last, after linked tables and AfterGetItemAsync, so a freshly loaded item
            ' does not count as modified.
            Modified = False
        End If
        ' On failure the reply is passed back and ItemModel keeps its previous value.
        Return reply.ToServerReplyContext()
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup is fetched only once. Later calls return an empty reply without contacting
        ' the proxy.
        If LKViewModel Is Nothing Then
            Using proxy As New DataProxy.MessageContentTemplateProxy(UseMaster, False)
                Dim reply As ServerLKModelReplyContext(Of Models.LKMessageContentTemplateModel) = Await proxy.MessageContentTemplateLookupItemAsync(ID)
                If reply.Success Then
                    LKViewModel = New LKMessageContentTemplateViewModel() With {.LKMessageContentTemplateModel = reply.Model}
                    ' Lookups are loaded only when the lookup fetch succeeds. A failed reply is
                    ' still returned to the caller.
                    Await LoadLookupsAsync()
                End If
                Return reply
            End Using
        End If
        Return New ServerReplyContext()
    End Function

End Class
