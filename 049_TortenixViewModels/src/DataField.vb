' A report field bound to a data-source column. DataColumn names the column and is a design
' setting that marks the object modified, while DataValue holds a value and only raises a change
' notice. Construction either leaves the column empty or takes it together with a data type that
' sets BaseField's format defaults.
Imports System.ComponentModel
Public Class DataField
    Inherits BaseField

    Private m_DataColumn As String
    Private m_DataValue As Object

    <Category("Data")> _
    <Browsable(True)> _
    <[ReadOnly](False)>
    <Description("The datasource column name bound to this field")> _
    Public Property DataColumn As String
        Get
            Return m_DataColumn
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DataColumn, value) Then
                RaisePropertyChanged(NameOf(DataColumn))
                SetModified()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Hidden from the property grid; changing it does not call SetModified.
    ''' </summary>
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
        MyBase.New(Parent, DisplayObjectTypeEnum.DataField, DefaultName)
        DataColumn = ""
        DataValue = Nothing
    End Sub

    Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, Data As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.DataField, DefaultName, DataType)
        DataColumn = Data
        DataValue = Nothing
    End Sub

    ''' <summary>
    ''' Copies the base settings and the column name; DataValue is not copied.
    ''' </summary>
    Public Sub CloneDataField(ByRef ClonedField As DataField)
        CloneBaseField(ClonedField)
        ClonedField.DataColumn = DataColumn
    End Sub



End Class
