' Describes a centre that extends ContactBaseModel and reuses the contact's ID as its own key. It
' also has optional area, manager and prospectus links and an in-memory list of VenueRoomModel
' rooms. AddVenueRoom builds a room tied to this centre through VenueID and appends it to the
' list. GetCreateSQLite returns the table creation, one index for each key column and the
' tblSyncTables registration; the rooms have no column here.
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Metadata
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class CentreModel
    Inherits ContactBaseModel

    <DataMember>
    Public Property CentreID As Guid

    <DataMember>
    Public Property Area As Guid?

    <DataMember>
    Public Property Manager As Guid?

    <DataMember>
    Public Property Prospectus As Guid?

    ''' <summary>
    ''' Returns the Area Guid as text, not as a readable name.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Area.ToString
        End Get
    End Property


    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblCentre"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return CentreID
        End Get
    End Property


    <DataMember>
    Public Property VenueRoomModels As List(Of VenueRoomModel)

    Public Sub New()
        MyBase.New()
        ' Read after MyBase.New(), so the centre takes its key from ContactModel.ContactID and the
        ' centre and contact share one Guid. Assigning CentreID afterwards separates the two
        ' values.
        CentreID = ContactModel.ContactID
        ' All three links start as Nothing and map to NULL-able text columns.
        Area = Nothing
        Manager = Nothing
        Prospectus = Nothing
        Archive = False
        VenueRoomModels = New List(Of VenueRoomModel)
    End Sub

    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim ThisTable As String = "tblCentre"
        If UseMasterDatabase Then
            ThisTable = ThisTable & "Master"
        End If
        Dim ret As New List(Of String)

        Dim SQL As New StringBuilder
        SQL.AppendLine("CREATE TABLE " & ThisTable & "(")
        SQL.AppendLine("  [CentreID] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [Area] [text]  NULL, ")
        SQL.AppendLine("  [Manager] [text]  NULL, ")
        SQL.AppendLine("  [Prospectus] [text]  NULL, ")
        SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ret.Add(SQL.ToString)

        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_Area On " & ThisTable & " (Area)")
        ret.Add(SQL.ToString)

        SQL = New StringBuilder
        ' CentreID is also the primary key, and this index is built in addition to it.
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_CentreID On " & ThisTable & " (CentreID)")
        ret.Add(SQL.ToString)

        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_Manager On " & ThisTable & " (Manager)")
        ret.Add(SQL.ToString)

        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_Prospectus On " & ThisTable & " (Prospectus)")
        ret.Add(SQL.ToString)

        ret.Add("delete from tblSyncTables where TableName='" + ThisTable + "'")
        ret.Add("Insert into tblSyncTables values ('" + ThisTable + "',2)")

        Return ret
    End Function

    Function AddVenueRoom() As VenueRoomModel
        Dim ret As New VenueRoomModel
        ' The room's VenueID is set from this centre's CentreID, so rooms are linked to the centre
        ' by key. Rooms added before CentreID changes keep the old value.
        ret.VenueID = CentreID
        VenueRoomModels.Add(ret)
        Return ret
    End Function
End Class
