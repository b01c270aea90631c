''' <summary>
''' Plain holder that pairs a formula string with the Type its result should have. Both are set by
''' the constructor and can be reassigned later, with no change notification or validation.
''' </summary>
Public Class FormulaFieldDefinition
  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_DataType As Type
  Private m_Formula As String

  '============================================================================================================
  '== Public Properties
  '============================================================================================================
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

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(DataType As Type, Formula As String)
    Me.Formula = Formula
    Me.DataType = DataType
  End Sub

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Overrides Function ToString() As String
    ' Returns the formula text itself; if Formula is Nothing this call throws a
    ' NullReferenceException.
    Return Formula.ToString
  End Function
End Class
