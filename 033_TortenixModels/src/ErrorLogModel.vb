' Holds one error-log record for serialization. The constructor fills each field with a starting
' value: a fresh Guid, empty strings, the current local time, no user and not archived. The three
' overrides give the record-card base class this record's description, table name and key.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class ErrorLogModel
    Inherits RecordCardBaseModel
    ''' <summary>
    ''' Guid ID of ErrorLog (Base model ID property is tied to this one)
    ''' </summary>
    <DataMember()>
    Property ErrorLog As Guid
    <DataMember()>
    Property ErrorLogDsc As String
    <DataMember()>
    Property Message As String
    <DataMember()>
    Property StaceTrace As String
    <DataMember()>
    Property MethodName As String
    <DataMember()>
    Property AdditionalInformation As String
    <DataMember()>
    Property DateTimeStamp As Date
    ''' <summary>
    ''' User Id (or null Guid value)
    ''' </summary>
    <DataMember()>
    Property UserID As Guid?

    Public Sub New()

        ErrorLog = Guid.NewGuid
        ErrorLogDsc = ""
        Message = ""
        StaceTrace = ""
        MethodName = ""
        AdditionalInformation = ""
        ' The stamp comes from the local clock when the model is built, so a caller logging an
        ' earlier or later moment must overwrite it.
        DateTimeStamp = Now
        ' Nothing leaves the nullable Guid without a value, which is distinct from Guid.Empty.
        UserID = Nothing
        Archive = False
    End Sub


    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return ErrorLogDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblErrorLog"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            ' Returns the Guid made in the constructor, so each new instance reports a different
            ' key until a caller assigns one.
            Return ErrorLog
        End Get
    End Property

End Class
