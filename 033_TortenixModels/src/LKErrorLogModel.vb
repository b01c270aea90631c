''' <summary>
''' Holds one logged error row with its message, stack text, method name, time stamp and user name
''' fields, and exposes its ErrorLog Guid as the ILKRowBaseModel ID.
''' </summary>
Public Class LKErrorLogModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements ILKRowBaseModel

  Public Property ErrorLog() As Guid
  Public Property ErrorLogDsc() As String
  Public Property Message() As String
  Public Property StaceTrace() As String
  Public Property MethodName() As String
  Public Property AdditionalInformation() As String
  Public Property DateTimeStamp() As DateTime
  ''' <summary>
  ''' Nullable, so a row may have no user Guid and the value may be Nothing.
  ''' </summary>
  Public Property UserID() As Guid?
  Public Property FirstName() As String
  Public Property LastName() As String
  Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return ErrorLog
    End Get
  End Property
End Class
