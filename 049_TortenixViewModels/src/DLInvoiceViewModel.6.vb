Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Methods"
#Region "Getting Items"
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'Fill this in to check specific business rules, you can also adjust the IncludeDependantsMask here
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required this returns an empty reply and skips the lookups, hooks
        ' and fetch.
        If Not Me.UpdateRequired() Then
            Return New ServerReplyContext
        End If

        ' Lookups load only when the item has no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        'Add code to do before getting item here
        Me.BeforeGetItem()

        Dim DLInvoiceProxy As New DLInvoiceProxy()
        Dim DLInvoiceReply As ServerModelReplyContext(Of DLInvoiceModel) = Await DLInvoiceProxy.GetDLInvoiceAsync(ID, Me.IncludeDependantsMask, False)

        If DLInvoiceReply.Success Then
            ' A successful reply with no model means the invoice was not found. It becomes a
            ' failure naming the ID and returns before ItemModel is replaced, so the previous
            ' item stays loaded.
            If DLInvoiceReply.Model Is Nothing Then
                DLInvoiceReply.ResultInformation = ""
                DLInvoiceReply.Success = False
                DLInvoiceReply.ErrorContext = New ErrorContext($"DLInvoice with ID {ID} not found", "", "")
                Return DLInvoiceReply.ToServerReplyContext
            End If

            Me.ItemModel = DLInvoiceReply.Model
            Me.LoadLinkedTables()

            'Add code to do after get here
            Me.AfterGetItem()

            ' Modified is cleared after the change notification, so loading is not counted as
            ' an edit.
            Me.RaisePropertyChanged("")
            Me.Modified = False
        End If

        Return DLInvoiceReply.ToServerReplyContext
    End Function

#End Region
#Region "Saving"

    ''' <summary>
    '''     Save changes to the data proxy, note that this function can also delete records
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        'Add any other pre-save checks in here
        Dim SaveReply As ServerReplyContext = Me.OKToSave

        If SaveReply.Success Then
            'If you need async code before saving then await it here with: SaveReply = await SaveBeforeCode
            'If you are syncing the records then return a list of any records that could not be synced, to be picked up by other tables
            SaveReply = Await BeforeUpdateUserCode()

            If SaveReply.Success Then
                Dim DLInvoiceProxy As New DLInvoiceProxy

                SaveReply = Await DLInvoiceProxy.UpdateDLInvoiceAsync(ItemModel, False)

                'Allow follow-on actions
                If SaveReply.Success Then
                    'If you need async code after saving then await it here with: SaveReply = await SaveAfterCode
                    'Also if you are saving a list of records then remove any records that were successfully saved from the bigger list here
                    SaveReply = Await AfterUpdateUserCode()

                    ' Modified is cleared and the sync store updated only when every step
                    ' succeeded. The sync call's outcome does not change the returned reply.
                    If SaveReply.Success Then
                        Me.Modified = False
                        Await UpdateLKData(DLInvoiceProxy)
                    End If
                End If
            End If
        End If

        ' This holds the first failing step's reply, or the last step's reply on success.
        Return SaveReply
    End Function

#Region "Sync Helpers"
    Public Async Function UpdateLKData(DLInvoiceProxy As DLInvoiceProxy) As Task
        ' Added or modified is checked before deleted. If neither flag is set, nothing is sent
        ' to the sync store.
        If ItemModel.WasAddedOrModified Then
            Await DLInvoiceProxy.UpdateDLInvoiceToSyncAsync(True, New syncDLInvoiceModel With {.TransID = TransID, .TransNo = TransNo, .TransDate = TransDate, .Debtor = Debtor, .TransValue = TransValue, .PaidValue = PaidValue, .Status = Status, .OrderNo = OrderNo, .InvoiceHeading = InvoiceHeading, .AcademicYear = AcademicYear, .InvoiceType = InvoiceType.Value}, False)
        ElseIf ItemModel.WasDeleted Then
            Await DLInvoiceProxy.DeleteDLInvoiceToSyncAsync(True, TransID, False)
        End If
    End Function

#End Region
#End Region
#End Region

End Class
