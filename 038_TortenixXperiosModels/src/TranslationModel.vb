' Models a translatable text entry and its per-language entries, and supplies the SQLite
' statements for the entry's local table. TranslationModel is the record-card parent and owns a
' list of TranslationLanguageModel children, each pointing back to it through its Translation
' Guid. AddTranslationLanguage creates a child already linked to the parent's key and stores it in
' that list. GetCreateSQLite is shared and returns table, index and sync-registration statements
' to run in the order given.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class TranslationLanguageModel : Inherits ListBaseModel

    <DataMember()>
    Public Property TranslationLanguage As Guid
    <DataMember()>
    Public Property Translation As Guid
    <DataMember()>
    Public Property LanguageCode As String
    <DataMember()>
    Public Property TranslationLanguageDsc As String
    ''' <summary>
    ''' ConfirmedDate and ConfirmedZendevioID are nullable and start as Nothing, so an unset value
    ''' stays distinct from any real date or Guid.
    ''' </summary>
    <DataMember()>
    Public Property ConfirmedDate As Date?
    <DataMember()>
    Public Property ConfirmedZendevioID As Guid?

    Sub New()
        MyBase.New()
        TranslationLanguage = Guid.NewGuid
        Translation = Guid.Empty
        LanguageCode = ""
        TranslationLanguageDsc = ""
        ConfirmedDate = Nothing
        ConfirmedZendevioID = Nothing
    End Sub
End Class

Public Class TranslationModel : Inherits RecordCardBaseModel

    <DataMember()>
    Public Property Translation As Guid
    <DataMember()>
    Public Property Source As String
    <DataMember()>
    Public Property TranslationKey As String
    <DataMember()>
    Public Property TranslationDsc As String
    <DataMember()>
    Public Property TranslationLanguageModels As List(Of TranslationLanguageModel)


    ''' <summary>
    ''' Source, not TranslationDsc, is what generic record code receives as the description.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Source
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTranslation"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Translation
        End Get
    End Property


    Sub New()
        MyBase.New()
        Translation = Guid.NewGuid
        Source = ""
        TranslationKey = ""
        TranslationDsc = ""
        Archive = False
        ' Starting with an empty list lets AddTranslationLanguage add to it at once without a null
        ' check.
        TranslationLanguageModels = New List(Of TranslationLanguageModel)
    End Sub

    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim vTableName As String
        vTableName = "tblTranslation"
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If
        Dim vCommand As New StringBuilder

        Dim vList As New List(Of String)
        vCommand = New StringBuilder
        vCommand.AppendLine("CREATE TABLE " & vTableName & "(")
        vCommand.AppendLine("  [Translation] [text]  Not NULL Primary Key, ")
        vCommand.AppendLine("  [Source] [nchar]  Not NULL, ")
        vCommand.AppendLine("  [TranslationKey] [nvarchar]  Not NULL, ")
        vCommand.AppendLine("  [TranslationDsc] [nvarchar]  Not NULL, ")
        vCommand.AppendLine("  [Archive] [bit]  Not NULL, ")
        vCommand.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vCommand.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vCommand.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        vList.Add(vCommand.ToString)
        vCommand = New StringBuilder
        ' The index on (Source, TranslationKey) serves lookups by those two columns together; its
        ' name follows the table, e.g. tblTranslation_SourceTranslationKey on tblTranslation.
        vCommand.AppendLine("CREATE INDEX " & vTableName & "_SourceTranslationKey On " & vTableName & " (Source,TranslationKey)")
        vList.Add(vCommand.ToString)
        vList.Add("delete from tblSyncTables where TableName='" & vTableName & "'")
        vList.Add("Insert into tblSyncTables values ('" & vTableName & "',1)")
        Return vList
    End Function

    Public Function AddTranslationLanguage() As TranslationLanguageModel
        Dim vTranslationLanguage As New TranslationLanguageModel
        ' The child copies the parent's current key, so if Translation changes later, children
        ' added before the change keep the old value.
        vTranslationLanguage.Translation = Translation
        TranslationLanguageModels.Add(vTranslationLanguage)
        Return vTranslationLanguage
    End Function
End Class
