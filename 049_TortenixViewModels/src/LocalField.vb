' A report field tied to a local field definition named by LocalFieldName, which is a design
' setting and marks the object modified. DataValue holds a value and only raises a change notice.
' The short constructor leaves the name unset; the longer one also gives BaseField a data type for
' its format defaults.
Imports System.ComponentModel
Public Class LocalField
    Inherits BaseField

    Private m_LocalFieldName As String
    Private m_DataValue As Object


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

    ''' <summary>
    ''' Read-only in the property grid; code sets it through the constructor, the clone or this
    ''' setter.
    ''' </summary>
    <Category("Data")> _
    <Browsable(True)> _
    <[ReadOnly](True)>
    <Description("The local field definition")> _
    Public Property LocalFieldName As String
        Get
            Return m_LocalFieldName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_LocalFieldName, value) Then
                RaisePropertyChanged(NameOf(LocalFieldName))
                SetModified()
            End If
        End Set
    End Property

    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.LocalField, DefaultName)
    End Sub

    Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, LocalFieldName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.LocalField, DefaultName, DataType)
        Me.LocalFieldName = LocalFieldName
    End Sub

    ''' <summary>
    ''' Copies the base settings and LocalFieldName; DataValue is not copied.
    ''' </summary>
    Public Sub CloneField(ByRef ClonedField As LocalField)
        CloneBaseField(ClonedField)
        ClonedField.LocalFieldName = LocalFieldName
    End Sub
End Class
