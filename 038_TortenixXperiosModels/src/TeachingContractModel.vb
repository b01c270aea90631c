' Describes a teaching contract as a record card and builds the SQLite script for its table.
' GetCreateSQLite returns the CREATE TABLE statement followed by a delete and insert that leave
' one tblSyncTables row for the table. Unlike the list models, it creates no indexes and adds an
' Archive column. The overridden properties supply the base class with this record's display text,
' table name and key.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class TeachingContractModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property TeachingContract As System.Guid = System.Guid.NewGuid()
    <DataMember> Public Property TeacherContractDsc As String = ""
    <DataMember> Public Property ContractBasis As Byte = 0
    <DataMember> Public Property ContractRequiresSigning As Boolean = False
    ''' <summary>
    ''' Defaults to the FTEChange code "F", stored as a single letter in an nvarchar column.
    ''' </summary>
    <DataMember> Public Property ContractSigningFrequency As String = TeachingContractModel.ContractSigningFrequencyEnum.FTEChange
    <DataMember> Public Property ContractDocumentName As String = ""
    <DataMember> Public Property ContractDocumentMediaType As String = ""
    <DataMember> Public Property ContractDocumentUploaded As DateTime? = Nothing

    ''' <summary>
    ''' Archive is inherited and written to the Not NULL [Archive] column, so each new contract
    ''' starts with it False.
    ''' </summary>
    Public Sub New()
        Archive = False
    End Sub

    Public Enum ContractBasisEnum
        <Description("Claims")> Claims = 0
        <Description("Salaried")> Salaried = 1
        <Description("Sub Contract")> SubContract = 2
        ''' <summary>
        ''' Pay_Claim and Hours are aliases that share the values 0 and 1, so a stored 0 matches
        ''' both Claims and Pay_Claim, and converting such a value to text may give either name.
        ''' </summary>
        Pay_Claim = Claims
        Hours = Salaried
    End Enum

    Public Class ContractSigningFrequencyEnum
        Public Const Termly = "T"
        Public Const Yearly = "Y"
        Public Const FTEChange = "F"
    End Class

    Public Shared Shadows Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTeachingContract"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim TheseCommands As New List(Of String)
        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeachingContract] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TeacherContractDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ContractBasis] [tinyint]  Not NULL, ")
        sb.AppendLine("  [ContractRequiresSigning] [bit]  Not NULL, ")
        sb.AppendLine("  [ContractSigningFrequency] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ContractDocumentName] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ContractDocumentMediaType] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ContractDocumentUploaded] [datetime]  NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        TheseCommands.Add(sb.ToString)
        TheseCommands.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        TheseCommands.Add("Insert into tblSyncTables values ('" & TableName & "',2)")
        Return TheseCommands
    End Function

    ''' <summary>
    ''' Uses the contract's description as the record's display text, so an empty TeacherContractDsc
    ''' gives an empty description.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.TeacherContractDsc
        End Get
    End Property

    ''' <summary>
    ''' Always the base table name, even when GetCreateSQLite was called for the Master variant.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTeachingContract"
        End Get
    End Property

    ''' <summary>
    ''' Returns the contract's own key, generated per instance by NewGuid.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.TeachingContract
        End Get
    End Property

End Class
