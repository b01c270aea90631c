' Keeps a local SQLite copy of pupil data in step with a fixed schema version and reads its rows
' into lookup models. ValidateLocalTable checks the pupil table and the vw_Pupil view against
' version numbers kept in tblSyncTables. It rebuilds either one when its stored version differs or
' it is missing, then records the checked names in LocalDatabase.ValidatedObjectList so later
' calls skip the work. LookupSQL builds the select that joins tblPupil to tblContact, and
' ReadLookup turns one row of that select's result into an LKPupilModel. The select's column list
' and the reader's column names must therefore match.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

    Private Const sql_SelectPotentialPayers As String = "Select ContactID,Individual,Title,FirstName,LastName,ContactName,ContactCategory " &
        vbTab & "from tblContact " &
        vbTab & "inner Join (" &
        vbTab & vbTab & "Select Distinct Debtor from tblTuitionApplicant where PupilID=@PupilID " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Distinct Debtor from tblGroupMember where PupilID=@PupilID " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Distinct HirerID from tblHire where PupilID=@PupilID and HireType='P' " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Distinct Debtor from tblAuditionApplicant where PupilID=@PupilID " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Distinct Debtor from tblEventDelegate where PupilID=@PupilID " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Distinct Debtor from tblStudyMember where PupilID=@PupilID " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Distinct Debtor from tblExamSessionApplicant where PupilID=@PupilID " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Contact1ID from tblPupil where PupilID=@PupilID and Contact1ID is not null " &
        vbTab & vbTab & "union " &
        vbTab & vbTab & "Select Contact2ID from tblPupil where PupilID=@PupilID and Contact2ID is not null) a on a.Debtor=ContactID and ContactID<>@PupilID"

    ''' <summary>
    ''' Leaves APIKey unset.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key in APIKey for later calls made through this proxy.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Lookup"
    ''' <summary>
    ''' Result: Success is False with the failing step's ErrorContext if any SQL step fails.
    ''' Otherwise ReplyObject is True when the table was already current and False when the table
    ''' was just rebuilt. A rebuild of the view alone leaves ReplyObject True. UseMasterDatabase
    ''' only changes the table that is checked; the view block always works on vw_Pupil.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim retObj As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        ' For example, UseMasterDatabase = True gives "tblPupilMaster". That name then gets its
        ' own tblSyncTables row, its own index names and its own entry in ValidatedObjectList.
        Dim TableName As String = "tblPupil"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Once a name is in this list, the version lookup and any rebuild are skipped on every
        ' later call against the same LocalDatabase.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Raise this number whenever the CREATE TABLE below changes. Local copies still stored
            ' under the old number are then dropped and rebuilt on their next check.
            Const tableVersion As Integer = 13

            ' The -1 test further down treats -1 as "no row for this name in tblSyncTables" and
            ' inserts a row instead of updating one.
            Dim retVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not retVersionNo.Success Then
                ' The failing reply is converted to this method's Boolean reply type, carrying
                ' False as its value.
                retObj = retVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return retObj
            End If
            Dim retTableExists = LocalDatabase.TableExists(TableName)
            ' On failure, the TableExists reply itself is returned in place of retObj.
            If Not retTableExists.Success Then Return retTableExists
            ' Example: stored version 12 with the table present leads to a drop and re-create.
            ' Stored 13 with the table absent leads to a create only. Stored 13 with the table
            ' present skips straight to adding the name to the list. A rebuild starts from an
            ' empty table; no existing rows are carried over.
            If (retVersionNo.ReplyObject <> tableVersion) OrElse (Not retTableExists.ReplyObject) Then
                If retTableExists.ReplyObject Then
                    ' The table is dropped first because the CREATE TABLE below has no IF NOT
                    ' EXISTS and would fail on an existing table.
                    Dim retDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not retDrop.Success Then
                        retObj.Success = False
                        retObj.ErrorContext = retDrop.ErrorContext
                        Return retObj
                    End If
                End If

                Dim sbSQL As New System.Text.StringBuilder

                ' SQLite accepts these bracketed type names as declared types and applies its own
                ' column affinity. Guid keys are kept as text and parsed back in ReadLookup.
                sbSQL.AppendLine("CREATE TABLE " & TableName & "(")
                ' PupilID values must be Guid strings, because ReadLookup passes them to
                ' Guid.Parse.
                sbSQL.AppendLine("  [PupilID] [text]  Not NULL Primary Key, ")
                sbSQL.AppendLine("  [PupilNo] [int]  Not NULL, ")
                sbSQL.AppendLine("  [DietaryNeeds] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [MedicalNotes] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [MedicalInformationXML] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [UPID] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [FreeSchoolMeals] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [SEN] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [LookedAfterChild] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [Adult] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [EducationEstablishment] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [DisabilityNote] [nvarchar]  Not NULL, ")
                ' The eight disability slots and the other NULL columns are read through
                ' ReadSQLiteNullable, so a missing value becomes an empty nullable rather than an
                ' error.
                sbSQL.AppendLine("  [Disability1] [text]  NULL, ")
                sbSQL.AppendLine("  [Disability2] [text]  NULL, ")
                sbSQL.AppendLine("  [Disability3] [text]  NULL, ")
                sbSQL.AppendLine("  [Disability4] [text]  NULL, ")
                sbSQL.AppendLine("  [Disability5] [text]  NULL, ")
                sbSQL.AppendLine("  [Disability6] [text]  NULL, ")
                sbSQL.AppendLine("  [Disability7] [text]  NULL, ")
                sbSQL.AppendLine("  [Disability8] [text]  NULL, ")
                sbSQL.AppendLine("  [SchoolYearOffset] [smallint]  Not NULL, ")
                sbSQL.AppendLine("  [BeenInCare] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [TimeInCare] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [YoungCarer] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [Contact1ID] [text]  NULL, ")
                sbSQL.AppendLine("  [Contact2ID] [text]  NULL, ")
                sbSQL.AppendLine("  [Contact1RelationshipType] [text]  NULL, ")
                sbSQL.AppendLine("  [Contact2RelationshipType] [text]  NULL, ")
                sbSQL.AppendLine("  [ContactShareInfoQuestionDate] [datetime]  NULL, ")
                sbSQL.AppendLine("  [Contact1ShareInfoAllowed] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [Contact2ShareInfoAllowed] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [NationalityCode] [nvarchar]  NULL, ")
                sbSQL.AppendLine("  [EthnicGroup] [text]  NULL, ")
                sbSQL.AppendLine("  [DOB] [datetime]  NULL, ")
                sbSQL.AppendLine("  [Gender] [nvarchar]  Not NULL, ")
                sbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                sbSQL.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
                ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not in LookupSQL's
                ' select, so ReadLookup never sees them.
                sbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If

                ' Each index is created in its own statement, and a failure returns at once. In
                ' that case the version row is not written and the name is not added to the list.
                ' The next call therefore still finds the old or missing version, drops the
                ' half-built table and builds it again.
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability6 On " & TableName & " (Disability6)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability7 On " & TableName & " (Disability7)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability8 On " & TableName & " (Disability8)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability1 On " & TableName & " (Disability1)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability2 On " & TableName & " (Disability2)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability3 On " & TableName & " (Disability3)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_EthnicGroup On " & TableName & " (EthnicGroup)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Contact1ID On " & TableName & " (Contact1ID)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Contact2ID On " & TableName & " (Contact2ID)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability4 On " & TableName & " (Disability4)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Contact1RelationshipType On " & TableName & " (Contact1RelationshipType)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Contact2RelationshipType On " & TableName & " (Contact2RelationshipType)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_Disability5 On " & TableName & " (Disability5)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine("CREATE INDEX " & TableName & "_PupilNo On " & TableName & " (PupilNo)")
                retCreate = LocalDatabase.ExecuteLocalSQL(sbSQL.ToString)
                If Not retCreate.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retCreate.ErrorContext
                    Return retObj
                End If
                ' The insert names no columns, so it relies on tblSyncTables having exactly two
                ' columns: the object name first, then the version number.
                If retVersionNo.ReplyObject = -1 Then
                    retCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & tableVersion & ")")
                    If Not retCreate.Success Then
                        retObj.Success = False
                        retObj.ErrorContext = retCreate.ErrorContext
                        Return retObj
                    End If
                Else
                    ' The row is found by TableName, so the plain and Master tables keep separate
                    ' version numbers.
                    retCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & tableVersion & " where TableName = '" & TableName & "'")
                    If Not retCreate.Success Then
                        retObj.Success = False
                        retObj.ErrorContext = retCreate.ErrorContext
                        Return retObj
                    End If
                End If


                ' False tells the caller that the table was just created and holds no rows yet.
                retObj.ReplyObject = False
            End If
            ' The name is reached here only when every step succeeded or no rebuild was needed.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If

        ' The view is checked on its own, with its own version and list entry. It always reads
        ' tblPupil, whatever UseMasterDatabase is.
        If Not LocalDatabase.ValidatedObjectList.Contains("vw_Pupil") Then
            ' Raise this number whenever the view text below changes, so stored copies of the view
            ' are dropped and created again.
            Const viewVersion As Integer = 1
            Dim retVersionNo = LocalDatabase.GetLocalObjectVersionNo("vw_Pupil")
            If Not retVersionNo.Success Then
                retObj = retVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return retObj
            End If
            Dim retViewExists = LocalDatabase.ViewExists("vw_Pupil")
            If Not retViewExists.Success Then Return retViewExists
            ' Rebuilding the view does not touch ReplyObject. Only a table rebuild makes this
            ' method return False.
            If (retVersionNo.ReplyObject <> viewVersion) OrElse (Not retViewExists.ReplyObject) Then
                If retViewExists.ReplyObject Then
                    Dim retDrop = LocalDatabase.ExecuteLocalSQL("Drop View vw_Pupil")
                    If Not retDrop.Success Then
                        retObj.Success = False
                        retObj.ErrorContext = retDrop.ErrorContext
                        Return retObj
                    End If
                End If
                Dim sbsql As New System.Text.StringBuilder

                sbsql.AppendLine("")
                sbsql.AppendLine("")
                sbsql.AppendLine("-- DO NOT REMOVE THE VERSION NO")
                sbsql.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
                sbsql.AppendLine("-- Version=1")
                ' The inner join to tblContact leaves out any pupil without a contact row of the
                ' same ID. The eight aliased left joins to tblDisability give each disability slot
                ' its own description column. A description is NULL when its slot is NULL or
                ' matches no tblDisability row; the ethnic group join works the same way.
                sbsql.AppendLine("CREATE View [vw_Pupil]")
                sbsql.AppendLine("As")
                sbsql.AppendLine(vbTab & "Select" & vbTab & "tblPupil.PupilNo,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.DietaryNeeds,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.MedicalNotes,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.UPID,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.FreeSchoolMeals,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.SEN,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.LookedAfterChild,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.Adult,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.DisabilityNote,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.SchoolYearOffset,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.BeenInCare,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.TimeInCare,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.YoungCarer,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.Archive,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.EducationEstablishment,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.ContactShareInfoQuestionDate,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.NationalityCode,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.DOB,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblPupil.Gender,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Title,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.FirstName,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.MiddleName,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.LastName,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.KnownAs,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Email,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.LandLine1,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.LandLine2,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Mobile1,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Mobile2,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.AddressLine1,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.AddressLine2,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Town,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.County,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.PostCode,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.CreatedDate,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Notes,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.CountryCode,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Longitude,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.Latitude,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.WorkEmail,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblContact.BlockAllCommunication,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability1.DisabilityDsc as DisabilityDsc1,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability2.DisabilityDsc as DisabilityDsc2,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability3.DisabilityDsc as DisabilityDsc3,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability4.DisabilityDsc as DisabilityDsc4,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability5.DisabilityDsc as DisabilityDsc5,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability6.DisabilityDsc as DisabilityDsc6,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability7.DisabilityDsc as DisabilityDsc7,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "Disability8.DisabilityDsc as DisabilityDsc8,")
                sbsql.AppendLine(vbTab & vbTab & vbTab & "tblEthnicGroup.EthnicGroupDsc")
                sbsql.AppendLine(vbTab & vbTab & "from tblPupil")
                sbsql.AppendLine(vbTab & vbTab & "inner join tblContact on tblContact.ContactID=tblPupil.PupilID")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability1 on Disability1.Disability=tblPupil.Disability1")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability2 on Disability2.Disability=tblPupil.Disability2")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability3 on Disability3.Disability=tblPupil.Disability3")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability4 on Disability4.Disability=tblPupil.Disability4")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability5 on Disability5.Disability=tblPupil.Disability5")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability6 on Disability6.Disability=tblPupil.Disability6")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability7 on Disability7.Disability=tblPupil.Disability7")
                sbsql.AppendLine(vbTab & vbTab & "left join tblDisability Disability8 on Disability8.Disability=tblPupil.Disability8")
                sbsql.AppendLine(vbTab & vbTab & "left join tblEthnicGroup on tblEthnicGroup.EthnicGroup=tblPupil.EthnicGroup")
                sbsql.AppendLine("")

                ' Like the table's create statements, a failed view create returns straight
                ' away. In that case no version row is written and the name is not added to
                ' ValidatedObjectList.
                Dim retView = LocalDatabase.ExecuteLocalSQL(sbsql.ToString)
                If Not retView.Success Then
                    retObj.Success = False
                    retObj.ErrorContext = retView.ErrorContext
                    Return retObj
                End If
                ' Same insert-or-update choice as for the table, keyed on the fixed name
                ' 'vw_Pupil'.
                If retVersionNo.ReplyObject = -1 Then
                    retView = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('vw_Pupil'," & viewVersion & ")")
                    If Not retView.Success Then
                        retObj.Success = False
                        retObj.ErrorContext = retView.ErrorContext
                        Return retObj
                    End If
                Else
                    retView = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & viewVersion & " where TableName = 'vw_Pupil'")
                    If Not retView.Success Then
                        retObj.Success = False
                        retObj.ErrorContext = retView.ErrorContext
                        Return retObj
                    End If
                End If
            End If
            ' Also reached when the stored view version already matched and the view existed.
            LocalDatabase.ValidatedObjectList.Add("vw_Pupil")
        End If

        ' Still True unless the table block set it to False.
        Return retObj
    End Function

    ''' <summary>
    ''' Expects a reader positioned on a row that carries every column named in LookupSQL; asking
    ''' for a column the row lacks fails. Columns that can hold NULL go through
    ''' ProxyHelper.ReadSQLiteNullable with a type name. Other columns are assigned directly and
    ''' depend on late-bound conversion to the model's property types.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKPupilModel
        Dim ModelObj As New LKPupilModel

        ' Throws if the stored text is not a valid Guid.
        ModelObj.PupilID = System.Guid.Parse(sdr("PupilID"))
        ModelObj.PupilNo = sdr("PupilNo")
        ModelObj.LastName = sdr("LastName")
        ModelObj.DietaryNeeds = sdr("DietaryNeeds")
        ModelObj.MedicalNotes = sdr("MedicalNotes")
        ModelObj.MedicalInformationXML = sdr("MedicalInformationXML")
        ModelObj.UPID = sdr("UPID")
        ' Bit and int columns come back from Microsoft.Data.Sqlite as Int64, so these assignments
        ' convert the integer to the property's type, for example 1 to True.
        ModelObj.FreeSchoolMeals = sdr("FreeSchoolMeals")
        ModelObj.SEN = sdr("SEN")
        ModelObj.LookedAfterChild = sdr("LookedAfterChild")
        ModelObj.Adult = sdr("Adult")
        ModelObj.DisabilityNote = sdr("DisabilityNote")
        ' A NULL slot becomes an empty Guid?; a non-NULL value is converted as a Guid.
        ModelObj.Disability1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability1"), "Guid")
        ModelObj.Disability2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability2"), "Guid")
        ModelObj.Disability3 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability3"), "Guid")
        ModelObj.Disability4 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability4"), "Guid")
        ModelObj.Disability5 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability5"), "Guid")
        ModelObj.Disability6 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability6"), "Guid")
        ModelObj.Disability7 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability7"), "Guid")
        ModelObj.Disability8 = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Disability8"), "Guid")
        ModelObj.SchoolYearOffset = sdr("SchoolYearOffset")
        ModelObj.BeenInCare = sdr("BeenInCare")
        ModelObj.TimeInCare = sdr("TimeInCare")
        ModelObj.YoungCarer = sdr("YoungCarer")
        ModelObj.Contact1ID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Contact1ID"), "Guid")
        ModelObj.Contact2ID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Contact2ID"), "Guid")
        ModelObj.Contact1RelationshipType = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Contact1RelationshipType"), "Guid")
        ModelObj.Contact2RelationshipType = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Contact2RelationshipType"), "Guid")
        ModelObj.EducationEstablishment = sdr("EducationEstablishment")
        ' ContactShareInfoQuestionDate and DOB may be NULL in tblPupil, so they become empty
        ' DateTime? values rather than failing.
        ModelObj.ContactShareInfoQuestionDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("ContactShareInfoQuestionDate"), "DateTime")
        ModelObj.Contact1ShareInfoAllowed = sdr("Contact1ShareInfoAllowed")
        ModelObj.Contact2ShareInfoAllowed = sdr("Contact2ShareInfoAllowed")
        ' NationalityCode may be NULL in the table, so it is read through the nullable helper even
        ' though it is a string.
        ModelObj.NationalityCode = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("NationalityCode"), "String")
        ModelObj.EthnicGroup = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EthnicGroup"), "Guid")
        ModelObj.DOB = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DOB"), "DateTime")
        ModelObj.Gender = sdr("Gender")
        ' FirstName and the address and contact columns come from the tblContact side of
        ' LookupSQL's join.
        ModelObj.FirstName = sdr("FirstName")
        ModelObj.AddressLine1 = sdr("AddressLine1")
        ModelObj.AddressLine2 = sdr("AddressLine2")
        ModelObj.Town = sdr("Town")
        ModelObj.County = sdr("County")
        ModelObj.PostCode = sdr("PostCode")
        ModelObj.CountryCode = sdr("CountryCode")
        ModelObj.Email = sdr("Email")
        ModelObj.Mobile1 = sdr("Mobile1")
        ModelObj.LandLine1 = sdr("LandLine1")
        ' ZendevioContactID is not a tblPupil column, so it is taken from tblContact and may be
        ' NULL.
        ModelObj.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid")
        ModelObj.BlockAllCommunication = sdr("BlockAllCommunication")
        ' LookupSQL qualifies this column as tblPupil.Archive, so it is the pupil's own flag, read
        ' under the plain column name Archive.
        ModelObj.Archive = sdr("Archive")

        Return ModelObj
    End Function

    ''' <summary>
    ''' Any column added here must also be read in ReadLookup, and the reverse, because the reader
    ''' looks columns up by name. Unqualified names resolve to whichever joined table has them;
    ''' Archive is qualified so the pupil's flag is the one selected.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        ' The text always names tblPupil; UseMasterDatabase is passed along with it to
        ' TransformLookupSQL. The inner join on ContactID=PupilID returns only pupils that have a
        ' contact row with the same ID.
        Return TransformLookupSQL("select  PupilID,
PupilNo,
LastName,
DietaryNeeds,
MedicalNotes,
MedicalInformationXML,
UPID,
FreeSchoolMeals,
SEN,
LookedAfterChild,
Adult,
DisabilityNote,
Disability1,
Disability2,
Disability3,
Disability4,
Disability5,
Disability6,
Disability7,
Disability8,
SchoolYearOffset,
BeenInCare,
TimeInCare,
YoungCarer,
Contact1ID,
Contact2ID,
Contact1RelationshipType,
Contact2RelationshipType,
EducationEstablishment,
ContactShareInfoQuestionDate,
Contact1ShareInfoAllowed,
Contact2ShareInfoAllowed,
NationalityCode,
EthnicGroup,
DOB,
Gender,
FirstName,
AddressLine1,
AddressLine2,
Town,
County,
PostCode,
CountryCode,
Email,
Mobile1,
LandLine1,
ZendevioContactID,
BlockAllCommunication,
tblPupil.Archive
from tblPupil
inner join tblContact on ContactID=PupilID", UseMasterDatabase)
    End Function
#End Region

End Class
