' A report field identified by a SpecialFieldType value. Neither constructor passes a data type,
' so BaseField leaves DataType as String, Format empty and alignment left.
Imports System.ComponentModel
Public Class SpecialField
    Inherits BaseField

    Private m_SpecialFieldType As SpecialFieldTypeEnum

    <Category("Design")>
    <Browsable(True)>
    <[ReadOnly](True)>
    <Description("Type of Special Field")>
    Public Property SpecialFieldType As SpecialFieldTypeEnum
        Get
            Return m_SpecialFieldType
        End Get
        Set(value As SpecialFieldTypeEnum)
            If ChangePropertyValue(m_SpecialFieldType, value) Then
                RaisePropertyChanged(NameOf(SpecialFieldType))
                SetModified()
            End If
        End Set
    End Property

    Public Sub New(Parent As SubArea, DefaultName As String)
        MyBase.New(Parent, DisplayObjectTypeEnum.SpecialField, DefaultName)
    End Sub

    ''' <summary>
    ''' Writes the backing field directly, so setting the type at construction raises no change
    ''' notice and does not call SetModified.
    ''' </summary>
    Public Sub New(Parent As SubArea, DefaultName As String, SpecialFieldType As SpecialFieldTypeEnum)
        MyBase.New(Parent, DisplayObjectTypeEnum.SpecialField, DefaultName)
        m_SpecialFieldType = SpecialFieldType
    End Sub

    Public Sub CloneSpecialField(ByRef ClonedField As SpecialField)
        CloneBaseField(ClonedField)
        ClonedField.SpecialFieldType = SpecialFieldType
    End Sub
End Class
