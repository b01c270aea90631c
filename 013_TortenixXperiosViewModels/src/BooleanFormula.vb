''' <summary>
''' Narrows the base formula to Boolean: DefaultValue reads through CBool, the indexed Value
''' converts the base result to Boolean, and SetValue fixes the property to a plain value.
''' </summary>
Public Class BooleanFormula
  Inherits BaseFormula

  Public Shadows Property DefaultValue As Boolean
    Get
      Return CBool(MyBase.DefaultValue)
    End Get
    Set(value As Boolean)
      MyBase.DefaultValue = value
      ReportElement.RaisePropertyChanged(PropertyName)
    End Set
  End Property

  Default Public ReadOnly Property Value(EvaluatorInstance As Object, DataItem As DataRow) As Boolean
    Get
      Return MyBase.BaseValue(EvaluatorInstance, DataItem)
    End Get
  End Property

  Public Sub SetValue(Value As Boolean)
    ' Clearing FormulaText first makes BaseValue return the new default even if the mode is still
    ' Formula.
    FormulaText = ""
    DefaultValue = Value
  End Sub

  Public Sub New(ReportElement As ReportElement, PropertyName As String, DefaultValue As Boolean, FormulaText As String)
    MyBase.New(ReportElement, PropertyName, GetType(Boolean), DefaultValue, FormulaText)
  End Sub

  Public Sub New(ReportElement As ReportElement, PropertyName As String, DefaultValue As Boolean)
    MyBase.New(ReportElement, PropertyName, GetType(Boolean), DefaultValue, "")
  End Sub

  Public Overrides Function toString() As String
    If FormulaText <> "" Then
      Return "Formula"
    Else
      Return DefaultValue.ToString
    End If
  End Function

End Class
