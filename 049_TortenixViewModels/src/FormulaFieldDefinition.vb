''' <summary>
''' Plain pair of a result type and formula text, both freely settable. ToString returns the formula
''' text, so Formula must not be Nothing when an instance is displayed or converted to text.
''' </summary>
Public Class FormulaFieldDefinition

    Private m_DataType As Type

    Public Property DataType As Type
        Get
            Return m_DataType
        End Get
        Set(ByVal value As Type)
            m_DataType = value
        End Set
    End Property

    Private m_Formula As String

    Public Property Formula As String
        Get
            Return m_Formula
        End Get
        Set(ByVal value As String)
            m_Formula = value
        End Set
    End Property

    Public Sub New(ByVal DataType As Type,
                   ByVal Formula As String)
        Me.Formula = Formula
        Me.DataType = DataType
    End Sub

    Public Overrides Function ToString() As String
        Return Formula.ToString
    End Function

End Class
