' Records one logged error as a serializable row keyed by ErrorLog. Each row holds the message,
' the stack trace text, the method name, extra detail, a timestamp and the first and last name
' stored with it.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKErrorLogModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ErrorLog As Guid

    <DataMember>
    Public Property ErrorLogDsc As String

    <DataMember>
    Public Property Message As String

    <DataMember>
    Public Property StaceTrace As String

    <DataMember>
    Public Property MethodName As String

    <DataMember>
    Public Property AdditionalInformation As String

    <DataMember>
    Public Property DateTimeStamp As Date

    ''' <summary>
    ''' ZendevioID is nullable, so an entry can be stored with no value here.
    ''' </summary>
    <DataMember>
    Public Property ZendevioID As Guid?

    <DataMember>
    Public Property FirstName As String

    <DataMember>
    Public Property LastName As String

    ''' <summary>
    ''' Unlike the other properties, Archive carries no DataMember attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ErrorLog
        End Get
    End Property
End Class
