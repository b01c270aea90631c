' Serves as a view-model collection for invoice lines, built on ContactLedgerViewModelCollection.
' It gives column header text for each line field, preferring a user-defined label and otherwise a
' language-table string with an English default. It loads lines through DLInvoiceLineProxy, either
' one record by ID or a list matching a predicate. Each server model is wrapped in a
' DLInvoiceLineViewModel created with this collection as its first argument, and that view model
' is initialised with InitialiseDataloadAsync. The filtered list hides deleted entries.
' IncrementUpdateStages raises the root view model's UpdateStages counter when any line has
' pending changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModelCollection
    Inherits ContactLedgerViewModelCollection

    ''' <summary>
    ''' Passes all three arguments straight to the base collection; IsDependancyViewModel defaults
    ''' to True when the caller omits it.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)
    End Sub


#Region "Column Labels"

    ''' <summary>
    ''' Every column label follows the same two-step lookup. A user-defined label from
    ''' UserGetLabelDsc comes first, and the result is whatever that call leaves in LabelDsc. When
    ''' it returns False, the language table is read under the same key, with the second argument as
    ''' the fallback text. For example, with no user label, this property returns the "ActivityRate"
    ''' language entry or "Activity Rate".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            ' The key passed here must match the key used in the language lookup below, so both
            ' sources stay in step for the same field.
            If Not UserGetLabelDsc("ActivityRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property CalculationDsc_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CalculationDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DeliveryCharge_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DeliveryCharge", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeAmt", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property GoodsValue_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("GoodsValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MultiDiscount", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Narrative", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Reference_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Reference", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Remission_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Remission", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("RemissionAmt", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SiblingDiscount", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SourceID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SourceID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SourceType_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SourceType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Subsidy", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyAmt", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SubsidyTransLineID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TransID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransLineID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TransLineID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TransLineNo_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TransLineNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike most labels above, the fallback text for the three VAT columns is identical to the
    ''' key, with no space inserted.
    ''' </summary>
    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATRate_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATValue_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return LabelDsc
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Adds at most one to RootViewModel.UpdateStages per call, however many lines have changes.
    ''' For example, three modified lines and one deleted line still give a single increment.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' A collection with no root has no counter to raise, so nothing happens.
        If RootViewModel Is Nothing Then Exit Sub

        ' Entries with no ItemModelBase are skipped. Deleted items are still in VmList and still
        ' count here, even though GetFilteredList hides them. The Count <> 0 test walks the whole
        ' list rather than stopping at the first match.
        If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
            RootViewModel.UpdateStages += 1
        End If
    End Sub


    ''' <summary>
    ''' These two labels skip the user-label step and come only from the language table.
    ''' </summary>
    Public ReadOnly Property Requested_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Requested_Label", "Requested Amount")
        End Get
    End Property
    Public ReadOnly Property Authorised_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Authorised_Label", "Authorised Amount")
        End Get
    End Property


    ''' <summary>
    ''' Returns a new, empty toolbar list on every call, so this collection contributes no toolbar
    ''' items and does not add any from the base class.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As System.Collections.Generic.List(Of ToolBarItem)
        Dim BaseList As New List(Of ToolBarItem)
        Return BaseList
    End Function

    ''' <summary>
    ''' Drops null entries and entries whose ObjectState is Deleted. The deleted entries are not
    ''' removed from VmList, so they remain available for saving and for IncrementUpdateStages.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of IContactLedgerViewModel)

        Return VmList.Where(Function(x) x IsNot Nothing AndAlso x.ObjectState <> ObjectStateEnum.Deleted)

    End Function


    ''' <summary>
    ''' Reads a single record from the list with the indicated ID
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of DLInvoiceLineViewModel))

        ' The proxy is built only from UseMaster here, while the list load below also passes
        ' False. The Using block disposes the proxy on both the error and the success path.
        Dim ReplyContext As New ServerObjectReplyContext(Of DLInvoiceLineViewModel)
        Using DLInvoiceLineProxy As New DLInvoiceLineProxy(Me.UseMaster)
            Dim ServerReply As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await DLInvoiceLineProxy.DLInvoiceLineLookupItemAsync(ID)
            ' On failure, the server's error context is copied into the reply, ReplyObject is left
            ' unset, and the current item is not changed.
            If Not ServerReply.Success Then
                ReplyContext.SetError(ServerReply.ErrorContext)
                Return ReplyContext
            End If
            ' The server's lookup model is wrapped twice: first in an LKDLInvoiceLineViewModel,
            ' then in a DLInvoiceLineViewModel owned by this collection.
            Dim PropertyVM As New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = ServerReply.Model}, False)
            ' Data loading is awaited before the view model is returned or made current, so
            ' callers receive it already initialised.
            Await PropertyVM.InitialiseDataloadAsync()

            ReplyContext.ReplyObject = PropertyVM
            ' The fetched line becomes the collection's current item as well as being returned in
            ' ReplyObject.
            Await SetCurrentListItemAsync(PropertyVM)
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Reads consecutive lookup records into the view model collection
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' With ClearList True (the default), the list is emptied before the server is called. A
        ' failed call then leaves the list empty, not holding its old contents. With False, the
        ' new lines are added to what is already there.
        If ClearList Then VmList.Clear()


        ' The proxy is disposed when the Using block ends, including on the early return after a
        ' failed reply.
        Using DLInvoiceLineProxy As New DLInvoiceLineProxy(Me.UseMaster, False)
            ' Predicate is forwarded unchanged to the proxy; this method does not check or parse
            ' it.
            Dim ServerReply As ServerLKModelListReplyContext(Of LKDLInvoiceLineModel) = Await DLInvoiceLineProxy.DLInvoiceLineLookupAsync(Predicate)
            ' Returning here skips RefreshCollectionList, so a failed load does not refresh the
            ' collection.
            If Not ServerReply.Success Then
                Return ServerReply.ToServerReplyContext()
            End If

            ' Lines are initialised one after another in the order the server returned them. Each
            ' InitialiseDataloadAsync finishes before the next view model is created.
            For Each Model As LKDLInvoiceLineModel In ServerReply.ModelList
                ' No reference to the new view model is kept here. The loop relies on the view
                ' model being constructed with this collection as its first argument, and on the
                ' refresh that follows.
                Await (New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = Model}, False)).InitialiseDataloadAsync()
            Next
        End Using

        ' The refresh runs once, after every line is loaded, and keeps the current record
        ' selection rather than resetting it.
        RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

        ' On success, a fresh ServerReplyContext is returned rather than the server's list reply,
        ' so callers do not receive the server's model list from this method.
        Return New ServerReplyContext
    End Function

End Class
