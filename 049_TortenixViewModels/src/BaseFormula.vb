' Holds one formula-capable property of a report element: a default value, optional formula text,
' and a mode saying whether the value is fixed True, fixed False or comes from the formula. The
' constructor infers the mode from the text and the default. Each setter that sees a real change
' notifies its own listeners and then the owning element under the property name, so bindings on
' the element refresh. BaseValue resolves the value: it calls a compiled evaluator method only in
' Formula mode with non-empty text, and falls back to the default in every other case.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

Public Class BaseFormula
    Inherits BaseViewModel

    Public ReadOnly Property PropertyName
        Get
            Return m_PropertyName
        End Get
    End Property

    Private m_PropertyName As String

    Public ReadOnly Property ReportElement As ReportElement
        Get
            Return m_ReportElement
        End Get
    End Property
    Private m_ReportElement As ReportElement

    Public Property FormulaValueType As FormulaValueTypeEnum
        Get
            Return m_FormulaValueType
        End Get
        Set(ByVal value As FormulaValueTypeEnum)
            ' For a Boolean default, picking True or False also sets the default to match; picking Formula leaves the
            ' default as it was.
            If ChangePropertyValue(Of FormulaValueTypeEnum)(m_FormulaValueType, value, "") Then
                RaisePropertyChanged("FormulaValueType")
                If TypeOf m_DefaultValue Is Boolean AndAlso value = FormulaValueTypeEnum.False Then
                    Me.DefaultValue = False
                ElseIf TypeOf m_DefaultValue Is Boolean AndAlso value = FormulaValueTypeEnum.True Then
                    Me.DefaultValue = True
                End If
                Me.ReportElement.RaisePropertyChanged(Me.PropertyName)
                ' Types are compared exactly, so a subclass of Header, Footer or Detail gets no
                ' Visible notifications for its sub areas; the cast to AreaBase relies on these
                ' three types deriving from it.
                If (Me.ReportElement.GetType() Is GetType(Header) OrElse Me.ReportElement.GetType() Is GetType(Footer)) OrElse Me.ReportElement.GetType() Is GetType(Detail) Then
                    For Each SA As SubArea In CType(Me.ReportElement, AreaBase).SubAreas
                        SA.RaisePropertyChanged("Visible")
                    Next
                End If
            End If
        End Set
    End Property
    Private m_FormulaValueType As FormulaValueTypeEnum

    Public Property DefaultValue As Object
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal value As Object)
            If ChangePropertyValue(Of Object)(m_DefaultValue, value, "") Then
                RaisePropertyChanged("DefaultValue")
                Me.ReportElement.RaisePropertyChanged(Me.PropertyName)
            End If

        End Set
    End Property
    Private m_DefaultValue As Object

    Public ReadOnly Property DataType As Type
        Get
            Return m_DataType
        End Get
    End Property
    Private m_DataType As Type

    Public Property FormulaText As String
        Get
            Return m_FormulaText
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(Of String)(m_FormulaText, value, "") Then
                RaisePropertyChanged("FormulaText")
                Me.ReportElement.RaisePropertyChanged(Me.PropertyName)
            End If
        End Set
    End Property
    Private m_FormulaText As String = ""

    Public Sub New(ByVal ReportElement As ReportElement,
                   ByVal PropertyName As String,
                   ByVal DataType As Type,
                   ByVal DefaultValue As Object,
                   ByVal FormulaText As String)
        m_PropertyName = PropertyName
        m_ReportElement = ReportElement
        m_DefaultValue = DefaultValue
        m_DataType = DataType
        m_FormulaText = FormulaText
        ' FormulaText must not be Nothing, and when it is empty DefaultValue must not be Nothing
        ' either. Examples: ("", True) gives True, ("", False) gives False, ("", 5) gives True,
        ' and any non-empty text gives Formula whatever the default.
        Select Case FormulaText.ToLower
            Case ""
                If DefaultValue.GetType Is GetType(Boolean) Then
                    If DefaultValue Then
                        m_FormulaValueType = FormulaValueTypeEnum.True

                    Else
                        m_FormulaValueType = FormulaValueTypeEnum.False
                    End If
                Else
                    m_FormulaValueType = FormulaValueTypeEnum.True
                End If
            Case Else
                m_FormulaValueType = FormulaValueTypeEnum.Formula

        End Select

    End Sub

    Public ReadOnly Property BaseValue(ByVal EvaluatorInstance As Object, ByVal DataRow As DataRow) As Object
        Get
            ' Formula mode with empty text, True or False mode, and a missing evaluator all yield
            ' the stored default.
            If Me.FormulaValueType = FormulaValueTypeEnum.Formula AndAlso Me.FormulaText <> "" Then
                If EvaluatorInstance Is Nothing Then
                    Return Me.DefaultValue
                Else
                    Try
                        Dim t As Type = EvaluatorInstance.GetType()
                        ' The method is looked up by name (element name, underscore, property
                        ' name), so Detail1 and Visible give Detail1_Visible, and it is called
                        ' with no arguments. If no such public method exists, GetMethod returns
                        ' Nothing and the Invoke call throws; the catch then shows the error and
                        ' returns the default instead of propagating it.
                        Dim m As System.Reflection.MethodInfo = t.GetMethod(Me.ReportElement.Name & "_" & PropertyName)
                        Return m.Invoke(EvaluatorInstance, Nothing)
                    Catch ex As Exception
                        DisplayErrorMessage("Get Base Value",
                                            "Problem trying to get or evaluate formula method " & Me.ReportElement.Name & "_" & Me.PropertyName & " - " & ex.Message)
                        Return Me.DefaultValue
                    End Try
                End If
            Else
                Return Me.DefaultValue
            End If
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return MyBase.ToString
    End Function

End Class
