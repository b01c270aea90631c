' Lets a user add and remove pay scale entries on a teacher record through ribbon tools. The host
' calls BuildRibbon to merge the PayScale_ tools into its tab, then passes tool clicks to
' RibbonToolClick. RibbonToolClick edits the teacher's pay scale collection and raises Modified
' when it adds or marks an entry.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinToolbars

Public Class TortenixPayScales

    Private m_tblTeacher As tblTeacher

#Region "Constructor"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupPayScale(cbxPayScale)
    End Sub
#End Region

#Region "Ribbon"

    Public Event Modified()

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        CoreFunctions.MergeToolbar("PayScale_", RibbonTab, tbPayScale)
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "PayScale_AddPayScale"
                ' Effective dates must match exactly to count as duplicates. A second entry for
                ' the same date shows an error and returns False.
                For Each tps As tblTeacherPayScale In m_tblTeacher.tblTeacherPayScales
                    If tps.EffectiveDate = dtpPayScaleEffectiveDate.Value Then
                        CoreFunctions.ShowErrorMessage("A PayScale for this date already exists", "Add New Pay Scale")
                        Return False
                    End If
                Next
                Dim newPayScale As New tblTeacherPayScale
                newPayScale.EffectiveDate = dtpPayScaleEffectiveDate.Value
                ' A new entry takes the first pay scale in the combo's lookup list and point 0, so
                ' the combo needs at least one row.
                newPayScale.PayScale = cbxPayScale.Rows(0).ListObject.PayScale
                newPayScale.PayScalePoint = 0
                m_tblTeacher.tblTeacherPayScales.Add(newPayScale)
                ' Relies on the new entry showing as the grid's last row.
                dgPayScales.ActiveRow = dgPayScales.Rows(dgPayScales.Rows.Count - 1)
                RaiseEvent Modified()
                Return True

            Case "PayScale_RemovePayScale"
                Dim TeacherPayScale As tblTeacherPayScale
                Dim pk As Guid = Guid.Empty
                Dim pkRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
                ' A selected row wins over the active cell. With neither, pk stays empty and
                ' nothing is removed, though True is still returned.
                If dgPayScales.Selected.Rows.Count <> 0 Then
                    pkRow = dgPayScales.Selected.Rows(0)
                    pk = DirectCast(pkRow.Cells("TeacherPayScale").Value, Guid)
                ElseIf dgPayScales.ActiveCell IsNot Nothing Then
                    pkRow = dgPayScales.ActiveCell.Row
                    pk = DirectCast(pkRow.Cells("TeacherPayScale").Value, Guid)
                End If
                If pk <> Guid.Empty Then
                    TeacherPayScale = DirectCast(pkRow.ListObject, tblTeacherPayScale)
                    Debug.Assert(TeacherPayScale IsNot Nothing)
                    ' The entry is marked as deleted rather than taken out of the collection, and
                    ' DataBind then refreshes the grid.
                    TeacherPayScale.MarkAsDeleted()
                    dgPayScales.DataBind()
                    RaiseEvent Modified()
                    dgPayScales.ActiveRow = Nothing
                End If
                Return True
        End Select

        ' Keys this control does not handle return False.
        Return False
    End Function

#End Region

    Public Sub UpdateData()
    End Sub
End Class
