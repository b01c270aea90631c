Imports Tortenix.CoreV4

''' <summary>
''' Saves a label or report definition under a new name: to a file, or (outside stand-alone
''' mode) to the document manager under a name, variation and folder.
''' </summary>
Public Class frmSaveDefinitionAs
    Inherits frmBase

    Private m_Document As ITortenixDocument

    Friend WithEvents rdoFile As RadioButton
    Friend WithEvents rdoDocumentManager As RadioButton
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblVariation As Label
    Friend WithEvents txtVariation As TextBox
    Friend WithEvents lblPath As Label
    Friend WithEvents txtPath As TextBox
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "InsightSaveDefinitionAs"
    End Sub

    Public Sub New()
        MyBase.New()
        Me.Text = "Save Definition As"
        Me.ClientSize = New Size(380, 190)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent

        rdoFile = New RadioButton With {.Text = "Save to a file", .Location = New Point(12, 12), .AutoSize = True, .Checked = True}
        rdoDocumentManager = New RadioButton With {.Text = "Save to the document manager", .Location = New Point(150, 12), .AutoSize = True}
        lblName = New Label With {.Text = "Name:", .Location = New Point(12, 48), .AutoSize = True}
        txtName = New TextBox With {.Location = New Point(90, 45), .Size = New Size(276, 20)}
        lblVariation = New Label With {.Text = "Variation:", .Location = New Point(12, 78), .AutoSize = True}
        txtVariation = New TextBox With {.Location = New Point(90, 75), .Size = New Size(276, 20)}
        lblPath = New Label With {.Text = "Folder:", .Location = New Point(12, 108), .AutoSize = True}
        txtPath = New TextBox With {.Location = New Point(90, 105), .Size = New Size(276, 20)}
        btnSave = New Button With {.Text = "Save", .Location = New Point(200, 150), .Size = New Size(80, 28)}
        btnCancel = New Button With {.Text = "Cancel", .Location = New Point(286, 150), .Size = New Size(80, 28)}
        Me.Controls.AddRange(New Control() {rdoFile, rdoDocumentManager, lblName, txtName, lblVariation, txtVariation, lblPath, txtPath, btnSave, btnCancel})
        Me.AcceptButton = btnSave
        Me.CancelButton = btnCancel

        ' Stand-alone Insight has no database, so only files can be written.
        rdoDocumentManager.Enabled = Not AnalysisBase.StandAloneMode
        SetFields()
    End Sub

    Public Function SaveAs(ByVal Document As ITortenixDocument) As DialogResult
        m_Document = Document
        txtName.Text = Document.DocumentName
        Return MyBase.ShowDialog()
    End Function

    Private Sub SetFields()
        txtVariation.Enabled = rdoDocumentManager.Checked
        txtPath.Enabled = rdoDocumentManager.Checked
    End Sub

    Private Sub rdoDocumentManager_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDocumentManager.CheckedChanged
        SetFields()
    End Sub

    Private Function SerialiseDefinition() As Byte()
        If TypeOf m_Document Is LabelDocument Then Return DirectCast(m_Document, LabelDocument).SerialiseDesign
        Dim rs As New ReportSerialiser
        Return System.Text.Encoding.UTF8.GetBytes(rs.SaveDesignAsString(DirectCast(m_Document, ReportDocument).Design, True))
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtName.Text.Trim = "" Then
            CoreFunctions.ShowMessage("Please enter a name for the definition", "Save Definition As")
            Exit Sub
        End If
        m_Document.DocumentName = txtName.Text.Trim

        If rdoFile.Checked Then
            Using dlg As New SaveFileDialog()
                dlg.FileName = txtName.Text.Trim
                dlg.Filter = If(TypeOf m_Document Is LabelDocument, "Label Definitions|*.lblx", "Report Definitions|*.rptx")
                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                If TypeOf m_Document Is LabelDocument Then
                    DirectCast(m_Document, LabelDocument).SaveDesign(dlg.FileName)
                Else
                    Dim rs As New ReportSerialiser
                    rs.SaveDesign(dlg.FileName, DirectCast(m_Document, ReportDocument).Design)
                End If
                DirectCast(m_Document, TortenixDocumentBase).DesignFileName = dlg.FileName
            End Using
        Else
            Dim lDocumentManager As New CoreV4.DocumentManager(CoreV4.Common.ConnectionKey)
            Dim lContext As New Tortenix.DataObject.UpdateContext(CoreV4.Common.CurrenttblUser.UserID, "Insight")
            lDocumentManager.SaveDefinition(lContext, SerialiseDefinition(), txtName.Text.Trim, txtVariation.Text.Trim, txtPath.Text.Trim)
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
