' Records who made an update and where it came from, and collects the audit entries that the
' update produces, as a DataContract object. The first constructor serves desktop callers: it
' takes a user and a function key and sets SourceType to "A". The other two serve Live callers and
' turn SourceTypeEnum into a short code. AddNewAction builds each audit row with the context's
' UserID and FunctionKey and appends it to tblAuditEntryList.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports Tortenix.DataObject.Models

<DataContract()>
Public Class UpdateContext

    ''' <summary>
    ''' The enum only selects a code, and SourceType is stored as a string. Desktop updates get "A"
    ''' from the UserID/FunctionKey constructor, while LiveParent, LiveTeacher and LiveTeacherMobile
    ''' map to "P", "T" and "TM".
    ''' </summary>
    Public Enum SourceTypeEnum
        Tortenix
        LiveTeacher
        LiveParent
        LiveTeacherMobile
    End Enum

    <DataMember()>
    Public Property tblAuditEntryList As List(Of tblAuditEntry)

    <DataMember()>
    Public Property UserID() As Guid?

    <DataMember()>
    Public Property SourceType As String

    <DataMember()>
    Public Property FunctionKey As String

    Public Sub New(ByVal UserID As Guid?, ByVal FunctionKey As String)
        'NB Tortenix Constructor
        Me.UserID = UserID
        Me.FunctionKey = FunctionKey
        SourceType = "A"
    End Sub

    Public Sub New(ByVal ContextSourceType As SourceTypeEnum)
        'NB Zendevio Constructor not passing in user
        UserID = Nothing
        ' Live contexts carry an empty function key, not Nothing, so every audit row built from
        ' them holds "".
        FunctionKey = ""

        ' Only Live source types are accepted here. Tortenix throws, so desktop updates must
        ' use the UserID/FunctionKey constructor.
        Select Case ContextSourceType
            Case SourceTypeEnum.Tortenix
                Throw New InvalidOperationException("This constructor should not be used for Tortenix Desktop software updates")
            Case SourceTypeEnum.LiveParent
                SourceType = "P"
            Case SourceTypeEnum.LiveTeacher
                SourceType = "T"
            Case SourceTypeEnum.LiveTeacherMobile
                SourceType = "TM"
        End Select
    End Sub

    Public Sub New(ByVal ContextSourceType As SourceTypeEnum, ByVal UserID As Guid?)
        'NB Zendevio Constructor passing in user
        Me.UserID = UserID
        FunctionKey = ""

        ' This mapping repeats the one in the user-less constructor, and only UserID differs, so
        ' keep the two Select blocks in step.
        Select Case ContextSourceType
            Case SourceTypeEnum.Tortenix
                Throw New InvalidOperationException("This constructor should not be used for Tortenix Desktop software updates")
            Case SourceTypeEnum.LiveParent
                SourceType = "P"
            Case SourceTypeEnum.LiveTeacher
                SourceType = "T"
            Case SourceTypeEnum.LiveTeacherMobile
                SourceType = "TM"
        End Select
    End Sub

    Public Function AddNewAction(ByVal ActionDsc As String,
                                 ByVal RecordKey As String,
                                 ByVal RecordDsc As String,
                                 ByVal RecordID As Guid) As tblAuditEntry

        ' The row copies UserID and FunctionKey from this context, and EntryType is fixed at "A"
        ' for every row built here.
        Dim AERow As New tblAuditEntry(UserID, FunctionKey)
        AERow.EntryType = "A"
        AERow.EntryDsc = ActionDsc
        AERow.RecordDsc = RecordDsc
        AERow.RecordID = RecordID
        AERow.RecordKey = RecordKey

        ' The row is both appended and returned, so a caller can still set fields on it after it
        ' is listed.
        tblAuditEntryList.Add(AERow)

        Return AERow
    End Function

End Class
