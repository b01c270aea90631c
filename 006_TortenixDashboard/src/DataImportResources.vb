' Imports resources from spreadsheet data, keyed either by serial number or by reference ID
' according to the useSerialNo flag given to the constructor. AddResourceImportFields declares the
' columns, and adds ResourceLocation only when the education parameters turn locations on.
' ValidateResource checks each worksheet row and remembers every key it has seen in ResourceList
' to catch repeats within the sheet. ImportResource skips rows whose key is already in the
' database or earlier in the batch. It buffers new resources, writes them every 500 rows, then
' flushes the rest.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Public Class DataImportResources
    Private m_ConnectionKey As ConnectionContext
    Private DataImportCommon As DataImportCommon
    ''' <summary>
    ''' Chooses the key: True uses serial number and False uses reference ID. It shapes the fields,
    ''' the validation checks and the duplicate lookups.
    ''' </summary>
    Private m_UseSerialNo As Boolean
    ''' <summary>
    ''' Holds keys seen by ValidateResource. Nothing in this class clears it, so it spans every row
    ''' this instance validates, and a new sheet needs a new instance.
    ''' </summary>
    Private ResourceList As New List(Of String)

    Public Sub New(ByVal ConnectionKey As ConnectionContext, ByVal useSerialNo As Boolean)
        m_ConnectionKey = ConnectionKey
        m_UseSerialNo = useSerialNo
        DataImportCommon = New DataImportCommon(m_ConnectionKey, DataImportCommon.ImportType.Resource)
    End Sub

    Public Sub AddResourceImportFields(ByVal ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))
        With importFields
            ' The SerialNo and RefID fields differ only in two flag arguments, which are swapped
            ' according to which one is the key.
            If m_UseSerialNo Then
                .Add(New DataImportField(ImportType, "tblResource", "SerialNo", "ResourceSerialNo", GetType(System.String), False, , True, 20, , True))
                .Add(New DataImportField(ImportType, "tblResource", "RefID", "ResourceRefID", GetType(System.String), False, "", False, 20))
            Else
                .Add(New DataImportField(ImportType, "tblResource", "SerialNo", "ResourceSerialNo", GetType(System.String), False, , False, 20))
                .Add(New DataImportField(ImportType, "tblResource", "RefID", "ResourceRefID", GetType(System.String), False, "", True, 20, , True))
            End If
            .Add(New DataImportField(ImportType, "tblResource", "ResourceType", "ResourceType", GetType(System.String), True, "", False, 30, , True))
            .Add(New DataImportField(ImportType, "tblResource", "PurchaseDate", "ResourcePurchaseDate", GetType(System.DateTime)))
            .Add(New DataImportField(ImportType, "tblResource", "Model", "ResourceModel", GetType(System.String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblResource", "Make", "ResourceMake", GetType(System.String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblResource", "CurrentValue", "ResourceCurrentValue", GetType(System.Decimal), False, 0))
            .Add(New DataImportField(ImportType, "tblResource", "DisposedOfReason", "ResourceDisposedOfReason", GetType(System.String), False, "", False))
            .Add(New DataImportField(ImportType, "tblResource", "DisposedOfDate", "ResourceDisposedOfDate", GetType(System.DateTime)))
            .Add(New DataImportField(ImportType, "tblResource", "Notes", "ResourceNotes", GetType(System.String), False, "", False, 0))
            .Add(New DataImportField(ImportType, "tblResource", "OriginalValue", "ResourceOriginalValue", GetType(System.Decimal), False, 0))
            .Add(New DataImportField(ImportType, "tblResource", "Supplier", "ResourceSupplier", GetType(System.String), False, "", False, 100))
            .Add(New DataImportField(ImportType, "tblResource", "OrderNo", "ResourceOrderNo", GetType(System.String), False, "", False, 100))
            .Add(New DataImportField(ImportType, "tblResource", "SuppliersInvoiceNo", "ResourceSuppliersInvoiceNo", GetType(System.String), False, "", False, 20))
            .Add(New DataImportField(ImportType, "tblResource", "InsuranceValue", "ResourceInsuranceValue", GetType(System.Decimal), False, 0, , 50))
            .Add(New DataImportField(ImportType, "tblResource", "InsuranceRef", "ResourceInsuranceRef", GetType(System.String), False, "", , 30))
            .Add(New DataImportField(ImportType, "tblResource", "Owner", "ResourceOwner", GetType(System.String), False, "", , 30))
            .Add(New DataImportField(ImportType, "tblResource", "Variation", "ResourceVariation", GetType(System.String), False, "", , 30))
            .Add(New DataImportField(ImportType, "tblResource", "DateLastTested", "ResourceDateLastTested", GetType(System.DateTime)))
            ' The location field is offered only when UseResourceLocation is set, the same setting
            ' ValidateResource checks and ImportResource reads.
            If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseResourceLocation Then
                .Add(New DataImportField(ImportType, "tblResource", "ResourceLocation", "ResourceLocation", GetType(System.String), True, "", False, 50, , True))
            End If
        End With

    End Sub

    ''' <summary>
    ''' The method does not count its own errors. It notes how many messages validationResult
    ''' already holds and calls the row valid only if that count is unchanged at the end. Cells are
    ''' found by their header's position in ValidHeaders.
    ''' </summary>
    Public Sub ValidateResource(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)
        Dim ResourceTypeHeader As Integer = 0
        Dim columnCount As Integer = 0
        Dim validationErrors As Integer = validationResult.InvalidData.Count

        For Each header In validationResult.ValidHeaders
            If m_UseSerialNo Then
                ' Counts headers whose names contain the key name or ResourceType, using
                ' case-sensitive Contains. The total is compared with GetNoOfRequiredColumns after
                ' the loop.
                If header.Value.FieldName.Contains("ResourceSerialNo") OrElse header.Value.FieldName.Contains("ResourceType") Then
                    ResourceTypeHeader += 1
                End If
                If header.Value.FieldName.ToLower = "resourceserialno" Then
                    If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Serial Number and this is required", wRow.Index + 1))
                    Else
                        ' The first occurrence of a key is recorded and passes, and each later row
                        ' with the same key gets a duplicate message. For example, key A1 on rows
                        ' 3 and 8 flags only row 8.
                        If ResourceList.Contains(wRow.Cells(columnCount).Value) Then
                            validationResult.InvalidData.Add(String.Format("ERROR - Resources with Ref ID {0} at Row {1} has a duplicate Serial No, this must be unique.", wRow.Cells(columnCount).Value, wRow.Index + 1))
                        End If
                        ResourceList.Add(wRow.Cells(columnCount).Value.ToString)
                    End If
                End If

            End If
            If Not m_UseSerialNo Then
                If header.Value.FieldName.Contains("ResourceRefID") OrElse header.Value.FieldName.Contains("ResourceType") Then
                    ResourceTypeHeader += 1
                End If
                If header.Value.FieldName.ToLower = "resourcerefid" Then
                    If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Ref ID and this is required", wRow.Index + 1))
                    Else
                        ' The same duplicate rule applies to reference IDs.
                        If ResourceList.Contains(wRow.Cells(columnCount).Value) Then
                            validationResult.InvalidData.Add(String.Format("ERROR - Resources with Ref ID {0} at Row {1} has a duplicate Ref ID, this must be unique.", wRow.Cells(columnCount).Value, wRow.Index + 1))
                        End If
                        ResourceList.Add(wRow.Cells(columnCount).Value.ToString)
                    End If
                End If

            End If
            If header.Value.FieldName.ToLower = "resourcetype" Then
                If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Resource Type and this is required", wRow.Index + 1))
                End If
            End If
            ' The location requirement is read again from the education parameters for each
            ' header.
            If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseResourceLocation Then
                If header.Value.FieldName.ToLower = "resourcelocation" Then
                    If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                        validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Resource Location and this is required", wRow.Index + 1))
                    End If
                End If
            End If


            columnCount += 1
        Next
        ' When too few key or type headers are present, the header error is added for every row
        ' validated, and it also marks that row invalid.
        If ResourceTypeHeader < DataImportCommon.GetNoOfRequiredColumns Then
            validationResult.InvalidData.Add("ERROR - column headers Resource Serial Number or Ref ID and Resource Type are Required.")
        End If
        If validationResult.InvalidData.Count = validationErrors Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If
    End Sub

    ''' <summary>
    ''' Rows are read by the column ResourceSerialNo or ResourceRefID, whichever m_UseSerialNo
    ''' selects, so that column must exist. commitCount is the next progressCount at which buffered
    ''' resources are written.
    ''' </summary>
    Public Sub ImportResource(importResult As DataImportResult, DTDataImport As DataTable, processProgressReporter As ProcessProgessReporter, validationResult As DataImportValidationResult, updateContext As UpdateContext)
        Const commitChunk As Integer = 500
        Dim progressCount As Integer = 0
        Dim commitCount As Integer = commitChunk
        Dim listResource As New List(Of Tortenix.DataObject.Models.tblResource)
        Dim resourceLookups As New List(Of Tortenix.DataObject.dtoResourceLookup)
        Dim addResource As Tortenix.DataObject.Models.tblResource
        Dim existingResource As Boolean
        Dim useResourceLocation As Boolean
        Dim DefaultResourceLocation As Guid
        Dim ResourceTypes As List(Of Tortenix.DataObject.dtoResourceTypeLookup)

        Using _ResourceType As New ResourceType(m_ConnectionKey)
            ResourceTypes = _ResourceType.ResourceTypeLookup(False)
        End Using
        useResourceLocation = ParameterEducation.tblParameterEducation(m_ConnectionKey).UseResourceLocation
        DefaultResourceLocation = New Guid
        Using _ResourceLocation As New ResourceLocation(m_ConnectionKey)
            ' When a location exists, element 0 becomes the default for every item
            ' when locations are not in use. It is read even when they are.
            Dim resourceLocations = _ResourceLocation.ResourceLocationLookup(False)
            If resourceLocations.Count > 0 Then
                DefaultResourceLocation = resourceLocations(0).ID
            End If
        End Using

        For Each row As DataRow In DTDataImport.Rows
            processProgressReporter.SetProgress("Importing Resources", progressCount, DTDataImport.Rows.Count)
            existingResource = False

            ' The database is queried with only the active key filled in and the other passed as
            ' an empty string.
            Using existingResourceCodes As New Resource(m_ConnectionKey)
                If m_UseSerialNo Then
                    addResource = existingResourceCodes.GetResourceByRefID_SerialNo(IIf(row.Item("ResourceSerialNo") Is Nothing, "", row.Item("ResourceSerialNo")), "")
                Else
                    addResource = existingResourceCodes.GetResourceByRefID_SerialNo("", IIf(row.Item("ResourceRefID") Is Nothing, "", row.Item("ResourceRefID")))
                End If
            End Using
            If Not addResource Is Nothing Then
                existingResource = True
            End If
            ' When the key is not in the database, the resources buffered but not yet written are
            ' searched, so a key repeated within the table is added once. Later repeats are
            ' dropped without a message.
            If addResource Is Nothing Then
                For Each Resource In listResource
                    If m_UseSerialNo Then
                        If Resource.SerialNo = row.Item("ResourceSerialNo") Then
                            existingResource = True
                            Exit For
                        End If
                    Else
                        If Resource.RefID = row.Item("ResourceRefID") Then
                            existingResource = True
                            Exit For
                        End If
                    End If

                Next

                ' A new resource takes its details from DataImportCommon.setResoureDetails and its
                ' type from the row. Its location is the row's value when locations are in use,
                ' otherwise the default chosen above.
                If Not existingResource Then
                    addResource = DirectCast(DataImportCommon.setResoureDetails(row), DataObject.Models.tblResource)
                    addResource.ResourceType = IIf(row.Item("ResourceType") Is Nothing, Nothing, row.Item("ResourceType"))
                    If useResourceLocation Then
                        addResource.ResourceLocation = IIf(row.Item("ResourceLocation") Is Nothing, Nothing, row.Item("ResourceLocation"))
                    Else
                        addResource.ResourceLocation = DefaultResourceLocation
                    End If
                    listResource.Add(addResource)
                End If
            Else
                ' Resources already in the database are reported as information, not errors, and
                ' are not imported.
                importResult.Information.Add(String.Format("Resource with Ref ID/Serial Number of {0} already exists in the database and has not been imported.", IIf(m_UseSerialNo, row.Item("ResourceSerialNo"), row.Item("ResourceRefID"))))
            End If
            ' progressCount counts every row, skipped or not, so a chunk is written every 500 rows
            ' read rather than every 500 new resources. At row 500, 500 >= 500 writes the buffer
            ' and moves commitCount to 1000.
            progressCount += 1
            If progressCount >= commitCount Then
                ' Looping over a ToArray copy lets each resource be removed from listResource
                ' inside the loop. Once written, a resource leaves the buffer, so a later row with
                ' its key is caught only by the database lookup above.
                For Each commitresource In listResource.ToArray
                    Using _Resource As New Resource(m_ConnectionKey)
                        _Resource.UpdateResource(updateContext, commitresource)
                        importResult.RecordsImported += 1
                        listResource.Remove(commitresource)
                    End Using
                Next
                commitCount += commitChunk
            End If
        Next
        ' Writes whatever is left after the last chunk. RecordsImported is then raised by the size
        ' of that remainder, since these are not counted one by one.
        Using _Resource As New Resource(m_ConnectionKey)
            For Each resource In listResource
                _Resource.UpdateResource(updateContext, resource)
            Next

        End Using
        importResult.RecordsImported += listResource.Count
        ' Progress is cleared once every row has been handled.
        processProgressReporter.ResetProgress()

    End Sub


End Class
