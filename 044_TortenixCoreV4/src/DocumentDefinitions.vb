' Loads document records of the chosen types through DocumentManager into the binding source
' behind the dgDocuments grid. Callers can then read the grid's active record or activate a row by
' name. Display must run first, because SelectedDocument and Activate only see the rows it bound.
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinGrid

Public Class DocumentDefinitions
    Enum enumFilterType
        All = -1
        ReportDefinitions = 0
        QueryDefinitions = 1
        LetterDefinitions = 2
        LabelDefinitions = 3
        WordDocuments = 4
        InsightWorkspaces = 5
        LetterDefinitionTemplates = 6
        FormDefinitions = 7
        FormDefinitionsTemplate = 8
        ' Names the Insight wizards (046) use: the report wizard lists reports, the letter wizard letters.
        None = ReportDefinitions
        ''' <summary>
        ''' The aliases share their targets' values. Reports is 2, the same as LetterDefinitions, so
        ''' Display(Reports) loads letter definitions, while None is 0 and loads report definitions.
        ''' </summary>
        Reports = LetterDefinitions
        LABEL = LabelDefinitions
        Templates = LetterDefinitionTemplates
        Forms = FormDefinitions
    End Enum

    Private m_tblDocuments As List(Of tblDocument)

    Public Sub Display(DocumentType As enumFilterType)
        Using DM As New DocumentManager(Common.ConnectionKey)
            ' All requests types 0 through 6 only, so FormDefinitions (7) and
            ' FormDefinitionsTemplate (8) are not loaded by it.
            If DocumentType = enumFilterType.All Then
                Dim arr() As Integer = {0, 1, 2, 3, 4, 5, 6}
                m_tblDocuments = DM.GetDocuments(arr)
            Else
                Dim arr() As Integer = {DocumentType}
                m_tblDocuments = DM.GetDocuments(arr)
            End If
        End Using

        ' Each Display call replaces the bound list, which stays in use after the DocumentManager
        ' is disposed.
        bsDocument.DataSource = m_tblDocuments
    End Sub

    Public Function SelectedDocument() As tblDocument
        If dgDocuments.ActiveRow IsNot Nothing Then
            ' ListObject is the tblDocument behind the row. With no active row the function
            ' returns Nothing.
            Return dgDocuments.ActiveRow.ListObject
        End If
        Return Nothing
    End Function

    Public Sub Activate(DefinitionName As String)

        Dim enumRow As RowEnumerator
        enumRow = dgDocuments.Rows.GetEnumerator()

        While enumRow.MoveNext()
            Dim dgRow As UltraGridRow
            dgRow = enumRow.Current

            Dim objDefinition As tblDocument
            objDefinition = dgRow.ListObject

            ' The first row whose DocumentName equals the argument is activated. If none matches,
            ' the active row is left as it was.
            If objDefinition.DocumentName = DefinitionName Then
                dgRow.Activate()
                Exit Sub
            End If
        End While

    End Sub

End Class
