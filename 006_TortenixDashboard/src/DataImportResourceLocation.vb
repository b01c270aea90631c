' Supplies the single import field for resource locations and checks each worksheet row for a
' location description, filing the row as valid or invalid. The constructor keeps the connection
' and creates a DataImportCommon helper for the PupilOnly import type.
' createResourceLocationLookup copies a record's description into a lookup DTO, returned as
' Object.
Imports Tortenix.DataObject
Public Class DataImportResourceLocation

    Private m_ConnectionKey As ConnectionContext
    Private DataImportCommon As DataImportCommon
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        m_ConnectionKey = ConnectionKey
        DataImportCommon = New DataImportCommon(ConnectionKey, DataImportCommon.ImportType.PupilOnly)
    End Sub

    ''' <summary>
    ''' Registers the tblResourceLocation Description column under the field name
    ''' ResourceLocationDescription, which ValidateResourceLocation matches in lower case.
    ''' </summary>
    Public Sub AddResourceLocationImportFields(ByVal ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))
        With importFields
            .Add(New DataImportField(ImportType, "tblResourceLocation", "Description", "ResourceLocationDescription", GetType(System.String), False, Nothing, False, 20, , True))
        End With
    End Sub

    Function createResourceLocationLookup(tblResourceLocation As DataObject.Models.tblResourceLocation)
        Dim tblLookup As New Tortenix.DataObject.dtoResourceLocationLookup
        tblLookup.ResourceLocationDsc = tblResourceLocation.ResourceLocationDsc
        Return tblLookup
    End Function

    ''' <summary>
    ''' The header's position in ValidHeaders is used as the cell index. A missing or empty
    ''' description is reported with a one-based row number and sends the whole row to InvalidData.
    ''' </summary>
    Public Sub ValidateResourceLocation(wRow As Infragistics.Documents.Excel.WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)
        Dim ResourceLocationHeader As Integer = 0
        Dim columnCount As Integer = 0
        Dim validationErrors As Integer = 0

        For Each header In validationResult.ValidHeaders
            If header.Value.FieldName.ToLower = "resourcelocationdescription" Then
                If wRow.Cells(columnCount).Value Is Nothing OrElse wRow.Cells(columnCount).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - Resource Location at Row {0} does not have a Description and this is required", wRow.Index + 1))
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

End Class
