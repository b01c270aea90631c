''' <summary>
''' Edits a local field made of a variable name, a data type and a literal data value, which the
''' caller reads back as FormulaText. One Display overload starts a new field. The other fills the
''' form from an existing LocalFieldDefinition and locks the name, so only the value and type can
''' change. On OK the name must pass ReportShared.ValidVariableName before the value text is kept
''' and the form closes; otherwise the form stays open.
''' </summary>
Public Class frmAddLocalField
    Inherits Tortenix.CoreV4.frmBase

    Private m_Datasource As Object
    Private m_Design As InsightReport
    Public ReadOnly Property FormulaText As String
        Get
            Return m_FormulaText
        End Get
    End Property
    Private m_FormulaText As String
    Public Property DataType As System.Type
        Get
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
            If value Is GetType(String) Then
                cboDataType.Text = "String"
            ElseIf value Is GetType(Decimal) Then
                cboDataType.Text = "Number"
            ElseIf value Is GetType(Date) Then
                cboDataType.Text = "DateTime"
            End If
        End Set
    End Property

    Overloads Function Display(ByVal Datasource As Object, ByVal Design As InsightReport) As DialogResult
        m_Datasource = Datasource
        m_Design = Design
        Return ShowDialog()
    End Function

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightAddLocalField"
    End Sub

    Overloads Function Display(ByVal LocalFieldName As String, ByVal LocalFieldDefinition As LocalFieldDefinition, ByVal Datasource As Object, ByVal Design As InsightReport) As DialogResult
        m_Datasource = Datasource
        m_Design = Design

        txtVariableName.Text = LocalFieldName
        txtDataValue.Text = LocalFieldDefinition.DataValue
        ' This goes through the DataType setter, so a definition type other than String, Decimal
        ' or Date leaves the combo as it was.
        DataType = LocalFieldDefinition.DataType

        txtVariableName.ReadOnly = True

        Return ShowDialog()
    End Function

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If ReportShared.ValidVariableName("Variable", txtVariableName.Text) Then
            ' The value is taken exactly as typed, with no formula editor in between, unlike
            ' frmAddFormulaField.
            m_FormulaText = txtDataValue.Text
            Me.Close()

        End If
    End Sub
End Class
