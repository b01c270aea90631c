' Carries the per-call settings a client sends with a server request: connection key, culture,
' database instance, three data-manager instance choices, function key and user ID. Serialization
' sees only the DataMember properties. Callers fill it through the setters, from a list of named
' arguments, or from a single-letter database code. ToString reports only the instance choices.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text

<Global.System.Runtime.Serialization.DataContractAttribute()>
Public Class ServerCallContext
  Private m_ConnectionKey As Guid
  Private m_Culture As String
  Private m_ZendevioDatabaseInstance As DatabaseInstanceEnum
  Private m_ZendevioDataMgrInstance As DataMgrInstanceEnum
  Private m_FrameworkDataMgrInstance As DataMgrInstanceEnum
  Private m_ProductDataMgrInstance As DataMgrInstanceEnum
  Private m_FunctionKey As String
  Private m_UserID As Guid

  <Runtime.Serialization.DataMember()>
  Public Property ConnectionKey() As Guid
    Get
      Return m_ConnectionKey
    End Get
    Set(value As Guid)
      m_ConnectionKey = value
    End Set
  End Property

  <Runtime.Serialization.DataMember()>
  Public Property Culture() As String
    Get
      Return m_Culture
    End Get
    Set(value As String)
      m_Culture = value
    End Set
  End Property

  <Runtime.Serialization.DataMember()>
  Public Property ZendevioDatabaseInstance() As DatabaseInstanceEnum
    Get
      Return m_ZendevioDatabaseInstance
    End Get
    Set(value As DatabaseInstanceEnum)
      m_ZendevioDatabaseInstance = value
    End Set
  End Property

  <Runtime.Serialization.DataMember()>
  Public Property ZendevioDataMgrInstance() As DataMgrInstanceEnum
    Get
      Return m_ZendevioDataMgrInstance
    End Get
    Set(value As DataMgrInstanceEnum)
      m_ZendevioDataMgrInstance = value
    End Set
  End Property


  <Runtime.Serialization.DataMember()>
  Public Property FrameworkDataMgrInstance() As DataMgrInstanceEnum
    Get
      Return m_FrameworkDataMgrInstance
    End Get
    Set(value As DataMgrInstanceEnum)
      m_FrameworkDataMgrInstance = value
    End Set
  End Property

  <Runtime.Serialization.DataMember()>
  Public Property ProductDataMgrInstance() As DataMgrInstanceEnum
    Get
      Return m_ProductDataMgrInstance
    End Get
    Set(value As DataMgrInstanceEnum)
      m_ProductDataMgrInstance = value
    End Set
  End Property

  <Runtime.Serialization.DataMember()>
  Public Property FunctionKey() As String
    Get
      Return m_FunctionKey
    End Get
    Set(value As String)
      m_FunctionKey = value
    End Set
  End Property

  <Runtime.Serialization.DataMember()>
  Public Property UserID() As Guid
    Get
      Return m_UserID
    End Get
    Set(value As Guid)
      m_UserID = value
    End Set
  End Property

  Public Sub New()
  End Sub

  Public Sub New(Args As List(Of KeyValuePair(Of String, Object)))
    ' Culture is taken from the caller's current culture, for example "en-GB", and no key in the
    ' list changes it.
    Culture = CultureInfo.CurrentCulture.Name
    ' Keys must match exactly and case-sensitively; unknown keys are ignored, a repeated key keeps
    ' its last value, and missing keys leave the field at its default, such as Guid.Empty.
    For Each Item In Args
      Select Case Item.Key
        Case "ZendevioDatabaseInstance"
          Me.ZendevioDatabaseInstance = DirectCast(Item.Value, DatabaseInstanceEnum)
        Case "ZendevioDataMgrInstance"
          Me.ZendevioDataMgrInstance = DirectCast(Item.Value, DataMgrInstanceEnum)
        Case "FrameworkDataMgrInstance"
          Me.FrameworkDataMgrInstance = DirectCast(Item.Value, DataMgrInstanceEnum)
        Case "ProductDataMgrInstance"
          Me.ProductDataMgrInstance = DirectCast(Item.Value, DataMgrInstanceEnum)
        Case "FunctionKey"
          ' Convert.ToString turns a Nothing value into an empty string.
          Me.FunctionKey = Convert.ToString(Item.Value)
        Case "UserID"
          Me.UserID = CType(Item.Value, Guid)
        Case "ConnectionKey"
          Me.ConnectionKey = CType(Item.Value, Guid)
      End Select
    Next

  End Sub
  ''' <summary>
  ''' Only "S", "P" and "L" are recognised, case-sensitively; any other code leaves the instance at
  ''' its default, and this constructor does not set Culture.
  ''' </summary>
  Public Sub New(DatabaseType As String)
    Select Case DatabaseType
      Case "S"
        Me.ZendevioDatabaseInstance = DatabaseInstanceEnum.Staging
      Case "P"
        Me.ZendevioDatabaseInstance = DatabaseInstanceEnum.Production
      Case "L"
        Me.ZendevioDatabaseInstance = DatabaseInstanceEnum.Local
    End Select
  End Sub

  ''' <summary>
  ''' Lists the database and data-manager instances with a blank line after the first, leaving out
  ''' keys, user and culture.
  ''' </summary>
  Public Overrides Function ToString() As String
    Dim sb As StringBuilder
    sb = New StringBuilder()
    sb.AppendLine("ZendevioDatabaseInstance = " + ZendevioDatabaseInstance.ToString)
    sb.AppendLine("")
    sb.AppendLine("ZendevioDataMgrInstance = " + ZendevioDataMgrInstance.ToString)
    sb.AppendLine("FrameworkDataMgrInstance = " + FrameworkDataMgrInstance.ToString)
    sb.AppendLine("ProductDataMgrInstance = " + ProductDataMgrInstance.ToString)
    Return sb.ToString
  End Function
End Class
