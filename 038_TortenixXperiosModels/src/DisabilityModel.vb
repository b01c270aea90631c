' Describes one disability record for serialization and supplies the SQLite statements that build
' and register its table. The constructor gives each new instance a fresh Guid key, an empty
' description and Archive set to False. The overrides expose that key, description and table name
' to the base class, and GetCreateSQLite is shared, so it needs no instance.
Imports System.Runtime.Serialization
Imports System.Text


Public Class DisabilityModel
    Inherits Core.RecordCardBaseModel

    ''' <summary>
    ''' The defaults keep DisabilityDsc and Archive non-null, matching the NOT NULL columns in
    ''' GetCreateSQLite.
    ''' </summary>
    Sub New()
        Disability = Guid.NewGuid()
        DisabilityDsc = ""

        Archive = False

    End Sub


#Region "Properties"

    <DataMember()>
    Public Property Disability As Guid

    <DataMember()>
    Public Property DisabilityDsc As String

#End Region

#Region "Abstract Overrides"
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            'If you have archive record type please return C.Description  +ARCHIVED or RESTORED
            Return DisabilityDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            'If you have archive record type please return C.Description  +ARCHIVED or RESTORED
            Return "tblDisability"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As System.Guid
        Get
            Return Disability
        End Get
    End Property

#End Region

    ''' <summary>
    ''' With UseMasterDatabase True the name becomes tblDisabilityMaster, so the same column layout
    ''' can be created under two table names.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblDisability"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If


        Dim CreateStrings As New List(Of String)
        Dim CurrentCreate As New StringBuilder
        CurrentCreate.AppendLine("CREATE TABLE " & TableName & "(")
        CurrentCreate.AppendLine("  [Disability] [text]  Not NULL Primary Key, ")
        CurrentCreate.AppendLine("  [DisabilityDsc] [nvarchar]  Not NULL, ")
        CurrentCreate.AppendLine("  [Archive] [bit]  Not NULL, ")
        CurrentCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        CurrentCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        CurrentCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        CreateStrings.Add(CurrentCreate.ToString)

        ' The delete runs before the insert, so repeated calls leave exactly one tblSyncTables row
        ' for this name; the caller must run the list in order, after the CREATE TABLE.
        CreateStrings.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        CreateStrings.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return CreateStrings
    End Function


End Class
