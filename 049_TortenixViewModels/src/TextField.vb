Imports System.ComponentModel

''' <summary>
''' Text field whose shown text is DataValue. Only a DataValue change calls SetModified.
''' LinkedDetailField and EmbeddedDataFields only raise a change notification.
''' </summary>
Public Class TextField
  Inherits BaseField
  '============================================================================================================
  '== Private Member Variables
  '============================================================================================================
  Private m_LinkedDetailField As String
  Private m_EmbeddedDataFields As Boolean
  Private m_DataValue As String

  <Category("Data")>
  <Browsable(True)>
  <[ReadOnly](False)>
  <Description("The text displayed in this field")>
  Public Property DataValue As String
    Get
      Return m_DataValue
    End Get
    Set(value As String)
      ' The notification and the modified flag follow only when ChangePropertyValue reports a
      ' change.
      If ChangePropertyValue(m_DataValue, value) Then
        RaisePropertyChanged("DataValue")
        SetModified()
      End If
    End Set
  End Property

  '============================================================================================================
  '== Public Properties
  '============================================================================================================
  <Browsable(False)>
  Public Property LinkedDetailField As String
    Get
      Return m_LinkedDetailField
    End Get
    Set(value As String)
      If ChangePropertyValue(m_LinkedDetailField, value) Then
        RaisePropertyChanged("LinkedDetailField")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the property grid. Changing it notifies but does not call SetModified.
  ''' </summary>
  <Browsable(False)>
  Public Property EmbeddedDataFields As Boolean
    Get
      Return m_EmbeddedDataFields
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_EmbeddedDataFields, value) Then
        RaisePropertyChanged("EmbeddedDataFields")
      End If
    End Set
  End Property

  '============================================================================================================
  '== Constructors
  '============================================================================================================
  Public Sub New(Parent As SubArea, DefaultName As String)
    MyBase.New(Parent, DisplayObjectTypeEnum.TextField, DefaultName)
    ' Goes through the property setter rather than the field, so the same change rules as a user
    ' edit apply.
    DataValue = ""
  End Sub

  Public Sub New(Parent As SubArea, DefaultName As String, DataType As Type, DataValue As String)
    MyBase.New(Parent, DisplayObjectTypeEnum.TextField, DefaultName, DataType)
    ' Me is required because the parameter has the same name as the property. Without it the value
    ' would go to the parameter.
    Me.DataValue = DataValue
  End Sub

  ''' <summary>
  ''' Copies the base field state first, then the text values. DataValue is assigned through the
  ''' target's setter, so its change logic runs on the clone.
  ''' </summary>
  Public Sub CloneTextField(ClonedTextField As TextField)
    CloneBaseField(ClonedTextField)
    ClonedTextField.LinkedDetailField = LinkedDetailField
    ClonedTextField.EmbeddedDataFields = EmbeddedDataFields
    ClonedTextField.DataValue = Me.DataValue
  End Sub

  '============================================================================================================
  '== Public Methods
  '============================================================================================================
  Public Function ConvertToDataField() As LocalField
    Dim NewDataField As New LocalField(Me.Parent, Name)
    MyBase.CloneBaseField(NewDataField)

    Return NewDataField
  End Function

End Class
