' Models a resource group that belongs to a category and links to VAT and ledger codes, with an
' optional rate and form, plus an in-memory list of its resource types. AddResourceType creates
' each child already keyed to this group and appends it to that list. GetCreateSQLite builds the
' group table, an index on each reference column, and the tblSyncTables entry. The child list has
' no column in that table.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ResourceGroupModel
  Inherits RecordCardBaseModel

#Region "Properties"

  <DataMember()>
  Public Property ResourceGroup As Guid

  <DataMember()>
  Public Property ResourceGroupDsc As String

  <DataMember()>
  Public Property ResourceCategory As Guid

  <DataMember()>
  Public Property VATCode As Guid

  <DataMember()>
  Public Property LedgerCode As Guid

  <DataMember()>
  Public Property ActivityRate As Guid?

  <DataMember()>
  Public Property OfferForHire As Boolean

  <DataMember()>
  Public Property OfferForSale As Boolean

  <DataMember()>
  Public Property AdditionalInformationForm As Guid?

  ''' <summary>
  ''' This list exists only in memory here; the constructor starts it empty so AddResourceType can
  ''' append to it at once.
  ''' </summary>
  <DataMember()>
  Public Property ResourceTypeModels As List(Of ResourceTypeModel)

#End Region

#Region "Methods"

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return ResourceGroupDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblResourceGroup"
    End Get
  End Property

  ''' <summary>
  ''' RecordUniqueID returns the same Guid that AddResourceType copies into each child.
  ''' </summary>
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return ResourceGroup
    End Get
  End Property

  Public Sub New()

    MyBase.New()

    ResourceGroup = System.Guid.NewGuid
    ResourceGroupDsc = ""
    ' Guid.Empty fills the three Not NULL reference columns until real keys are set; ActivityRate
    ' and AdditionalInformationForm stay Nothing and map to NULL.
    ResourceCategory = System.Guid.Empty
    VATCode = System.Guid.Empty
    LedgerCode = System.Guid.Empty
    ActivityRate = Nothing
    OfferForHire = False
    OfferForSale = False
    AdditionalInformationForm = Nothing
    Archive = False
    ResourceTypeModels = New List(Of ResourceTypeModel)

  End Sub

  ''' <summary>
  ''' Statements run in list order, with the table first because each index refers to it. With
  ''' UseMasterDatabase True every name gets the Master suffix, for example
  ''' tblResourceGroupMaster_VATCode.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String = "tblResourceGroup"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim cbSQL As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [ResourceGroup] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ResourceGroupDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ResourceCategory] [text]  Not NULL, ")
    sb.AppendLine("  [VATCode] [text]  Not NULL, ")
    sb.AppendLine("  [LedgerCode] [text]  Not NULL, ")
    sb.AppendLine("  [ActivityRate] [text]  NULL, ")
    sb.AppendLine("  [OfferForHire] [bit]  Not NULL, ")
    sb.AppendLine("  [OfferForSale] [bit]  Not NULL, ")
    sb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_ResourceCategory On " & TableName & " (ResourceCategory)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_LedgerCode On " & TableName & " (LedgerCode)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
    cbSQL.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
    cbSQL.Add(sb.ToString)

    ' Removing any existing row first keeps the registration single across repeated runs.
    cbSQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    cbSQL.Add("Insert into tblSyncTables values ('" & TableName & "',4)")

    Return cbSQL

  End Function

  ''' <summary>
  ''' Guid is a value type, so each child keeps the key it had when added; changing ResourceGroup
  ''' later leaves existing children on the old key.
  ''' </summary>
  Public Function AddResourceType() As ResourceTypeModel

    Dim cModel As New ResourceTypeModel

    cModel.ResourceGroup = ResourceGroup
    ResourceTypeModels.Add(cModel)

    Return cModel

  End Function

#End Region

End Class
