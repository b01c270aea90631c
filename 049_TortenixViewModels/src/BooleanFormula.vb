''' <summary>
''' Boolean formula property. The shadowing DefaultValue and the default Value indexer convert the
''' base Object values to Boolean; calls through a BaseFormula reference reach the base members
''' instead. SetValue clears the formula text before storing the value, so BaseValue returns that
''' value even if the mode stays Formula. Setting DefaultValue notifies the element even when the
''' value is unchanged. ToString shows Formula or True/False.
''' </summary>
Public Class BooleanFormula
    Inherits BaseFormula

    Public Shadows Property DefaultValue As Boolean
        Get
            Return MyBase.DefaultValue
        End Get
        Set(ByVal value As Boolean)
            MyBase.DefaultValue = value
            Me.ReportElement.RaisePropertyChanged(Me.PropertyName)
        End Set
    End Property

    Default Public ReadOnly Property Value(ByVal EvaluatorInstance As Object, ByVal DataRow As DataRow) As Boolean
        Get
            Return MyBase.BaseValue(EvaluatorInstance, DataRow)
        End Get
    End Property

    Public Sub SetValue(ByVal Value As Boolean)
        Me.FormulaText = ""
        Me.DefaultValue = Value
    End Sub

    Public Sub New(ByVal ReportElement As ReportElement,
                   ByVal PropertyName As String,
                   ByVal DefaultValue As Boolean,
                   ByVal FormulaText As String)
        MyBase.New(ReportElement, PropertyName, GetType(Boolean), DefaultValue, FormulaText)

    End Sub

    Public Sub New(ByVal ReportElement As ReportElement,
                   ByVal PropertyName As String,
                   ByVal DefaultValue As Boolean)
        MyBase.New(ReportElement, PropertyName, GetType(Boolean), DefaultValue, "")
    End Sub

    Public Overrides Function ToString() As String
        If Me.FormulaText <> "" Then
            Return "Formula"
        Else
            Return Me.DefaultValue.ToString
        End If
    End Function

End Class
