' Imports a three-level hierarchy of resource categories, groups and types from spreadsheet data.
' AddResourceTypeImportFields declares the columns, and ValidateResourceType requires a
' description at every level. ImportResourceType caches all existing records, then for each row
' finds or creates the category, then the group, then the type. The order matters because a new
' group takes its category ID from the row's category, and a new type takes its group ID from the
' row's group. Records created for one row join the caches, so later rows with the same
' descriptions reuse them.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Public Class DataImportResourceType
    Private m_ConnectionKey As ConnectionContext
    Private DataImportCommon As DataImportCommon
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        m_ConnectionKey = ConnectionKey
        DataImportCommon = New DataImportCommon(ConnectionKey, DataImportCommon.ImportType.PupilOnly)
    End Sub

    ''' <summary>
    ''' Declares five fields across three tables. The field names given here, such as
    ''' ResourceCategoryDescription, are the ones ValidateResourceType and ImportResourceType look
    ''' up.
    ''' </summary>
    Public Sub AddResourceTypeImportFields(ByVal ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))
        With importFields
            .Add(New DataImportField(ImportType, "tblResourceCategory", "Description", "ResourceCategoryDescription", GetType(System.String), False, Nothing, False, 30, , True))
            .Add(New DataImportField(ImportType, "tblResourceCategory", "Type", "ResourceCategoryType", GetType(System.String), False, "", False, 1, , True, True))
            .Add(New DataImportField(ImportType, "tblResourceGroup", "Description", "ResourceGroupDescription", GetType(System.String), False, Nothing, False, 30, , True))
            .Add(New DataImportField(ImportType, "tblResourceGroup", "Accsessories", "ResourceGroupAccessories", GetType(System.String), False, "", False, 255))
            .Add(New DataImportField(ImportType, "tblResourceType", "Description", "ResourceTypeDescription", GetType(System.String), False, Nothing, False, 30, , True))
        End With
    End Sub

    ''' <summary>
    ''' Copies description and type into a new lookup DTO, returned as Object because no return type
    ''' is declared.
    ''' </summary>
    Function createResourceCategoryLookup(tblResourceCategory As DataObject.Models.tblResourceCategory)
        Dim tblLookup As New Tortenix.DataObject.dtoResourceCategoryLookup
        tblLookup.ResourceCategoryDsc = tblResourceCategory.ResourceCategoryDsc
        tblLookup.ResourceCategoryType = tblResourceCategory.ResourceCategoryType
        Return tblLookup
    End Function

    ''' <summary>
    ''' Only the group description and its category ID are copied; the category description,
    ''' category type and ledger code are filled with blank defaults.
    ''' </summary>
    Function createResourceGroupLookup(tblResourceGroup As DataObject.Models.tblResourceGroup)
        Dim tblLookup As New Tortenix.DataObject.dtoResourceGroupLookup
        tblLookup.ResourceGroupDsc = tblResourceGroup.ResourceGroupDsc
        tblLookup.ResourceCategoryDsc = ""
        tblLookup.ResourceCategory = tblResourceGroup.ResourceCategory
        tblLookup.LedgerCodeID = New Guid
        tblLookup.ResourceCategoryType = ""
        Return tblLookup
    End Function

    ''' <summary>
    ''' Carries just the type description and its group ID, with the other descriptive members set
    ''' to empty strings.
    ''' </summary>
    Function createResourcetypeLookup(tblResourceType As DataObject.Models.tblResourceType)
        Dim tblLookup As New Tortenix.DataObject.dtoResourceTypeLookup
        tblLookup.ResourceTypeDsc = tblResourceType.ResourceTypeDsc
        tblLookup.ResourceGroupDsc = ""
        tblLookup.ResourceCategoryDsc = ""
        tblLookup.ResourceCategoryType = ""
        tblLookup.ResourceGroup = tblResourceType.ResourceGroup
        Return tblLookup
    End Function

    ''' <summary>
    ''' Each of the three description cells is found by its header's position in ValidHeaders. Any
    ''' that is missing or empty adds a message with the one-based row number and makes the whole
    ''' row invalid. A sheet lacking one of those headers skips that check.
    ''' </summary>
    Public Sub ValidateResourceType(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)
        Dim columnCount As Integer = 0
        Dim validationErrors As Integer = 0
        For Each header In validationResult.ValidHeaders
            If header.Value.FieldName.ToLower = "resourcetypedescription" Then
                If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Resource Type and this is required", wRow.Index + 1))
                    validationErrors += 1
                End If
            End If
            If header.Value.FieldName.ToLower = "resourcegroupdescription" Then
                If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Resource Group and this is required", wRow.Index + 1))
                    validationErrors += 1
                End If
            End If
            If header.Value.FieldName.ToLower = "resourcecategorydescription" Then
                If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Resource at Row {0} does not have a Resource Category and this is required", wRow.Index + 1))
                    validationErrors += 1
                End If
            End If
            columnCount += 1
        Next
        If validationErrors = 0 Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If
    End Sub

    ''' <summary>
    ''' DTDataImport needs ResourceCategoryDescription, ResourceGroupDescription and
    ''' ResourceTypeDescription columns. Every new record is written through updateContext as soon
    ''' as it is built.
    ''' </summary>
    Public Sub ImportResourceType(DTDataImport As DataTable, processProgressReporter As CoreV4.ProcessProgessReporter, importResult As DataImportResult, validationResult As DataImportValidationResult, updateContext As UpdateContext)
        Dim Resourcecategories As New List(Of Tortenix.DataObject.Models.tblResourceCategory)
        Using _ResourceCategory As New ResourceCategory(m_ConnectionKey)
            For Each ResourceCategoryDsc In _ResourceCategory.ResourceCategorylookup(False, False)
                Resourcecategories.Add(_ResourceCategory.GetResourceCategory(ResourceCategoryDsc.ID, False))
            Next
        End Using
        Dim ResourceGroups As New List(Of tblResourceGroup)
        ' Groups are fetched per cached category and types per cached group, so the caches hold
        ' only records reachable from the category lookup.
        Using _ResourceGroup As New ResourceGroup(m_ConnectionKey)
            For Each Resourcecategory In Resourcecategories
                For Each resourcegroupdsc In _ResourceGroup.ResourceGrouplookup(False, Resourcecategory.ResourceCategory)
                    ResourceGroups.Add(_ResourceGroup.GetResourceGroup(resourcegroupdsc.ID))
                Next
            Next
        End Using
        Dim ResourceTypes As New List(Of tblResourceType)
        Using _Resourcetype As New ResourceType(m_ConnectionKey)
            For Each ResourceGroup In ResourceGroups
                For Each resourceType In _Resourcetype.ResourceTypeLookup(False, ResourceGroup.ResourceGroup)
                    ResourceTypes.Add(_Resourcetype.GetResourceType(resourceType.ID))
                Next
            Next
        End Using
        ' The count is reported before it is incremented, so the first row shows 0 of N.
        Dim progressCount As Integer = 0
        For Each row As DataRow In DTDataImport.Rows
            processProgressReporter.SetProgress("Importing Resource Categories", progressCount, DTDataImport.Rows.Count)
            progressCount += 1
            Dim newResourceCategory As New tblResourceCategory
            Dim ResourcecategoryExists As Boolean = False
            Dim newResourceGroup As New tblResourceGroup
            Dim ResourceGroupExists As Boolean = False
            Dim newResourceType As New tblResourceType
            Dim ResourceTypeExists As Boolean = False
            ' Matching is by description alone with no early exit, so the last cached category
            ' with that description is used.
            For Each existingresourcecategory In Resourcecategories
                If existingresourcecategory.ResourceCategoryDsc = row.Item("ResourceCategoryDescription") Then
                    newResourceCategory = existingresourcecategory
                    ResourcecategoryExists = True
                End If
            Next
            If Not ResourcecategoryExists Then
                ' A new category is built from the row by DataImportCommon and cached before it is
                ' saved.
                newResourceCategory = DirectCast(DataImportCommon.setResoureCategory(row), tblResourceCategory)
                Resourcecategories.Add(newResourceCategory)
                Using _ResourceCategory As New ResourceCategory(m_ConnectionKey)
                    _ResourceCategory.UpdateResourceCategory(updateContext, newResourceCategory)
                End Using
            End If
            ' Groups are matched by description across all categories, so a row reuses an existing
            ' group of that name even when it sits under a different category from the row's.
            For Each existingresourceGroup In ResourceGroups
                If existingresourceGroup.ResourceGroupDsc = row.Item("ResourceGroupDescription") Then
                    newResourceGroup = existingresourceGroup
                    ResourceGroupExists = True
                End If
            Next
            If Not ResourceGroupExists Then
                newResourceGroup = DirectCast(DataImportCommon.setResoureGroup(row), tblResourceGroup)
                ' A new group gets element 0 of the VAT code, ledger code and department lookups.
                ' If any lookup is empty, indexing element 0 throws and the import stops at this
                ' row.
                Using _VATCode As New VATCode(m_ConnectionKey)
                    newResourceGroup.VATCode = _VATCode.VatCodeLookup(False, "")(0).ID
                End Using
                Using _LedgerCode As New LedgerCode(m_ConnectionKey)
                    newResourceGroup.LedgerCodeID = _LedgerCode.LedgerCodeLookup(False)(0).ID
                End Using
                Using _Department As New Department(m_ConnectionKey)
                    newResourceGroup.Department = _Department.DepartmentLookup(False)(0).ID
                End Using
                ' The category link comes from this row's category, found or created above, which
                ' is why categories are handled first.
                newResourceGroup.ResourceCategory = newResourceCategory.ResourceCategory

                ResourceGroups.Add(newResourceGroup)

                Using _ResourceGroup As New ResourceGroup(m_ConnectionKey)
                    _ResourceGroup.UpdateResourceGroup(updateContext, newResourceGroup)
                End Using
            End If
            ' Types are likewise matched by description alone, across all groups.
            For Each existingResourceType In ResourceTypes
                If existingResourceType.ResourceTypeDsc = row.Item("ResourceTypeDescription") Then
                    newResourceType = existingResourceType
                    ResourceTypeExists = True
                End If
            Next
            If Not ResourceTypeExists Then
                newResourceType = DirectCast(DataImportCommon.setResourceType(row), tblResourceType)
                ' The new type is tied to this row's group, found or created above.
                newResourceType.ResourceGroup = newResourceGroup.ResourceGroup
                ResourceTypes.Add(newResourceType)
                Using _ResourceType As New ResourceType(m_ConnectionKey)
                    _ResourceType.UpdateResourceType(updateContext, newResourceType)
                End Using
            End If

        Next

    End Sub

End Class
