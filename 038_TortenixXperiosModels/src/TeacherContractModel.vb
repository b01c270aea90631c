' Holds a teacher contract together with its pay scales, FTE records and agreements as child
' lists. It also builds the SQLite statements for the contract table only. The Add methods each
' create a child, stamp it with this contract's key, add it to the matching list and return it so
' the caller can fill in the rest. The child lists are serialized with the contract but have no
' columns in its table; each child type builds its own table.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherContractModel
    Inherits ListBaseModel

    ''' <summary>
    ''' The key that the Add methods copy into each child. If it is changed after children are
    ''' added, the children keep the old value.
    ''' </summary>
    <DataMember>
    Public Property TeacherContract As Guid = Guid.NewGuid()

    <DataMember>
    Public Property TeacherID As Guid = Guid.Empty

    <DataMember>
    Public Property TeachingContract As Guid = Guid.Empty

    ''' <summary>
    ''' A plain flag. Nothing here stops several contracts for one teacher from all being marked
    ''' primary.
    ''' </summary>
    <DataMember>
    Public Property PrimaryContract As Boolean = False

    <DataMember>
    Public Property Archive As Boolean = False

    ''' <summary>
    ''' Each child list starts empty rather than Nothing, so the Add methods and callers can append
    ''' at once.
    ''' </summary>
    <DataMember>
    Public Property TeacherPayScaleModels As New List(Of TeacherPayScaleModel)

    <DataMember>
    Public Property TeacherContractFTEModels As New List(Of TeacherContractFTEModel)

    <DataMember>
    Public Property TeacherContractAgreementModels As New List(Of TeacherContractAgreementModel)

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Creates the table, then indexes on TeacherID and TeachingContract, then refreshes the
    ''' tblSyncTables row. Index names carry the table name, so the "Master" copy gets its own names
    ''' too.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTeacherContract"

        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim ReturnList As New List(Of String)
        Dim sb As New System.Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeacherContract] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TeacherID] [text]  Not NULL, ")
        sb.AppendLine("  [TeachingContract] [text]  Not NULL, ")
        sb.AppendLine("  [PrimaryContract] [bit]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New System.Text.StringBuilder

        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
        ReturnList.Add(sb.ToString)

        sb = New System.Text.StringBuilder

        sb.AppendLine("CREATE INDEX " & TableName & "_TeachingContract On " & TableName & " (TeachingContract)")
        ReturnList.Add(sb.ToString)

        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function

    ''' <summary>
    ''' The new pay scale gets only the contract key. Its other values stay at whatever
    ''' TeacherPayScaleModel sets by default.
    ''' </summary>
    Public Function AddTeacherPayScale() As TeacherPayScaleModel
        Dim NewPayScale As New TeacherPayScaleModel
        NewPayScale.TeacherContract = TeacherContract
        TeacherPayScaleModels.Add(NewPayScale)
        Return NewPayScale
    End Function

    ''' <summary>
    ''' The new FTE entry starts dated now with an FTE of 0, as set by its own defaults, until the
    ''' caller changes them.
    ''' </summary>
    Public Function AddTeacherContractFTE() As TeacherContractFTEModel
        Dim NewContractFTE As New TeacherContractFTEModel
        NewContractFTE.TeacherContract = TeacherContract
        TeacherContractFTEModels.Add(NewContractFTE)
        Return NewContractFTE
    End Function

    ''' <summary>
    ''' The new agreement starts with an empty AcademicYear, no term and a date of now. The caller
    ''' must set the year, because its column is Not NULL and meant to hold a real key.
    ''' </summary>
    Public Function AddTeacherContractAgreement() As TeacherContractAgreementModel
        Dim NewAgreement As New TeacherContractAgreementModel
        NewAgreement.TeacherContract = TeacherContract
        TeacherContractAgreementModels.Add(NewAgreement)
        Return NewAgreement
    End Function
End Class
