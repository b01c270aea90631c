' Holds a serializable error report made of message, stack trace, exception text, method name and
' extra text, plus an optional nested ErrorContext for an inner error, so a whole error chain can
' travel as one object. The DataContract serializer and Json.NET both write only the six
' attributed properties, in Order 1 to 6.
Imports Newtonsoft.Json

''' <summary>
''' OptIn makes Json.NET serialize only members marked JsonProperty, so the private m_ backing
''' fields are never written twice.
''' </summary>
<Runtime.Serialization.DataContract, JsonObject(MemberSerialization.OptIn)>
Public Class ErrorContext
  Private m_Message As String
  Private m_StackTrace As String
  Private m_innerErrorContext As ErrorContext
  Private m_ExceptionString As String
  Private m_MethodName As String
  Private m_AdditionalInformation As String
  '
  <Runtime.Serialization.DataMember(Order:=1), JsonProperty()>
  Public Property Message() As String
    Get
      Return m_Message
    End Get
    Set(value As String)
      m_Message = value
    End Set
  End Property
  '
  <Runtime.Serialization.DataMember(Order:=2), JsonProperty()>
  Public Property StackTrace() As String
    Get
      Return m_StackTrace
    End Get
    Set(value As String)
      m_StackTrace = value
    End Set
  End Property
  '
  <Runtime.Serialization.DataMember(Order:=3), JsonProperty()>
  Public Property innerErrorContext() As ErrorContext
    Get
      Return m_innerErrorContext
    End Get
    Set(value As ErrorContext)
      m_innerErrorContext = value
    End Set
  End Property
  <Runtime.Serialization.DataMember(Order:=4), JsonProperty()>
  Public Property ExceptionString() As String
    Get
      Return m_ExceptionString
    End Get
    Set(value As String)
      m_ExceptionString = value
    End Set
  End Property
  <Runtime.Serialization.DataMember(Order:=5), JsonProperty()>
  Public Property MethodName() As String
    Get
      Return m_MethodName
    End Get
    Set(value As String)
      m_MethodName = value
    End Set
  End Property
  <Runtime.Serialization.DataMember(Order:=6), JsonProperty()>
  Public Property AdditionalInformation() As String
    Get
      Return m_AdditionalInformation
    End Get
    Set(value As String)
      m_AdditionalInformation = value
    End Set
  End Property
  ''' <summary>
  ''' Leaves every field Nothing, which is what a deserializer starts from.
  ''' </summary>
  Public Sub New() : End Sub
  Public Sub New(ByVal Message As String)
    Me.Message = Message
    ' The message constructor sets the remaining strings to empty text rather than Nothing.
    StackTrace = ""
    innerErrorContext = Nothing
    ExceptionString = ""
    MethodName = ""
    AdditionalInformation = ""
  End Sub

End Class
