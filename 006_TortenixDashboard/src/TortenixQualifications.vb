' Shows one teacher's qualification records in a grid and handles the ribbon buttons that add or
' remove them. Display must run before RibbonToolClick, since adding reads the stored teacher.
' Every add, removal or cell edit raises Modified.
Option Explicit On
Option Strict On

Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Public Class TortenixQualifications

    ''' <summary>
    ''' Set by Display; adding a qualification dereferences it.
    ''' </summary>
    Private m_tblTeacher As tblTeacher

    Public Delegate Sub ModifiedEventHandler()
    Public Event Modified As ModifiedEventHandler

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ' The "Qualifications_" prefix matches the tool keys handled in RibbonToolClick.
        CoreFunctions.MergeToolbar("Qualifications_", RibbonTab, tbQualifications)
    End Sub

    Public Sub Display(ByVal tblTeacher As tblTeacher)
        m_tblTeacher = tblTeacher
        ' The binding source wraps the teacher's own collection, so grid changes alter that
        ' teacher's data.
        bsTeacherQualification.DataSource = tblTeacher.tblTeacherQualifications
        dgQualifications.DataSource = bsTeacherQualification
    End Sub

    ''' <summary>
    ''' Returns True when this control owns the tool key, otherwise False.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Object
        Select Case e.Tool.Key
            Case "Qualifications_AddQualification"
                Dim tblStateProvince As New tblTeacherQualification
                tblStateProvince.TeacherID = m_tblTeacher.TeacherID
                tblStateProvince.QualificationDsc = tblStateProvince.QualificationDsc

                m_tblTeacher.tblTeacherQualifications.Add(tblStateProvince)

                dgQualifications.DataBind()

                RaiseEvent Modified()
                Return True
            Case "Qualifications_RemoveQualification"
                ' With rows but none active, Remove acts on the first row.
                If dgQualifications.ActiveRow Is Nothing AndAlso dgQualifications.Rows.Count > 0 Then
                    dgQualifications.ActiveRow = dgQualifications.Rows(0)
                End If

                If dgQualifications.ActiveRow IsNot Nothing Then
                    Dim m As tblTeacherQualification = CType(dgQualifications.ActiveRow.ListObject, tblTeacherQualification)
                    ' The record is marked, not taken out of the collection.
                    m.MarkAsDeleted()

                    dgQualifications.DataBind()

                    RaiseEvent Modified()
                End If

                Return True
        End Select

        Return False
    End Function

    Public Sub UpdateData()
        ' Commits pending cell edits to the bound objects.
        dgQualifications.UpdateData()
    End Sub

    Private Sub dgQualifications_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgQualifications.AfterCellUpdate
        RaiseEvent Modified()
    End Sub
End Class
