''' <summary>
''' Carries no serialization attributes, so Json.NET writes every public property, unlike the
''' opt-in replies.
''' </summary>
Public Class TaskReplyContext

   ''' <summary>
   '''   The result, but unknow or not processed yet.
   ''' </summary>
   ''' <remarks></remarks>
   Private m_Success As Boolean
   ''' <summary>
   ''' Defaults to False, which per the note above also covers a result not processed yet, so
   ''' False alone does not prove a failure.
   ''' </summary>
   Public Property Success() As Boolean
      Get
         Return m_Success
      End Get
      Set(value As Boolean)
         m_Success = value
      End Set
   End Property

   Private m_ErrorContext As ErrorContext
   Public Property ErrorContext() As ErrorContext
      Get
         Return m_ErrorContext
      End Get
      Set(value As ErrorContext)
         m_ErrorContext = value
      End Set
   End Property


   ''' <summary>
   '''   For Additional information like link file path of DTX
   ''' </summary>
   ''' <remarks></remarks>
   Private m_AdditionalInformation As String
   Public Property AdditionalInformation() As String
      Get
         Return m_AdditionalInformation
      End Get
      Set(value As String)
         m_AdditionalInformation = value
      End Set
   End Property

   ''' <summary>
   '''   Notify that login token has been expired. Client must try ReLogin in 5 seconds and go back offline mode.
   ''' </summary>
   ''' <remarks></remarks>
   Private m_LoginExpired As Boolean
   Public Property LoginExpired() As Boolean
      Get
         Return m_LoginExpired
      End Get
      Set(value As Boolean)
         m_LoginExpired = value
      End Set
   End Property

   ''' <summary>
   ''' This is useful for Task Call.
   ''' </summary>
   ''' <remarks></remarks>
   Private m_MethodName As String
   Public Property MethodName() As String
      Get
         Return m_MethodName
      End Get
      Set(value As String)
         m_MethodName = value
      End Set
   End Property

End Class
