''' <summary>
''' Holds one formula-capable property of a report element: a default value, an optional formula
''' text and a mode that says whether the property is fixed True, fixed False or computed. The
''' constructor derives the mode from the text and the default. The setters keep the mode,
''' DefaultValue and FormulaText in step and notify the owning element under the property's name.
''' BaseValue resolves the value at run time by calling a method on a supplied evaluator, and falls
''' back to DefaultValue when no evaluator is given or the call fails.
''' </summary>
Public Class BaseFormula
  Inherits BaseViewModel

  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_ReportElement As ReportElement
  Private m_FormulaValueType As FormulaValueTypeEnum
  Private m_FormulaText As String
  Private m_PropertyName As String
  Private m_DefaultValue As Object
  Private m_DataType As Type

  '============================================================================================================
  '== Public Properties
  '============================================================================================================
  Public ReadOnly Property PropertyName As String
    Get
      Return m_PropertyName
    End Get
  End Property

  Public ReadOnly Property ReportElement As ReportElement
    Get
      Return m_ReportElement
    End Get
  End Property

  Public Property FormulaValueType As FormulaValueTypeEnum
    Get
      Return m_FormulaValueType
    End Get
    Set(value As FormulaValueTypeEnum)
      ' Nothing below runs unless ChangePropertyValue returns True, so reassigning the current
      ' mode raises no notifications.
      If ChangePropertyValue(m_FormulaValueType, value) Then
        RaisePropertyChanged("FormulaValueType")
        ' For a Boolean default, choosing True or False also sets DefaultValue to match. Choosing Formula leaves
        ' DefaultValue as the fallback result.
        If TypeOf m_DefaultValue Is Boolean AndAlso value = FormulaValueTypeEnum.False Then
          DefaultValue = False
        ElseIf TypeOf m_DefaultValue Is Boolean AndAlso value = FormulaValueTypeEnum.True Then
          DefaultValue = True
        End If
        Me.ReportElement.RaisePropertyChanged(Me.PropertyName)
        ' GetType Is compares exact types, so only elements that are exactly Header, Footer or
        ' Detail (not their subclasses) push a Visible notification to each SubArea; the cast to
        ' AreaBase relies on those three deriving from it.
        If Me.ReportElement.GetType Is GetType(Header) OrElse Me.ReportElement.GetType Is GetType(Footer) OrElse Me.ReportElement.GetType Is GetType(Detail) Then
          For Each ChildSubArea As SubArea In CType(ReportElement, AreaBase).SubAreas
            ChildSubArea.RaisePropertyChanged("Visible")
          Next
        End If
      End If
    End Set
  End Property

  Public Property DefaultValue As Object
    Get
      Return m_DefaultValue
    End Get
    Set(value As Object)
      If ChangePropertyValue(m_DefaultValue, value) Then
        RaisePropertyChanged("DefaultValue")
        Me.ReportElement.RaisePropertyChanged(Me.PropertyName)
      End If
    End Set
  End Property

  Public ReadOnly Property DataType As Type
    Get
      Return m_DataType
    End Get
  End Property

  Public Property FormulaText As String
    Get
      Return m_FormulaText
    End Get
    Set(value As String)
      If ChangePropertyValue(m_FormulaText, value) Then
        RaisePropertyChanged("FormulaText")
        Me.ReportElement.RaisePropertyChanged(Me.PropertyName)
      End If
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(ReportElement As ReportElement, PropertyName As String, DataType As Type, DefaultValue As Object, FormulaText As String)
    ' FormulaText must not be Nothing, because ToLower is called on it; when the text is empty
    ' DefaultValue must not be Nothing either, because GetType is called on it.
    m_PropertyName = PropertyName
    m_FormulaText = ""
    m_ReportElement = ReportElement
    m_DefaultValue = DefaultValue
    m_DataType = DataType
    m_FormulaText = FormulaText
    ' Empty text with a Boolean default takes True or False to match it (default False gives
    ' FormulaValueTypeEnum.False); empty text with any other default gives True; any non-empty
    ' text gives Formula.
    Select Case FormulaText.ToLower
      Case "" 'No Formula
        If DefaultValue.GetType Is GetType(Boolean) Then
          If CBool(DefaultValue) = True Then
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

  '============================================================================================================
  '== Default Base Value Property
  '============================================================================================================
  Default Public ReadOnly Property BaseValue(EvaluatorInstance As Object, DataItem As DataRow) As Object
    Get
      ' Formula mode with empty text, or leftover text while in True or False mode, both return
      ' DefaultValue.
      If FormulaValueType = FormulaValueTypeEnum.Formula AndAlso FormulaText <> "" Then
        If EvaluatorInstance Is Nothing Then Return DefaultValue
        Try
          ' Example: element Header1 with property Visible invokes the public parameterless method
          ' Header1_Visible; if it is missing, GetMethod returns Nothing and the resulting
          ' exception is caught below.
          Return EvaluatorInstance.GetType.GetMethod(Me.ReportElement.Name & "_" & Me.PropertyName).Invoke(EvaluatorInstance, Nothing)
        Catch ex As Exception
          DisplayErrorMessage("Get Base Value", "Problem trying to get or evaluate formula method " + Me.ReportElement.Name & "_" & Me.PropertyName + " - " + ex.Message, True)
          Return DefaultValue
        End Try
      Else
        Return DefaultValue
      End If
    End Get
  End Property

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Overrides Function toString() As String
    Return MyBase.ToString
  End Function

End Class
