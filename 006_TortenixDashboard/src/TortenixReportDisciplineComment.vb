' Shows the comments attached to one report discipline record in a grid and lets the user add or
' remove them through ribbon tools. The constructor loads the report comment lookup list once, and
' each grid row takes its category and text from that list. BuildRibbon must run before Display,
' because Display and RefreshToolBar enable or disable tools through the stored ribbon tab.
' Changes made through the edit dialog, the remove tool or the Included column raise Modified.
Imports Tortenix.Manager.DataProxy
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class TortenixReportDisciplineComment

#Region " members "
    Private m_RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab
    Private m_tblReportDiscipline As tblReportDiscipline
    Private m_dtoReportCommentLookupList As List(Of dtoReportCommentLookup)
    Private m_FunctionKey As String
#End Region

#Region " Events "
    Public Event Modified(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region " service "
    Public Sub Display(ByVal FunctionKey As String, ByVal tblReportDiscipline As tblReportDiscipline)
        m_tblReportDiscipline = tblReportDiscipline
        m_FunctionKey = FunctionKey

        ' The grid is bound to the same comment collection that the binding source wraps, so edits
        ' in the grid go straight to the record's comments.
        Me.bsReportComment.DataSource = m_tblReportDiscipline.tblReportDisciplineComments

        Me.dgDisciplineComment.DataSource = Me.bsReportComment.DataSource


        ' With no rows nothing gets activated and AfterRowActivate never runs, so the remove tool
        ' is disabled here instead.
        If Me.dgDisciplineComment.Rows.Count <> 0 Then
            Me.dgDisciplineComment.Rows(0).Activate()
        Else
            With m_RibbonTab.Ribbon.ToolbarsManager.Tools
                .Item("ReportDisciplineComment_RemoveComment").SharedProps.Enabled = False
            End With
        End If
    End Sub
#End Region

#Region " constructors "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Dock = DockStyle.Fill

        ' Rows are sorted ascending by category and then by text; False means not descending.
        Me.dgDisciplineComment.DisplayLayout.Bands(0).SortedColumns.Add("ReportCommentCategoryDsc", False)
        Me.dgDisciplineComment.DisplayLayout.Bands(0).SortedColumns.Add("ReportCommentText", False)

        ' The lookup is loaded once per control and is shared with the edit dialog and with
        ' InitializeRow.
        Using cmp = New ReportComment(Common.ConnectionKey)
            m_dtoReportCommentLookupList = cmp.ReportCommentLookup(True)
        End Using


    End Sub
#End Region

#Region " methods "
    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        m_RibbonTab = RibbonTab
        ' Merges tbMain's tools into the given tab, and the keys handled in RibbonToolClick carry
        ' this prefix.
        CoreFunctions.MergeRibbon("ReportDisciplineComment_", RibbonTab, Me.tbMain, 0)
    End Sub
    ''' <summary>
    ''' Returns True when the key belongs to this control, including a removal with no active row,
    ''' so the caller can stop looking; otherwise it returns False.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key
            Case "ReportDisciplineComment_SelectComments"
                Using frm = New frmReportDisciplineCommentEdit()
                    frm.Display(m_tblReportDiscipline, m_dtoReportCommentLookupList)
                    frm.ShowDialog()
                    If frm.WasModified Then
                        RaiseEvent Modified(Me, New System.EventArgs)
                        ' The dialog may have added comments, so the sort is applied again to put
                        ' the new rows in order.
                        Me.dgDisciplineComment.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
                    End If

                End Using

                Return True
            Case "ReportDisciplineComment_RemoveComment"
                If Me.dgDisciplineComment.ActiveRow Is Nothing Then Return True
                Dim tblReportDisciplineComment = CType(Me.dgDisciplineComment.ActiveRow.ListObject, tblReportDisciplineComment)
                ' The active row's comment is marked through MarkAllAsDeleted, and listeners learn
                ' of the change through Modified.
                tblReportDisciplineComment.MarkAllAsDeleted()
                RaiseEvent Modified(Me, New System.EventArgs)

                Return True
            Case Else
                Return False
        End Select
    End Function


    ''' <summary>
    ''' Commits any pending cell edit to the bound comment objects; call it before reading or saving
    ''' the record.
    ''' </summary>
    Public Sub UpdateData()
        dgDisciplineComment.UpdateData()
    End Sub
#End Region

    Private Sub dgDisciplineComment_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgDisciplineComment.AfterCellUpdate
        ' Only edits to the Included column count as a user change.
        If e.Cell.Column.Key = "Included" Then
            RaiseEvent Modified(Me, New System.EventArgs)
        End If
    End Sub
    Private Sub dgDisciplineComment_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDisciplineComment.AfterRowActivate
        RefreshToolBar()
    End Sub
    Private Sub RefreshToolBar()
        If Me.dgDisciplineComment.ActiveRow Is Nothing Then
            With m_RibbonTab.Ribbon.ToolbarsManager.Tools
                .Item("ReportDisciplineComment_RemoveComment").SharedProps.Enabled = False
            End With
        Else
            With m_RibbonTab.Ribbon.ToolbarsManager.Tools
                .Item("ReportDisciplineComment_RemoveComment").SharedProps.Enabled = True

            End With
        End If
    End Sub

    Private Sub dgDisciplineComment_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgDisciplineComment.InitializeRow
        Dim tblReportDisciplineComment = CType(e.Row.ListObject, tblReportDisciplineComment)
        ' Single throws unless exactly one lookup entry has the comment's ReportComment ID, so
        ' every bound comment must be in the lookup list.
        e.Row.Cells("ReportCommentCategoryDsc").Value = m_dtoReportCommentLookupList.Single(Function(O) O.ID = tblReportDisciplineComment.ReportComment).CategoryDsc
        e.Row.Cells("ReportCommentText").Value = m_dtoReportCommentLookupList.Single(Function(O) O.ID = tblReportDisciplineComment.ReportComment).RecordDsc
    End Sub
End Class
