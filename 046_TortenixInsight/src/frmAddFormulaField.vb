''' <summary>
''' Collects a variable name and data type, then hands them to frmFormulaEditor to write the formula
''' itself. Display stores the data source and report design and shows the form modally. On OK the
''' name is checked with ReportShared.ValidVariableName, and only if it passes is the editor opened
''' with the name, the chosen type, the current FormulaText and the stored data source and design.
''' FormulaText takes the editor's text only when the editor returns OK, so callers read it after
''' Display returns.
''' </summary>
Public Class frmAddFormulaField
    Inherits Tortenix.CoreV4.frmBase
    Private m_Datasource As Object
    Private m_Design As InsightReportBase
    Public ReadOnly Property FormulaText As String
        Get
            Return m_FormulaText
        End Get
    End Property
    Private m_FormulaText As String
    Public Property DataType As System.Type
        Get
            ' Maps the combo text to a type, so any text other than these three, including empty,
            ' yields Nothing.
            Select Case cboDataType.Text
                Case "String"
                    Return GetType(String)
                Case "Number"
                    Return GetType(Decimal)
                Case "DateTime"
                    Return GetType(Date)
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As System.Type)
            ' Any type other than these three leaves the combo text unchanged.
            If value Is GetType(String) Then
                cboDataType.Text = "String"
            ElseIf value Is GetType(Decimal) Then
                cboDataType.Text = "Number"
            ElseIf value Is GetType(Date) Then
                cboDataType.Text = "DateTime"
            End If
        End Set
    End Property

    Overloads Function Display(ByVal Datasource As Object, ByVal Design As InsightReportBase) As DialogResult
        m_Datasource = Datasource
        m_Design = Design
        Return ShowDialog()
    End Function

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightAddFormulaField"
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If ReportShared.ValidVariableName("Variable", txtVariableName.Text) Then
            Dim f As New frmFormulaEditor
            If f.Display(txtVariableName.Text, "", DataType, FormulaText, m_Datasource, m_Design) = Windows.Forms.DialogResult.OK Then
                m_FormulaText = f.FormulaText
                Me.Close()
            End If
        End If
    End Sub
End Class
