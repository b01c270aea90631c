Option Explicit On
Imports System.Xml.Serialization
Imports System.Type
Imports System.DateTime

''' <summary>
''' A formula definition
''' </summary>
Public Class FormulaFieldDefinition

    Private m_DataType As Type
    Private m_Formula As String

    Public Property DataType As Type
        Get
            Return m_DataType
        End Get
        Set(value As Type)
            m_DataType = value
        End Set
    End Property

    Public Property Formula As String
        Get
            Return m_Formula
        End Get
        Set(value As String)
            m_Formula = value
        End Set
    End Property

    ''' <summary>
    ''' A formula definition
    ''' </summary>
    ''' <param name="DataType">The type of the formula result</param>
    ''' <param name="Formula">The formula text</param>
    Public Sub New(ByVal DataType As Type, ByVal Formula As String)
        Me.Formula = Formula
        Me.DataType = DataType
    End Sub

    Public Overrides Function ToString() As String
        ' Formula must not be Nothing when this is called.
        Return Formula.ToString()
    End Function
End Class

''' <summary>
''' A property that returns a value based on code in the form evaluator
''' </summary>
Public Class BaseFormula
    ''' <summary>
    ''' Evaluation calls a public method on the evaluator named element name, underscore, property
    ''' name; element Title with property Visible looks for Title_Visible.
    ''' </summary>
    Private m_ReportElement As ReportElement
    Private m_FormulaText As String
    Private m_PropertyName As String
    Private m_DefaultValue As Object
    Private m_DataType As Type

    Public ReadOnly Property PropertyName As Object
        Get
            Return m_PropertyName
        End Get
    End Property
     
    Public ReadOnly Property ReportElement As ReportElement
        Get
            Return m_ReportElement
        End Get
    End Property

    Public Property DefaultValue As Object
        Get
            Return m_DefaultValue
        End Get
        Set(value As Object)
            m_DefaultValue = value
        End Set
    End Property

    Public ReadOnly Property DataType As Type
        Get
            Return m_DataType
        End Get
    End Property

    Public Property FormulaText() As String
        Get
            Return m_FormulaText
        End Get
        Set(ByVal Value As String)
            m_FormulaText = Value
        End Set
    End Property
     
    ''' <summary>
    ''' A basic function
    ''' </summary>
    ''' <param name="ReportElement">The report element containing this property</param>
    ''' <param name="PropertyName">The name of the property</param>
    ''' <param name="DataType">The Type of date returned</param>
    ''' <param name="DefaultValue">The default value</param>
    ''' <param name="FormulaText">The formula text</param>
    Public Sub New(ByVal ReportElement As ReportElement, ByVal PropertyName As String, ByVal DataType As Type, ByVal DefaultValue As Object, ByVal FormulaText As String)
        m_PropertyName = PropertyName
        m_FormulaText = ""
        m_ReportElement = ReportElement
        m_DefaultValue = DefaultValue
        m_DataType = DataType
        m_FormulaText = FormulaText
    End Sub

    ''' <summary>
    ''' Evaluates and returns a value
    ''' </summary>
    ''' <param name="DataRow">Current datarow from the DataTable (can be nothing).</param>
    ''' <returns>The evaluated value for the Report Element</returns>
    Default Public ReadOnly Property BaseValue(ByVal EvaluatorInstance As Object, ByVal DataRow As DataRow) As Object
        Get
            ' No formula text means a fixed value: the default is returned without touching the
            ' evaluator.
            If FormulaText = "" Then Return DefaultValue

            ' With no evaluator instance, the default is used.
            If EvaluatorInstance Is Nothing Then Return DefaultValue

            Try
                Dim ClassType As System.Type = EvaluatorInstance.GetType()
                ' GetMethod matches only public members by exact name. If none is found, Method is
                ' Nothing and Invoke throws into the catch below; two overloads with that name
                ' raise an AmbiguousMatchException there as well.
                Dim Method As System.Reflection.MethodInfo = ClassType.GetMethod(ReportElement.Name & "_" & PropertyName)
                ' Called with no arguments, so the generated method must take none; its result is
                ' returned unconverted.
                Return Method.Invoke(EvaluatorInstance, Nothing)
            Catch ex As Exception
                ' Each failed call shows its own modal message box, then falls back to the
                ' default. An exception thrown inside the method arrives wrapped in a
                ' TargetInvocationException, so ex.Message is the wrapper's text.
                MsgBox("Problem trying to get or evaluate formula method " & ReportElement.Name & "_" & PropertyName & " - " & ex.Message)
                Return DefaultValue
            End Try

        End Get
    End Property
     
    Public Overrides Function ToString() As String
        Return MyBase.ToString()
    End Function
End Class

''' <summary>
''' A property that returns a value based on code in the form evaluator
''' </summary>
Public Class BooleanFormula
    Inherits BaseFormula

    ''' <summary>
    ''' Shadows, so code holding a BaseFormula reference still sees the untyped Object default.
    ''' Reading converts to Boolean, and a Nothing default reads as False.
    ''' </summary>
    Public Shadows Property DefaultValue As Boolean
        Get
            Return MyBase.DefaultValue
        End Get
        Set(value As Boolean)
            MyBase.DefaultValue = value
        End Set
    End Property

    ''' <summary>
    ''' Evaluates and returns a value
    ''' </summary>
    ''' <param name="DataRow">Current datarow from the DataTable (can be nothing).</param>
    ''' <returns>The evaluated boolean value for the Report Element</returns>
    Default Public ReadOnly Property Value(EvaluatorInstance As Object, DataRow As DataRow) As Boolean
        Get
            ' The Object result is converted to Boolean here, outside the Try, so a value that
            ' cannot convert throws to the caller.
            Return MyBase.BaseValue(EvaluatorInstance, DataRow)
        End Get
    End Property

    ''' <summary>
    ''' Clears the formula first, so BaseValue returns this fixed value from then on.
    ''' </summary>
    Public Sub SetValue(Value As Boolean)
        Me.FormulaText = ""
        DefaultValue = Value
    End Sub

    ''' <summary>
    ''' A boolean formula property
    ''' </summary>
    ''' <param name="ReportElement">The report element containing this property</param>
    ''' <param name="PropertyName">The name of the property</param>
    ''' <param name="DefaultValue">The default value</param>
    ''' <param name="FormulaText">The formula text</param>
    Public Sub New(ByVal ReportElement As ReportElement, ByVal PropertyName As String, ByVal DefaultValue As Boolean, ByVal FormulaText As String)
        MyBase.New(ReportElement, PropertyName, GetType(Boolean), DefaultValue, FormulaText)
    End Sub

    ''' <summary>
    ''' A boolean formula property
    ''' </summary>
    ''' <param name="ReportElement">The report element containing this property</param>
    ''' <param name="PropertyName">The name of the property</param>
    ''' <param name="DefaultValue">The default value</param>
    Public Sub New(ByVal ReportElement As ReportElement, ByVal PropertyName As String, ByVal DefaultValue As Boolean)
        MyBase.New(ReportElement, PropertyName, GetType(Boolean), DefaultValue, "")
    End Sub


    Public Overrides Function ToString() As String
        ' Any formula text hides the default and yields the word Formula.
        If FormulaText <> "" Then Return "Formula"
        Return DefaultValue.ToString
    End Function
End Class

''' <summary>
''' A property that returns a value based on code in the form evaluator
''' </summary>
Public Class PropertyFormula
    Inherits BaseFormula

    Public Shadows Property DefaultValue As String
        Get
            Return MyBase.DefaultValue
        End Get
        Set(value As String)
            MyBase.DefaultValue = value
        End Set
    End Property

    ''' <summary>
    ''' Evaluates the formula for the Report Element
    ''' </summary>
    ''' <param name="DataRow">Current datarow from the DataTable (can be nothing).</param>
    Public Sub Execute(EvaluatorInstance As Object, DataRow As DataRow)
        ' Nothing is returned; the generated method acts on the element itself.
        If FormulaText = "" Then Exit Sub

        If EvaluatorInstance Is Nothing Then Exit Sub

        Try
            Dim ClassType As System.Type = EvaluatorInstance.GetType()
            Dim Method As System.Reflection.MethodInfo = ClassType.GetMethod(ReportElement.Name & "_" & PropertyName)
            ' The method must take exactly one parameter that accepts the ReportElement.
            Method.Invoke(EvaluatorInstance, New Object() {ReportElement})
        Catch ex As Exception
            ' No default is applied on failure; only the message box is shown.
            MsgBox("Problem trying to get or evaluate formula method " & ReportElement.Name & "_" & PropertyName & " - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Based on a PropertyFormula
    ''' </summary>
    ''' <param name="ReportElement">The report element containing this property</param>
    ''' <param name="PropertyName">The name of the property</param>
    ''' <param name="DefaultValue">The default value</param>
    ''' <param name="FormulaText">The formula text</param>
    Public Sub New(ByVal ReportElement As ReportElement, ByVal PropertyName As String, ByVal DefaultValue As String, ByVal FormulaText As String)
        MyBase.New(ReportElement, PropertyName, GetType(String), DefaultValue, FormulaText)
    End Sub

    ''' <summary>
    ''' Based on a PropertyFormula
    ''' </summary>
    ''' <param name="ReportElement">The report element containing this property</param>
    ''' <param name="PropertyName">The name of the property</param>
    ''' <param name="DefaultValue">The default value</param>
    Public Sub New(ByVal ReportElement As ReportElement, ByVal PropertyName As String, ByVal DefaultValue As String)
        MyBase.New(ReportElement, PropertyName, GetType(String), DefaultValue, "")
    End Sub

    Public Overrides Function ToString() As String
        If FormulaText <> "" Then Return "Formula"
        ' Returns an empty string rather than the default when there is no formula.
        Return ""
    End Function
End Class
