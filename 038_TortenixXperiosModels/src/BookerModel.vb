''' <summary>
''' Represents a booker as a contact record whose key is taken from the inherited ContactModel. The
''' constructor copies ContactModel.ContactID into Booker, and RecordUniqueID returns Booker, so the
''' booker and its contact share one key at construction. GetCreateSQLite returns the create
''' statements for tblBooker, or tblBookerMaster for the master database, followed by its index and
''' its registration in tblSyncTables.
''' </summary>
Public Class BookerModel
    Inherits ContactBaseModel

    <Runtime.Serialization.DataMember()>
    Public Property Booker As Guid

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return "Booker"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblBooker"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As System.Guid
        Get
            Return Me.Booker
        End Get
    End Property

    Public Sub New()
        ' The base constructor runs before this body, so the ContactModel it sets up can be read
        ' here.
        Me.Booker = Me.ContactModel.ContactID
        Me.Archive = False
    End Sub


    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim sTable As String = "tblBooker"
        If UseMasterDatabase Then
            sTable = sTable & "Master"
        End If

        Dim oList As New List(Of String)
        Dim oSql As New System.Text.StringBuilder

        oSql.AppendLine("CREATE TABLE " & sTable & "(")
        oSql.AppendLine("  [Booker] [text]  Not NULL Primary Key, ")
        oSql.AppendLine("  [Archive] [bit]  Not NULL, ")
        oSql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        oSql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        oSql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        oList.Add(oSql.ToString)

        oSql = New System.Text.StringBuilder
        ' For the master database this builds an index named tblBookerMaster_Booker on the Booker
        ' column.
        oSql.AppendLine("CREATE INDEX " & sTable & "_Booker On " & sTable & " (Booker)")
        oList.Add(oSql.ToString)


        oList.Add("delete from tblSyncTables where TableName='" & sTable & "'")
        ' The table is registered with 2 as its second value, where the bank holiday table uses 1.
        oList.Add("Insert into tblSyncTables values ('" & sTable & "',2)")

        Return oList

    End Function


End Class
