' Groups the reply envelopes a server sends back to clients as classes nested inside
' ServerReplyContext, which has no members of its own. Each envelope inherits from h, which
' carries a Success flag, a ResultInformation text and an ErrorContext. Each subclass adds its own
' payload: a single object, a list, a dictionary, cache sync lists or a byte array. Every class is
' marked for DataContract and for Json.NET opt-in serialization, so only members tagged with
' DataMember and JsonProperty are written. h can also be turned into a TaskReplyContext or a bare
' h, and it can mark a DTO as added after a successful call.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.DataObject.Models

Public Class ServerReplyContext
   ''' <summary>
   ''' This is for non-Task Call
   ''' </summary>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class h

      Private m_Success As Boolean
      ''' <summary>
      ''' Defaults to False, so a reply counts as failed until the server sets it; AcceptIfNoError
      ''' and both conversion methods read this flag.
      ''' </summary>
      <DataMember(Order:=1)> <JsonProperty> Public Property Success() As Boolean
         Get
            Return m_Success
         End Get
         Set(value As Boolean)
            m_Success = value
         End Set
      End Property

      Private m_ResultInformation As String
      ''' <summary>
      ''' Neither TaskReplyContext nor ToServerReplyContext carries this text over; both pass on
      ''' only Success and ErrorContext.
      ''' </summary>
      <DataMember(Order:=2)> <JsonProperty> Public Property ResultInformation() As String
         Get
            Return m_ResultInformation
         End Get
         Set(value As String)
            m_ResultInformation = value
         End Set
      End Property

      Private m_ErrorContext As ErrorContext
      <DataMember(Order:=3)> <JsonProperty> Public Property ErrorContext() As ErrorContext
         Get
            Return m_ErrorContext
         End Get
         Set(value As ErrorContext)
            m_ErrorContext = value
         End Set
      End Property

      ''' <summary>
      ''' Builds a TaskReplyContext from this reply. Its AdditionalInformation and MethodName stay
      ''' Nothing and LoginExpired stays False, because only Success and ErrorContext are set.
      ''' </summary>
      Public Function TaskReplyContext() As TaskReplyContext
         Return New TaskReplyContext With {.Success = Me.Success, .ErrorContext = Me.ErrorContext}
      End Function

      ''' <summary>
      ''' Always returns a new base h, even when called on a subclass such as
      ''' ServerListReplyContext. The payload and ResultInformation are dropped, and only Success
      ''' and ErrorContext are kept.
      ''' </summary>
      Public Function ToServerReplyContext() As ServerReplyContext.h
         Return New h With {.Success = Me.Success, .ErrorContext = Me.ErrorContext}
      End Function

      ''' <summary>
      ''' Sets the DTO's ObjectState to Added only when Success is True; on failure the DTO is left
      ''' untouched. A Nothing dto therefore raises NullReferenceException only on the success path.
      ''' </summary>
      Public Sub AcceptIfNoError(dto As dtoBase)
         If Me.Success Then dto.ObjectState = ObjectState.Added
      End Sub

   End Class

   ''' <summary>
   ''' For simple Task class response
   ''' </summary>
   ''' <typeparam name="T">Single Class</typeparam>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerSimpleObjectReplyContext(Of T)
      Inherits h
      ''' <summary>
      ''' DTO List of single instance for one table response
      ''' </summary>
      ''' <remarks></remarks>

      Private m_SimpleObject As T
      ''' <summary>
      ''' DataContractSerializer writes base-class members before derived ones, so Order 1 here
      ''' comes after h's members and does not clash with Success.
      ''' </summary>
      <DataMember(Order:=1)> <JsonProperty> Public Property SimpleObject() As T
         Get
            Return m_SimpleObject
         End Get
         Set(value As T)
            m_SimpleObject = value
         End Set
      End Property

   End Class


   ''' <summary>
   ''' For Lookup Cache Single Class Response
   ''' </summary>
   ''' <typeparam name="T"></typeparam>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerObjectReplyContext(Of T)
      Inherits h
      ''' <summary>
      ''' DTO List of single instance for one table response
      ''' </summary>
      ''' <remarks></remarks>

      Private m_DTO As T
      ''' <summary>
      ''' Holds one T, just as SimpleObject does in ServerSimpleObjectReplyContext; the two differ
      ''' on the wire only by member name.
      ''' </summary>
      <DataMember(Order:=1)> <JsonProperty> Public Property DTO() As T
         Get
            Return m_DTO
         End Get
         Set(value As T)
            m_DTO = value
         End Set
      End Property

   End Class
   ''' <summary>
   ''' For requesting Task Call list
   ''' </summary>
   ''' <typeparam name="dtoBase">DTO to response to Client</typeparam>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerListReplyContext(Of dtoBase)
      Inherits h

      ''' <summary>
      ''' dtoBase is a type parameter here, not the imported dtoBase class, so any type can be
      ''' supplied and nothing restricts the list to DTOs.
      ''' </summary>
      Private m_DTOList As List(Of dtoBase)
      <DataMember(Order:=1)> <JsonProperty> Public Property DTOList() As List(Of dtoBase)
         Get
            Return m_DTOList
         End Get
         Set(value As List(Of dtoBase))
            m_DTOList = value
         End Set
      End Property

      Private m_TotalRecordCount As Integer
      ''' <summary>
      ''' Set separately from DTOList, and nothing here ties it to DTOList.Count; it stays 0 unless
      ''' a caller assigns it.
      ''' </summary>
      <DataMember(Order:=2)> <JsonProperty> Public Property TotalRecordCount() As Integer
         Get
            Return m_TotalRecordCount
         End Get
         Set(value As Integer)
            m_TotalRecordCount = value
         End Set
      End Property

      ''' <summary>
      ''' Starts with an empty list, so a new reply serializes an empty array instead of null.
      ''' DataContractSerializer does not run constructors when deserializing, so on that path an
      ''' absent member leaves DTOList as Nothing.
      ''' </summary>
      Public Sub New()
         DTOList = New List(Of dtoBase)
      End Sub
   End Class

   ''' <summary>
   ''' For Sync DTO call
   ''' </summary>
   ''' <typeparam name="dtoBase">DTO to response to Client</typeparam>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerSyncReplyContext(Of dtoBase)
      Inherits h

      ''' <summary>
      ''' As in ServerListReplyContext, dtoBase is an unconstrained type parameter that shadows the
      ''' imported class name.
      ''' </summary>
      Private m_DTOList As List(Of dtoBase)
      <DataMember(Order:=1)> <JsonProperty> Public Property DTOList() As List(Of dtoBase)
         Get
            Return m_DTOList
         End Get
         Set(value As List(Of dtoBase))
            m_DTOList = value
         End Set
      End Property

      Private m_SyncTime As DateTime
      ''' <summary>
      ''' Stays DateTime.MinValue until a caller sets it; the constructor only creates the list.
      ''' </summary>
      <DataMember(Order:=2)> <JsonProperty> Public Property SyncTime() As DateTime
         Get
            Return m_SyncTime
         End Get
         Set(value As DateTime)
            m_SyncTime = value
         End Set
      End Property

      Public Sub New()
         DTOList = New List(Of dtoBase)
      End Sub
   End Class

   ''' <summary>
   ''' To request a list of a single object
   ''' </summary>
   ''' <typeparam name="T">The simple object type to response to client</typeparam>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerSimpleListReplyContext(Of T)
      Inherits h

      Private m_ObjectList As List(Of T)
      <DataMember(Order:=1)> <JsonProperty> Public Property ObjectList() As List(Of T)
         Get
            Return m_ObjectList
         End Get
         Set(value As List(Of T))
            m_ObjectList = value
         End Set
      End Property

      ''' <summary>
      ''' An empty ObjectList lets callers Add items straight away without a null check.
      ''' </summary>
      Public Sub New()
         ObjectList = New List(Of T)
      End Sub
   End Class

   ''' <summary>
   ''' For requesting Task Call list
   ''' </summary>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerDictionaryReplyContext(Of T1, T2)
      Inherits h

      Private m_DTOList As Dictionary(Of T1, T2)
      ''' <summary>
      ''' Json.NET writes a dictionary as a JSON object keyed by each key's string form. Adding a
      ''' duplicate key with Add throws ArgumentException.
      ''' </summary>
      <DataMember(Order:=1)> <JsonProperty> Public Property DTOList() As Dictionary(Of T1, T2)
         Get
            Return m_DTOList
         End Get
         Set(value As Dictionary(Of T1, T2))
            m_DTOList = value
         End Set
      End Property

      Public Sub New()
         ' Created empty, like the lists in the sibling replies, so callers can add entries
         ' without a null check.
         DTOList = New Dictionary(Of T1, T2)
      End Sub
   End Class

   ''' <summary>
   ''' This is used to response to Client for Lookup Cache Sync list
   ''' </summary>
   ''' <remarks></remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerLKCacheReplyContext
      Inherits h

      Private m_DatabaseMajor As Integer
      ''' <summary>
      ''' Plain integer sent alongside the cache list; it stays 0 unless set.
      ''' </summary>
      <DataMember(Order:=1)> <JsonProperty> Public Property DatabaseMajor As Integer
         Get
            Return m_DatabaseMajor
         End Get
         Set(value As Integer)
            m_DatabaseMajor = value
         End Set
      End Property

      Private m_CacheList As Dictionary(Of String, DateTime)
      ''' <summary>
      ''' Maps a string key to a DateTime. Both keys and values are whatever the caller stores; this
      ''' class does not interpret them.
      ''' </summary>
      <DataMember(Order:=2), JsonProperty> Public Property CacheList As Dictionary(Of String, DateTime)
         Get
            Return m_CacheList
         End Get
         Set(value As Dictionary(Of String, DateTime))
            m_CacheList = value
         End Set
      End Property
      Public Sub New()
         ' Date is the Visual Basic alias for DateTime, so this matches the declared property type
         ' exactly.
         Me.CacheList = New Dictionary(Of String, Date)
      End Sub
   End Class
   ''' <summary>
   ''' Reply Context for Sync Cache New.
   ''' </summary>
   ''' <remarks>This sort of context will be used to response the Sync Cache List call
   ''' Which first time will be called without any parameter. Version of Domain and Remote Client
   ''' can reply invalid, if the version is not synced.
   ''' </remarks>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerSyncCacheReplyContext
      Inherits h

      Private m_DatabaseMajor As Integer
      ''' <summary>
      ''' Same name and order as in ServerLKCacheReplyContext, so both replies place DatabaseMajor
      ''' first after the base members.
      ''' </summary>
      <DataMember(Order:=1)> <JsonProperty> Public Property DatabaseMajor() As Integer
         Get
            Return m_DatabaseMajor
         End Get
         Set(value As Integer)
            m_DatabaseMajor = value
         End Set
      End Property

      Private m_CacheList As List(Of CacheListItem)
      ''' <summary>
      ''' Unlike ServerLKCacheReplyContext, this uses a list of structures, so the same table name
      ''' can appear more than once.
      ''' </summary>
      <DataMember(Order:=2), JsonProperty> Public Property CacheList As List(Of CacheListItem)
         Get
            Return m_CacheList
         End Get
         Set(value As List(Of CacheListItem))
            m_CacheList = value
         End Set
      End Property
      Private m_DeleteList As List(Of CacheDelete)
      ''' <summary>
      ''' Each entry pairs a table name with a record Guid; the list is sent after CacheList, in
      ''' DataMember order 3.
      ''' </summary>
      <DataMember(Order:=3), JsonProperty> Public Property DeleteList As List(Of CacheDelete)
         Get
            Return m_DeleteList
         End Get
         Set(value As List(Of CacheDelete))
            m_DeleteList = value
         End Set
      End Property

      Private m_LastSyncDateTime As DateTime
      <DataMember(Order:=4), JsonProperty> Public Property LastSyncDateTime As DateTime
         Get
            Return m_LastSyncDateTime
         End Get
         Set(value As DateTime)
            m_LastSyncDateTime = value
         End Set
      End Property

      ''' <summary>
      ''' Both lists start empty, and LastSyncDateTime stays DateTime.MinValue until set.
      ''' </summary>
      Public Sub New()
         Me.CacheList = New List(Of CacheListItem)
         Me.DeleteList = New List(Of CacheDelete)
      End Sub
      ''' <summary>
      ''' Dim inside a Structure declares public fields. These structures carry no DataContract
      ''' attribute, and Json.NET serializes public fields by default.
      ''' </summary>
      Public Structure CacheDelete
         Dim TableName As String
         Dim RecordID As Guid
      End Structure
      ''' <summary>
      ''' Pairs a table name with a DateTime; as a value type, each item is copied when it is read
      ''' from the list.
      ''' </summary>
      Public Structure CacheListItem
         Dim TableName As String
         Dim LastChanged As DateTime
      End Structure
   End Class
   ''' <summary>
   ''' Reply carrying a tracking version, a string-to-integer map, two counts and a request Guid;
   ''' only ColumnList is created by the constructor.
   ''' </summary>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerSyncRequestReplyContext
      Inherits h
      Private m_DatabaseTrackingVersion As Integer
      <DataMember(Order:=1), JsonProperty> Public Property DatabaseTrackingVersion As Integer
         Get
            Return m_DatabaseTrackingVersion
         End Get
         Set(value As Integer)
            m_DatabaseTrackingVersion = value
         End Set
      End Property
      Private m_ColumnList As Dictionary(Of String, Integer)
      ''' <summary>
      ''' tableName,Length tracking versioNNo
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      <DataMember(Order:=2), JsonProperty> Public Property ColumnList As Dictionary(Of String, Integer)
         Get
            Return m_ColumnList
         End Get
         Set(value As Dictionary(Of String, Integer))
            m_ColumnList = value
         End Set
      End Property

      Private m_ColumnValueCount As Integer
      ''' <summary>
      ''' Separate counter that is not computed from ColumnList; it stays 0 unless assigned.
      ''' </summary>
      <DataMember(Order:=3), JsonProperty> Public Property ColumnValueCount As Integer
         Get
            Return m_ColumnValueCount
         End Get
         Set(value As Integer)
            m_ColumnValueCount = value
         End Set
      End Property

      Private m_ByteCount As Integer
      ''' <summary>
      ''' Also set independently, with no link to any array in this class.
      ''' </summary>
      <DataMember(Order:=4), JsonProperty> Public Property ByteCount As Integer
         Get
            Return m_ByteCount
         End Get
         Set(value As Integer)
            m_ByteCount = value
         End Set
      End Property
      Private m_SyncRequestID As Guid
      <DataMember(Order:=5), JsonProperty> Public Property SyncRequestID As Guid
         Get
            Return m_SyncRequestID
         End Get
         Set(value As Guid)
            m_SyncRequestID = value
         End Set
      End Property

      ''' <summary>
      ''' Only ColumnList is created; the three integers stay 0 until a caller sets them.
      ''' </summary>
      Public Sub New()
         Me.ColumnList = New Dictionary(Of String, Integer)
      End Sub
   End Class
   ''' <summary>
   ''' Reply for raw data transfer: one integer size plus a byte array, with no constructor.
   ''' </summary>
   <DataContract()> <JsonObject(MemberSerialization.OptIn)> _
   Public Class ServerSyncGetDataReplyContext
      Inherits h

      Private m_TotalDataSize As Integer
      ''' <summary>
      ''' Nothing here ties this value to ByteArray.Length; the caller sets both.
      ''' </summary>
      <DataMember(Order:=1), JsonProperty> Public Property TotalDataSize As Integer
         Get
            Return m_TotalDataSize
         End Get
         Set(value As Integer)
            m_TotalDataSize = value
         End Set
      End Property

      Private m_ByteArray As Byte()
      ''' <summary>
      ''' Json.NET writes a Byte() as a Base64 string. The array stays Nothing until it is assigned,
      ''' because the class has no constructor.
      ''' </summary>
      <DataMember(Order:=2), JsonProperty> Public Property ByteArray As Byte()
         Get
            Return m_ByteArray
         End Get
         Set(value As Byte())
            m_ByteArray = value
         End Set
      End Property
   End Class
End Class
