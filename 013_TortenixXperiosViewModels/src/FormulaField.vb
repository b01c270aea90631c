' A report field that shows the result of a named formula. FormulaName identifies the formula, and
' setting DataValue raises a change notice but no modified mark. The short constructor leaves
' FormulaName unset; the longer one passes a data type to BaseField for its format defaults.
Imports System.ComponentModel
Public Class FormulaField
    Inherits BaseField

    Private m_FormulaName As String
    Private m_DataValue As Object

    ''' <summary>
    ''' Read-only in the property grid, yet code can still assign it through this setter.
    ''' </summary>
    <Category("Data")> _
    <Browsable(True)> _
    <[ReadOnly](True)>
    <Description("The formula field definition")> _
    Public Property FormulaName As String
        Get
            Return m_FormulaName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_FormulaName, value) Then
                RaisePropertyChanged(NameOf(FormulaName))
                SetModified()
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property DataValue As Object
        Get
            Return m_DataValue
        End Get
        Set(value As Object)
            If ChangePropertyValue(m_DataValue, value) Then
                RaisePropertyChanged(NameOf(DataValue))
            End If
        End Set
    End Property

    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.FormulaField, DefaultName)
    End Sub

    Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, FormulaName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.FormulaField, DefaultName, DataType)
        Me.FormulaName = FormulaName
    End Sub

    ''' <summary>
    ''' Copies the base settings and FormulaName; DataValue is not copied.
    ''' </summary>
    Public Sub CloneField(ByRef ClonedField As FormulaField)
        CloneBaseField(ClonedField)
        ClonedField.FormulaName = FormulaName
    End Sub

End Class
