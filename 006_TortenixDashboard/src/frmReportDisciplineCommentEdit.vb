' Lets the user tick which report comments apply to one report discipline, then writes those ticks
' back as the discipline's comment links. Display binds the non-archived lookup list, ticks each
' row whose ID already has a link, and clears both change flags. Editing an Included cell sets
' Modified. ApplyChanges adds links or marks them deleted, then sets WasModified so the caller can
' tell a save happened. Display must run before ApplyChanges, because it sets the discipline both
' of them use.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Dashboard.Theme
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Enums

Public Class frmReportDisciplineCommentEdit
    Private m_tblReportDiscipline As tblReportDiscipline

    Public WasModified As Boolean

    Public Sub Display(ByVal tblReportDiscipline As tblReportDiscipline, ByVal dtoReportCommentLookupList As List(Of dtoReportCommentLookup))
        m_tblReportDiscipline = tblReportDiscipline

        ' Archived lookups are filtered out, so they get no row, and ApplyChanges leaves any links
        ' to archived comments untouched.
        BSReportComment.DataSource = (From O In dtoReportCommentLookupList Where O.Archive = False)

        ' A row is ticked when any existing link's ReportComment equals that row's lookup ID.
        For Each Row As UltraGridRow In dgReportComment.Rows
            If m_tblReportDiscipline.tblReportDisciplineComments.Any(Function(O) O.ReportComment = DirectCast(Row.ListObject, dtoReportCommentLookup).ID) Then
                Row.Cells("Included").Value = True
            Else
                Row.Cells("Included").Value = False
            End If
        Next

        dgReportComment.DisplayLayout.Bands(0).SortedColumns.Add("CategoryDsc", False)
        dgReportComment.DisplayLayout.Bands(0).SortedColumns.Add("CommentText", False)

        ' Cleared last, so the ticks set in code above do not count as user edits.
        WasModified = False
        Modified = False
    End Sub


    Public Overrides Sub ApplyChanges()
        ' Commits any pending cell edit, so the loop reads the latest Included values.
        dgReportComment.UpdateData()

        For Each Row As UltraGridRow In dgReportComment.Rows
            Dim ReportDisciplineComment As tblReportDisciplineComment = Nothing
            If Row.Cells("Included").Value = True Then
                ' SingleOrDefault throws if two links share this ID; a new link is added only when
                ' none exists, which keeps it to one.
                ReportDisciplineComment = (From O In m_tblReportDiscipline.tblReportDisciplineComments Where O.ReportComment = DirectCast(Row.ListObject, dtoReportCommentLookup).ID).SingleOrDefault

                If ReportDisciplineComment Is Nothing Then
                    ReportDisciplineComment = New tblReportDisciplineComment
                    ReportDisciplineComment.ReportComment = DirectCast(Row.ListObject, dtoReportCommentLookup).ID
                    m_tblReportDiscipline.tblReportDisciplineComments.Add(ReportDisciplineComment)
                End If
            Else
                ReportDisciplineComment = (From O In m_tblReportDiscipline.tblReportDisciplineComments Where O.ReportComment = DirectCast(Row.ListObject, dtoReportCommentLookup).ID).SingleOrDefault

                ' Unticked rows with a link have that link marked deleted rather than removed from
                ' the collection.
                If ReportDisciplineComment IsNot Nothing Then ReportDisciplineComment.MarkAllAsDeleted()
            End If

        Next

        WasModified = True
        Modified = False

        Me.Close()
    End Sub

    Private Sub dgReportComment_AfterCellUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgReportComment.AfterCellUpdate
        If e.Cell.Column.Key = "Included" Then Modified = True
    End Sub

End Class
