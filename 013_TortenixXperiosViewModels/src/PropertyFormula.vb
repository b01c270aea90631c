''' <summary>
''' A string-typed formula that is executed against its report element instead of producing a value.
''' Execute hands the element to the evaluator method named ElementName_PropertyName.
''' </summary>
Public Class PropertyFormula
  Inherits BaseFormula

  Public Shadows Property DefaultValue As String
    Get
      Return CStr(MyBase.DefaultValue)
    End Get
    Set(value As String)
      MyBase.DefaultValue = value
    End Set
  End Property

  Public Sub Execute(EvaluatorInstance As Object, DataItem As DataRow)
    ' Unlike BaseValue, the mode is not checked here: any non-empty FormulaText runs. Failures go
    ' to DisplayErrorMessage and are not rethrown.
    If FormulaText <> "" AndAlso EvaluatorInstance IsNot Nothing Then
      Try
        EvaluatorInstance.GetType.GetMethod(Me.ReportElement.Name & "_" & Me.PropertyName).Invoke(EvaluatorInstance, {ReportElement})
      Catch ex As Exception
        DisplayErrorMessage("Execute Formula", "Problem trying to get or evaluate formula method " + Me.ReportElement.Name & "_" & Me.PropertyName + " - " + ex.Message, True)
      End Try
    End If
  End Sub

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(ReportElement As ReportElement, PropertyName As String, DefaultValue As String, FormulaText As String)
    MyBase.New(ReportElement, PropertyName, GetType(String), DefaultValue, FormulaText)
  End Sub

  Public Sub New(ReportElement As ReportElement, PropertyName As String, DefaultValue As String)
    MyBase.New(ReportElement, PropertyName, GetType(String), DefaultValue, "")
  End Sub

  ''' <summary>
  ''' Returns an empty string, not the default text, when no formula is set.
  ''' </summary>
  Public Overrides Function toString() As String
    If FormulaText <> "" Then
      Return "Formula"
    Else
      Return ""
    End If
  End Function

End Class
