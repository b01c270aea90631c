' Exposes display metadata for fields of the linked invoice record (created by, tags, exported
' date) and loads and saves the journal item. Each label is taken from a user label override when
' one exists and otherwise from the language table. Each visibility flag follows the user
' visibility rule first and falls back to the current ViewMode. Tag and date values are read from
' InvoiceTransID_DLInvoiceLK. Saving goes through DLJournalProxy, wrapped in overridable before
' and after hooks.
#Region " Imports "

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Public Partial Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region " InvoiceTransID_CreatedBy "

    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim str As String = ""
            ' When UserGetLabelDsc reports no override, the language string keyed "CreatedBy" is
            ' used, with "Created By" as its default text.
            If UserGetLabelDsc("InvoiceTransID_CreatedBy", str) = False Then
                str = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True in every view mode.
            ' Any other enum value gives False.
            Select Case UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeConstants.Edit : Return True
                        Case ViewModeConstants.Search : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " InvoiceTransID_Tags "

    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            ' Design mode returns placeholder text so the property can show a sample value.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Dim _LK = InvoiceTransID_DLInvoiceLK
            ' Without a linked invoice record the value is Nothing rather than an empty string.
            If _LK Is Nothing Then Return Nothing Else Return _LK.Tags
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("InvoiceTransID_Tags", str) = False Then
                str = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Edit mode, tags are hidden when empty. In VB, comparing a Nothing
                        ' string with "" is True, so a missing invoice record or null tags also
                        ' hide the field.
                        Case ViewModeConstants.Edit : If InvoiceTransID_Tags = "" Then Return False Else Return True
                        Case ViewModeConstants.Search : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " InvoiceTransID_ExportedDate "

    ''' <summary> Gets the exported date from the Invoice Module Form </summary>
    <VSEditor("tblDLInvoice", "ExportedDate")>
    Public ReadOnly Property InvoiceTransID_ExportedDate As Date?
        Get
            ' Design mode gets a fixed placeholder date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim _LK = InvoiceTransID_DLInvoiceLK
            If _LK Is Nothing Then Return Nothing Else Return _LK.ExportedDate
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ExportedDate_Formatted As String
        Get
            Dim str As String = ""
            ' A user formatter takes priority. Otherwise the date is written in the current UI
            ' culture as a two-digit day, abbreviated month name and two-digit year. With no date
            ' the result stays an empty string.
            If UserGetFormattedValue("InvoiceTransID_ExportedDate", str) = False Then
                If InvoiceTransID_ExportedDate.HasValue = True Then
                    str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_ExportedDate)
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ExportedDate_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("InvoiceTransID_ExportedDate", str) = False Then
                str = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ExportedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_ExportedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Edit mode the field is hidden until an exported date exists. Search
                        ' mode and other modes always show it.
                        Case ViewModeConstants.Edit : If InvoiceTransID_ExportedDate.HasValue = False Then Return False Else Return True
                        Case ViewModeConstants.Search : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Load "

    ''' <summary>
    ''' The ledger base class loads its item through this override, which delegates to
    ''' EnsureItemLoadedAsync.
    ''' </summary>
    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await EnsureItemLoadedAsync()
    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The server is called only while ItemModel is Nothing, requesting item 0. A loaded item
        ' yields a new ServerReplyContext without a server call.
        If ItemModel Is Nothing Then Return Await GetItemAsync(0)
        Return New ServerReplyContext()
    End Function

#End Region

#Region " Lookups "


#End Region

#Region " Update Item Proxy "

    ''' <summary>
    ''' This default hook and AfterUpdateUserCodeAsync return a new context. UpdateItemAsync checks
    ''' Success after each hook, so an override can stop the save by returning an unsuccessful
    ''' result.
    ''' </summary>
    Public Overridable Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overridable Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' The steps run in order: before hook, proxy update of ItemModel, after hook, then clearing
    ''' Modified and refreshing lookup data. The first unsuccessful result ends the chain and is
    ''' returned. Modified then stays set, so the item is not treated as saved.
    ''' </summary>
    Public Async Function UpdateItemAsync() As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If result.Success Then
            Dim proxy As New DLJournalProxy(UseMaster, False)
            result = Await proxy.UpdateDLJournalModelAsync(ItemModel)
            If result.Success Then
                result = Await AfterUpdateUserCodeAsync()
                If result.Success Then
                    Modified = False
                    ' The same proxy instance that performed the update is reused to refresh the
                    ' lookup data.
                    Await UpdateLKDataAsync(proxy)
                End If
            End If
        End If
        Return result
    End Function

#End Region

End Class
