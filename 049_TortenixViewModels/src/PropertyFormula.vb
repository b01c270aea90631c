''' <summary>
''' Formula whose default is a String and whose formula acts on the element instead of returning a
''' value. Execute runs only with non-empty formula text and an evaluator present. It looks up the
''' method named element name, underscore, property name and passes the report element as its sole
''' argument, so that method must take one parameter. Unlike BaseValue, it does not check the mode.
''' Lookup or call failures are shown with DisplayErrorMessage and swallowed. ToString shows Formula
''' or nothing, never the default.
''' </summary>
Public Class PropertyFormula
    Inherits BaseFormula

    Public Shadows Property DefaultValue As String
        Get
            Return MyBase.DefaultValue
        End Get
        Set(ByVal value As String)
            MyBase.DefaultValue = value
        End Set
    End Property

    Public Sub Execute(ByVal EvaluatorInstance As Object, ByVal DataRow As DataRow)
        If Me.FormulaText <> "" Then
            If Not EvaluatorInstance Is Nothing Then
                Try
                    Dim t As Type = EvaluatorInstance.GetType
                    Dim m As System.Reflection.MethodInfo = t.GetMethod(Me.ReportElement.Name & "_" & Me.PropertyName)
                    m.Invoke(EvaluatorInstance, New Object() {Me.ReportElement})
                Catch ex As Exception
                    DisplayErrorMessage("Execute Formula",
                                        "Problem trying to get or evaluate formula method " & Me.ReportElement.Name & "_" & Me.PropertyName & " - " & ex.Message)
                End Try
            End If

        End If

    End Sub

    Public Sub New(ByVal ReportElement As ReportElement,
                   ByVal PropertyName As String,
                   ByVal DefaultValue As String,
                   ByVal FormulaText As String)
        MyBase.New(ReportElement, PropertyName, GetType(Boolean), DefaultValue, FormulaText)
    End Sub

    Public Sub New(ByVal ReportElement As ReportElement,
                   ByVal PropertyName As String,
                   ByVal DefaultValue As String)
        MyBase.New(ReportElement, PropertyName, GetType(String), DefaultValue, "")
    End Sub

    Public Overrides Function ToString() As String
        If Me.FormulaText <> "" Then
            Return "Formula"
        Else
            Return ""
        End If
    End Function

End Class
