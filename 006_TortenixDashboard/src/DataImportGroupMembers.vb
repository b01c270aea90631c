' Defines, checks and imports group membership rows from a spreadsheet import.
' AddGroupMemberImportFields lists the columns an import may carry. Columns for subjects, coach
' routes, remissions and sponsors appear only when the education parameters switch those features
' on. ValidateGroupMembers is run per worksheet row: it reads the cells in header order, confirms
' the pupil, the group and, for chargeable groups, the payer exist, and files the row as valid or
' invalid. ImportGroupMembers takes a DataTable of rows, skips pupils already in the group for an
' overlapping span, builds a member with billing periods where the group is chargeable, and
' updates the group one row at a time.
#Region " Option Statements "

Option Explicit On
Option Infer Off

#End Region

#Region " Imports "

Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Infragistics.Documents.Excel

#End Region

''' <summary>
''' Holds one connection context for all lookups; the validation and import methods open their own
''' data objects from it inside Using blocks.
''' </summary>
Public Class DataImportGroupMembers

#Region " Class Member Declarations "

    ''' <summary>
    ''' Passed to every data object and parameter read, so all lookups made by one instance go to
    ''' the same database.
    ''' </summary>
    Private m_ConnectionKey As Tortenix.DataObject.ConnectionContext



    ''' <summary>
    ''' Built for the GroupMembers import type; ValidateGroupMembers reads its required-column count
    ''' when checking the headers.
    ''' </summary>
    Private DataImportCommon As DataImportCommon


#End Region

#Region " Constructors "

    Public Sub New(ByVal ConnectionKey As ConnectionContext)

        'set reference to the datbase
        m_ConnectionKey = ConnectionKey

        DataImportCommon = New DataImportCommon(ConnectionKey, DataImportCommon.ImportType.GroupMembers)

    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Appends the group-member field definitions to importFields in a fixed order, tagging each
    ''' with ImportType as a byte. The third string of each definition is the field name that
    ''' ValidateGroupMembers matches in lower case and ImportGroupMembers reads as a DataRow column,
    ''' so renaming one here means renaming it there too. Nothing is removed or deduplicated, so
    ''' calling this twice on one list adds every field twice.
    ''' </summary>
    Public Sub AddGroupMemberImportFields(ByVal ImportType As DataImportCommon.ImportType, ByVal importFields As List(Of DataImportField))

        With importFields

            ' GroupName, the five pupil fields and GroupMemberStartDate are the seven headers
            ' ValidateGroupMembers counts as mandatory.
            .Add(New DataImportField(CByte(ImportType), "tblGroup", "Name", "GroupName", GetType(Global.System.String), True, "", True, 50, False, True, False))

            .Add(New DataImportField(CByte(ImportType), "tblContact", "FirstName", "PupilFirstName", GetType(Global.System.String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(CByte(ImportType), "tblContact", "LastName", "PupilLastName", GetType(Global.System.String), False, "", True, 30, False, True, True))
            ' ValidateGroupMembers accepts this column either as an Excel serial number or as text
            ' that CDate can parse.
            .Add(New DataImportField(CByte(ImportType), "tblContact", "DOB", "PupilDateOfBirth", GetType(Global.System.DateTime), False, Nothing, True, 0, False, True, True))
            .Add(New DataImportField(CByte(ImportType), "tblContact", "AddressLine1", "PupilAddressLine1", GetType(Global.System.String), False, "", True, 50, False, True, True))
            .Add(New DataImportField(CByte(ImportType), "tblContact", "PostCode", "PupilPostCode", GetType(Global.System.String), False, "", True, 9, False, True, True))

            ' Payer details are not mandatory on import as at import this can be a different person who is also a member of the Group who is making the payments.

            ' If both a Payer Account No and Name/Address are entered the Account No takes preference. When not entered the Name/Address must be provided 
            .Add(New DataImportField(CByte(ImportType), "tblDebtor", "AccountNo", "PayerAccountNo", GetType(Global.System.String), False, "", True, 30, False, True, False))

            ' Payer Name
            .Add(New DataImportField(CByte(ImportType), "tblContact", "Title", "PayerTitle", GetType(Global.System.String), False, "", True, 10, False, True, False))
            ' Payer first and last names share table and column with the pupil ones; only the
            ' field name tells them apart, which is why validation and import go by field name
            ' rather than by table and column.
            .Add(New DataImportField(CByte(ImportType), "tblContact", "FirstName", "PayerFirstName", GetType(Global.System.String), False, "", True, 30, False, True, True))
            .Add(New DataImportField(CByte(ImportType), "tblContact", "LastName", "PayerLastName", GetType(Global.System.String), False, "", True, 30, False, True, True))

            ' Payer Address
            .Add(New DataImportField(CByte(ImportType), "tblContact", "AddressLine1", "PayerAddressLine1", GetType(Global.System.String), False, "", True, 50, False, True, True))
            .Add(New DataImportField(CByte(ImportType), "tblContact", "PostCode", "PayerPostCode", GetType(Global.System.String), False, "", True, 9, False, True, True))

            .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "Part", "GroupMemberRole", GetType(Global.System.String), False, "", False, 0, True, False, False))
            .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "StartDate", "GroupMemberStartDate", GetType(Global.System.DateTime), False, Nothing, True, 0, False, True, False))
            .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "FinishDate", "GroupMemberFinishDate", GetType(Global.System.DateTime), False, Nothing, False, 0, False, False, False))
            .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "Notes", "GroupMemberNotes", GetType(Global.System.String), False, "", False, 0, False, False, False))

            ' The parameters are read again on each check rather than cached; the same UseSubjects
            ' flag guards the GroupMemberSubject read in ImportGroupMembers, so that column is
            ' only read when it was defined here.
            If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseSubjects Then
                .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "Subject", "GroupMemberSubject", GetType(Global.System.String), True, "", False, 30, False, False, False))
            End If

            .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "LeaveReason", "GroupMemberLeaveReason", GetType(Global.System.String), True, "", False, 30, False, False, False))

            ' UseCoachRoutes likewise guards both coach route reads in ImportGroupMembers.
            If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseCoachRoutes Then
                .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "CoachRoute", "GroupMemberCoachRoute", GetType(Global.System.String), True, "", False, 30, False, False, False))
                .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "CoachRouteStop", "GroupMemberCoachRouteStop", GetType(Global.System.String), True, "", False, 30, False, False, False))
            End If

            .Add(New DataImportField(CByte(ImportType), "tblGroupMember", "BillingType", "GroupMemberBillingType", GetType(Global.System.String), False, "", False, 30, False, False, False))

            ' Declared as String, but ImportGroupMembers casts this value to a Guid, so by import
            ' time the data table must hold something convertible to a Guid; validation only
            ' checks that it is non-empty for chargeable groups.
            .Add(New DataImportField(CByte(ImportType), "tblGroupMemberBillingPeriod", "ActivityRate", "GroupMembershipCharge", GetType(Global.System.String), True, "", False, 30, False, False, False))

            ' UseRemissions and UseSponsors below also guard the matching reads inside the billing
            ' period loop of ImportGroupMembers.
            If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseRemissions Then
                .Add(New DataImportField(CByte(ImportType), "tblGroupMemberBillingPeriod", "Remission", "GroupMembershipRemission", GetType(Global.System.String), True, "", False, 30, False, False, False))
                .Add(New DataImportField(CByte(ImportType), "tblGroupMemberBillingPeriod", "PayerRemission", "GroupMemberPayerRemission", GetType(Global.System.String), True, "", False, 30, False, False, False))
            End If

            If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseSponsors Then
                .Add(New DataImportField(CByte(ImportType), "tblGroupMemberBillingPeriod", "Sponsor", "GroupMemberSponsor", GetType(Global.System.String), True, "", False, 30, False, False, False))
            End If

        End With

    End Sub

    ''' <summary>
    ''' Checks one worksheet row and files it into validationData.ValidData or InvalidData. Every
    ''' problem is appended to validationResult.InvalidData, and the row counts as valid only if
    ''' that list did not grow during this call, so messages from earlier rows do not affect it.
    ''' Cells are read by position: the n-th header in ValidHeaders is taken to be cell n, so the
    ''' headers must enumerate in worksheet column order with no gaps.
    ''' </summary>
    Public Sub ValidateGroupMembers(ByVal wRow As WorksheetRow, ByVal validationResult As DataImportValidationResult, ByVal validationData As ValidationData)

        Dim columnNo As Integer = 0
        Dim mandatoryFieldCount As Integer = 0
        ' Baseline count of messages already present; it is subtracted at the end to get this
        ' row's own error count.
        Dim validationErrorCount As Integer = validationResult.InvalidData.Count

        ' Payer values are only remembered during the loop; they are checked against the database
        ' after it, and only if the group turns out to be chargeable.
        Dim bAccountNoEntered As Boolean = False


        Dim debtorAccountNo As String = ""

        Dim bPayerTitleEntered As Boolean = False
        Dim payerTitle As String = ""

        Dim bPayerFirstNameEntered As Boolean = False
        Dim payerFirstName As String = ""

        Dim bPayerLastnameEntered As Boolean = False
        Dim payerLastname As String = ""

        Dim bPayerAddressLine1Entered As Boolean = False
        Dim payerAddressLine1 As String = ""

        Dim bPayerPostCodeEntered As Boolean = False
        Dim payerPostCode As String = ""

        ' Pupil Variables
        Dim pupilFirstName As String = ""
        Dim pupilLastname As String = ""
        ' Stays at the Date default when the cell is missing or unparseable, and that default is
        ' still passed to the pupil lookup below.
        Dim pupilDOB As Date = Nothing
        Dim pupilAddressLine1 As String = ""
        Dim pupilPostCode As String = ""

        Dim groupName As String = ""


        Dim groupMemberCharge As String = ""

        For Each h As KeyValuePair(Of Integer, DataImportField) In validationResult.ValidHeaders

            ' Select Case True runs the first Case whose expression is True. Matching uses
            ' Contains, so any header whose name includes one of these substrings adds one to the
            ' mandatory count, for example PupilDateOfBirth matching DateOfBirth.
            Select Case True
                Case (h.Value.FieldName.Contains("GroupName")) _
                , h.Value.FieldName.Contains("PupilFirstName") _
                , (h.Value.FieldName.Contains("PupilLastName")) _
                , (h.Value.FieldName.Contains("DateOfBirth")) _
                , (h.Value.FieldName.Contains("PupilAddressLine1")) _
                , (h.Value.FieldName.Contains("PupilPostCode")) _
                , (h.Value.FieldName.Contains("GroupMemberStartDate"))

                    mandatoryFieldCount += 1

            End Select

            ' Each missing or empty mandatory pupil cell adds its own message, but the loop
            ' carries on, so one row can report several errors.
            If h.Value.FieldName.ToLower = "pupilfirstname" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    pupilFirstName = wRow.Cells(columnNo).Value.ToString
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a pupil first name and this is required.", wRow.Index + 1))
                End If
            End If

            If h.Value.FieldName.ToLower = "pupillastname" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    pupilLastname = wRow.Cells(columnNo).Value.ToString
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a pupil last name and this is required.", wRow.Index + 1))
                End If
            End If

            If h.Value.FieldName.ToLower = "pupildateofbirth" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    Try
                        ' Numeric cells are Excel 1900-system serial dates. 1 Jan 1900 plus
                        ' (serial - 2) days equals 30 Dec 1899 plus the serial, so 32 gives 31
                        ' Jan 1900. Taking the Date part drops any time-of-day fraction.
                        ' A non-numeric value makes the subtraction throw, and the plain
                        ' CDate below is tried instead.
                        pupilDOB = New DateTime(1900, 1, 1).AddDays(CDbl(wRow.Cells(columnNo).Value - 2)).Date
                    Catch ex As Exception
                        Try
                            ' Reached when the cell is not numeric, for example a text date; CDate
                            ' parses it using the current culture.
                            pupilDOB = CDate(wRow.Cells(columnNo).Value)
                        Catch ex2 As Exception
                            ' When neither conversion works the message quotes the raw cell value
                            ' and pupilDOB keeps its default.
                            validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a valid pupil date of birth, value is {1}, and this is required.", wRow.Index + 1, wRow.Cells(columnNo).Value))
                        End Try
                    End Try
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a pupil date of birth and this is required.", wRow.Index + 1))
                End If
            End If

            If h.Value.FieldName.ToLower = "pupiladdressline1" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    pupilAddressLine1 = wRow.Cells(columnNo).Value.ToString
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a pupil address line 1 and this is required.", wRow.Index + 1))
                End If
            End If

            If h.Value.FieldName.ToLower = "pupilpostcode" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    pupilPostCode = wRow.Cells(columnNo).Value.ToString
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a pupil post code and this is required.", wRow.Index + 1))
                End If
            End If

            ' *** Payer Account No ***
            If h.Value.FieldName.ToLower = "payeraccountno" Then
                ' Payer cells are optional here: an empty cell just leaves its flag False and adds
                ' no message.
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    bAccountNoEntered = True
                    debtorAccountNo = wRow.Cells(columnNo).Value.ToString
                End If
            End If

            ' *** Payer Name ***

            ' Payer Title
            If h.Value.FieldName.ToLower = "payertitle" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    bPayerTitleEntered = True
                    payerTitle = wRow.Cells(columnNo).Value.ToString
                End If
            End If

            ' Payer First Name
            If h.Value.FieldName.ToLower = "payerfirstname" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    bPayerFirstNameEntered = True
                    payerFirstName = wRow.Cells(columnNo).Value.ToString
                End If
            End If

            ' Payer Last Name
            If h.Value.FieldName.ToLower = "payerlastname" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    bPayerLastnameEntered = True
                    payerLastname = wRow.Cells(columnNo).Value.ToString
                End If
            End If

            ' *** Payer Address ***

            ' Payer Address Line  1
            If h.Value.FieldName.ToLower = "payeraddressline1" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    bPayerAddressLine1Entered = True
                    payerAddressLine1 = wRow.Cells(columnNo).Value.ToString
                End If
            End If

            ' Payer Post Code
            If h.Value.FieldName.ToLower = "payerpostcode" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    bPayerPostCodeEntered = True
                    payerPostCode = wRow.Cells(columnNo).Value.ToString
                End If
            End If

            ' The group name is kept even for rows with other errors, so the group lookup below
            ' always runs.
            If h.Value.FieldName.ToLower = "groupname" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    groupName = wRow.Cells(columnNo).Value.ToString
                Else
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a group name and this is required.", wRow.Index + 1))
                End If
            End If


            ' This is a Mandatory field, do we care about it existing.
            If h.Value.FieldName.ToLower = "groupmemberstartdate" Then
                ' Only presence is checked; the start date is not parsed here, and
                ' ImportGroupMembers converts it with CDate.
                If wRow.Cells(columnNo).Value Is Nothing OrElse wRow.Cells(columnNo).Value.ToString = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} does not have a group member start date and this is required.", wRow.Index + 1))
                End If
            End If

            ' Recorded without a message, because whether a charge is needed depends on the group
            ' being chargeable, which is decided after the loop.
            If h.Value.FieldName.ToLower = "groupmembershipcharge" Then
                If Not wRow.Cells(columnNo).Value Is Nothing AndAlso wRow.Cells(columnNo).Value.ToString <> "" Then
                    groupMemberCharge = wRow.Cells(columnNo).Value.ToString
                End If
            End If

            ' Advanced once per header whichever branch matched, keeping the header position and
            ' the cell index in step.
            columnNo += 1

        Next

        ' Validate Pupil
        Dim tblPupil As tblPupil
        ' The lookup runs even when some pupil fields were missing, using the empty or default
        ' values, so a blank pupil cell normally also produces a not-found message for the same
        ' row.
        Using pupil As New Pupil(m_ConnectionKey)
            tblPupil = pupil.GetPupilByNameDOBAddress(pupilFirstName, pupilLastname, pupilDOB, pupilAddressLine1, pupilPostCode)
        End Using

        If tblPupil Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - row {0} - A Pupil with name {1} {2}, Date of Birth {3} and Address {4} {5} does not exist in the database.", wRow.Index + 1, pupilFirstName, pupilLastname, pupilDOB, pupilAddressLine1, pupilPostCode))
        End If

        Dim tblGroup As tblGroup
        Using Group As New Group(m_ConnectionKey)
            ' Looked up by the name text from the sheet; when the cell was blank the empty string
            ' is passed as is.
            tblGroup = Group.GetGroupByName(groupName)
        End Using

        ' Validate Group
        If tblGroup Is Nothing Then
            validationResult.InvalidData.Add(String.Format("ERROR - A Group with name {0} does not exist in the database.", groupName))
        Else
            ' A charge and a payer are required only for chargeable groups; a row for a
            ' non-chargeable group passes with neither.
            If tblGroup.Chargeable Then

                If groupMemberCharge = "" Then
                    validationResult.InvalidData.Add(String.Format("ERROR - A Group Membership Charge is required for {0} {1} as Group {2} is marked as chargeable.", pupilFirstName, pupilLastname, groupName))
                End If

                ' Validate Payer
                Dim tblDebtor As tblDebtor = Nothing

                Using payer As New Debtor(m_ConnectionKey)

                    ' The account number wins when present, even if the name and address are also
                    ' filled in. Otherwise all five name and address fields are needed, and four
                    ' or fewer count as not identifying a payer.
                    If bAccountNoEntered Then

                        tblDebtor = payer.GetDebtorByAccountNo(debtorAccountNo)

                    ElseIf bPayerTitleEntered AndAlso bPayerFirstNameEntered AndAlso bPayerLastnameEntered AndAlso bPayerAddressLine1Entered AndAlso bPayerPostCodeEntered Then

                        tblDebtor = payer.GetDebtorByNameAddress(payerTitle, payerFirstName, payerLastname, payerAddressLine1, payerPostCode)

                    Else
                        ' tblDebtor stays Nothing on this path, so the not-found message below is
                        ' added as well.
                        validationResult.InvalidData.Add(String.Format("ERROR - row {0} - column headers Payer Account No or Payer Title, First Name, Last Name, Address Line 1 and Post Code are required to identify the payer.", wRow.Index + 1))

                    End If

                End Using

                If tblDebtor Is Nothing Then
                    validationResult.InvalidData.Add(String.Format("ERROR - row {0} - A Payer with name {1} {2} {3} and Account No {4} does not exist in the database.", wRow.Index + 1, payerTitle, payerFirstName, payerLastname, debtorAccountNo))
                End If

            End If
        End If


        ' Compares the number of mandatory headers seen with DataImportCommon's required count.
        ' Because this runs per row, a sheet missing a required header gets this message on every
        ' row.
        If mandatoryFieldCount < DataImportCommon.GetNoOfRequiredColumns Then
            validationResult.InvalidData.Add("ERROR - column headers Group Name, Group Member Start Date, Pupil First Name, Last Name, Date Of Birth, Address Line 1 and Post Code are required.")
        End If

        ' Example: 4 messages before this row and 6 after gives 2, so the row is filed as invalid.
        validationErrorCount = validationResult.InvalidData.Count - validationErrorCount

        If validationErrorCount = 0 Then
            validationData.ValidData.Add(wRow)
        Else
            validationData.InvalidData.Add(wRow)
        End If

    End Sub

    ''' <summary>
    ''' Creates one group member per DataTable row, relying on the rows having passed
    ''' ValidateGroupMembers. The group, pupil and payer lookups are not checked for Nothing, so a
    ''' lookup that yields nothing raises an exception on first use, and that ends the whole import.
    ''' </summary>
    Public Sub ImportGroupMembers(ByVal DTDataImport As DataTable, ByVal processProgressReporter As CoreV4.ProcessProgessReporter, ByVal importResult As DataImportResult, ByVal validationResult As DataImportValidationResult, ByVal updateContext As UpdateContext)

        Dim recordCount As Integer = 0

        ' Early Bind the billing type look up value
        Dim BillingTypeLookup As List(Of dtoBillingTypeLookup)

        ' The four data objects live for the whole loop and are disposed once at the end; the
        ' billing type lookup is loaded once before the loop and reused for every row.
        Using billingType As New BillingType(m_ConnectionKey)

            Using groups As New Group(m_ConnectionKey)

                ' used to check payer's exist
                Using debtors As New Debtor(m_ConnectionKey)

                    Using pupil As New Pupil(m_ConnectionKey)

                        BillingTypeLookup = billingType.BillingTypeLookup(False, "", False)

                        For Each drDataImport As DataRow In DTDataImport.Rows

                            ' The Catch only rethrows, so any row failure stops the loop and skips
                            ' ResetProgress at the end; rows already passed to
                            ' UpdateGroupWithoutAudit are not undone here.
                            Try
                                ' tell the user what record we are processing
                                processProgressReporter.SetProgress("Importing Group Members", recordCount, DTDataImport.Rows.Count)

                                ' Progress is reported before incrementing, so the first row shows
                                ' 0 of the total and the last shows the total minus one.
                                recordCount += 1

                                ' GroupName is parsed as a Guid here, so by import time that
                                ' column must hold a Guid in text form; a plain group name would
                                ' make Guid.Parse throw.
                                Dim Group As tblGroup = groups.GetGroup(Guid.Parse(drDataImport.Item("GroupName").ToString()))
                                Group.StartTrackingAll()

                                ' Finds the pupil by the same five values that validation used,
                                ' with the date of birth cast to Date.
                                Dim pupils As tblPupil = pupil.GetPupilByNameDOBAddress(CType(drDataImport.Item("PupilFirstName"), String), CType(drDataImport.Item("PupilLastName"), String),
                                                                                                 CType(drDataImport.Item("PupilDateOfBirth"), Date), CType(drDataImport.Item("PupilAddressLine1"), String), CType(drDataImport.Item("PupilPostCode"), String))

                                ' Called before the loop over Group.tblGroupMembers, which the
                                ' overlap check below reads.
                                groups.GetGroupMembers(Group)

                                Dim lSkip As Boolean = False
                                ' Check if already in group during date range
                                For Each groupMember As tblGroupMember In Group.tblGroupMembers
                                    ' A match is an overlap if the existing membership has no
                                    ' finish date or ends after the new start date. Example: an
                                    ' existing member finishing on day 100 blocks an import
                                    ' starting on day 90, but not one starting on day 100 or
                                    ' later. The existing start date is not compared.
                                    If groupMember.PupilId = pupils.PupilID Then
                                        ' We have found a match on Pupil check whether group member has a start and finish date, if so is this in range, if not skip
                                        If groupMember.FinishDate Is Nothing OrElse (drDataImport.Item("GroupMemberStartDate") < groupMember.FinishDate) Then
                                            lSkip = True
                                            importResult.Information.Add(String.Format("A Group Member record for Pupil {0} {1} in Group {2} already exists in the database and has not been imported.", drDataImport.Item("PupilFirstName"), drDataImport.Item("PupilLastName"), drDataImport.Item("GroupName").ToString))
                                            Exit For
                                        End If
                                    End If
                                Next

                                If Not lSkip Then

                                    Dim groupMember As New tblGroupMember

                                    groupMember.PupilId = pupils.PupilID

                                    ' Validation only checked that the start date was present;
                                    ' CDate converts it here.
                                    groupMember.StartDate = CDate(drDataImport.Item("GroupMemberStartDate"))

                                    ' For each optional member column, a value of 0 or an empty
                                    ' value is treated as absent, and the property keeps its
                                    ' default.
                                    If drDataImport.Item("GroupMemberRole").ToString <> "0" AndAlso drDataImport.Item("GroupMemberRole").ToString <> "" Then
                                        groupMember.Part = drDataImport.Item("GroupMemberRole").ToString
                                    End If

                                    If drDataImport.Item("GroupMemberFinishDate").ToString <> "0" AndAlso drDataImport.Item("GroupMemberFinishDate").ToString <> "" Then
                                        groupMember.FinishDate = CType(drDataImport.Item("GroupMemberFinishDate"), Global.System.Nullable(Of Date))
                                    End If

                                    If drDataImport.Item("GroupMemberNotes").ToString <> "0" AndAlso drDataImport.Item("GroupMemberNotes").ToString <> "" Then
                                        groupMember.Notes = CType(drDataImport.Item("GroupMemberNotes"), Global.System.String)
                                    End If


                                    ' Matches the billing type by its description text. The loop
                                    ' does not stop at the first hit, so if descriptions repeat,
                                    ' the last matching entry wins.
                                    If drDataImport.Item("GroupMemberBillingType").ToString <> "0" AndAlso drDataImport.Item("GroupMemberBillingType") <> "" Then
                                        For Each billingTypeItem As dtoBillingTypeLookup In BillingTypeLookup
                                            If drDataImport.Item("GroupMemberBillingType") = billingTypeItem.BillingTypeDsc Then
                                                groupMember.BillingType = billingTypeItem.ID.Value
                                            End If
                                        Next
                                    End If

                                    ' When no description matched, or none was given, BillingType
                                    ' is still at its default and falls back to the group's
                                    ' billing type.
                                    If groupMember.BillingType = Nothing Then groupMember.BillingType = Group.BillingType

                                    ' Whether subjects are in use or not, a member without a
                                    ' subject gets the first entry of SubjectLookup(False); an
                                    ' empty lookup list throws on index 0.
                                    If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseSubjects Then
                                        If drDataImport.Item("GroupMemberSubject").ToString <> "0" AndAlso drDataImport.Item("GroupMemberSubject").ToString <> "" Then
                                            ' The subject, leave reason and coach route values are
                                            ' cast to Guid types, so the data table must already
                                            ' hold identifiers for them.
                                            groupMember.Subject = CType(drDataImport.Item("GroupMemberSubject"), Global.System.Guid)
                                        Else
                                            Dim subjectLookup As New List(Of dtoSubjectLookup)
                                            Using subject As New Subject(m_ConnectionKey)
                                                subjectLookup = subject.SubjectLookup(False)
                                            End Using
                                            groupMember.Subject = subjectLookup(0).ID.Value
                                        End If
                                    Else
                                        Dim subjectLookup As New List(Of dtoSubjectLookup)
                                        Using subject As New Subject(m_ConnectionKey)
                                            subjectLookup = subject.SubjectLookup(False)
                                        End Using
                                        groupMember.Subject = subjectLookup(0).ID.Value
                                    End If

                                    If drDataImport.Item("GroupMemberLeaveReason").ToString <> "0" AndAlso drDataImport.Item("GroupMemberLeaveReason").ToString <> "" Then
                                        groupMember.LeaveReason = CType(drDataImport.Item("GroupMemberLeaveReason"), Global.System.Nullable(Of Guid))
                                    End If

                                    If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseCoachRoutes Then
                                        If drDataImport.Item("GroupMemberCoachRoute").ToString <> "0" AndAlso drDataImport.Item("GroupMemberCoachRoute").ToString <> "" Then
                                            groupMember.CoachRoute = CType(drDataImport.Item("GroupMemberCoachRoute"), Global.System.Nullable(Of Guid))
                                        End If

                                        If drDataImport.Item("GroupMemberCoachRouteStop").ToString <> "0" AndAlso drDataImport.Item("GroupMemberCoachRouteStop").ToString <> "" Then
                                            groupMember.CoachRouteStop = CType(drDataImport.Item("GroupMemberCoachRouteStop"), Global.System.Nullable(Of Guid))
                                        End If
                                    End If


                                    ' Billing periods and a payer are attached only for chargeable
                                    ' groups, matching the validation that required a payer only
                                    ' then.
                                    If Group.Chargeable Then
                                        ' Get Payer
                                        Dim debtor As tblDebtor

                                        If (Not drDataImport.Item("PayerAccountNo") Is Nothing) AndAlso (drDataImport.Item("PayerAccountNo").ToString <> "") Then
                                            debtor = debtors.GetDebtorByAccountNo(CType(drDataImport.Item("PayerAccountNo"), String))
                                        Else
                                            debtor = debtors.GetDebtorByNameAddress(drDataImport.Item("PayerTitle").ToString, drDataImport.Item("PayerFirstName").ToString, drDataImport.Item("PayerLastName").ToString, drDataImport.Item("PayerAddressLine1").ToString, drDataImport.Item("PayerPostCode").ToString)
                                        End If



                                        ' The billing type is resolved again as a full record, by
                                        ' the same description match and group fallback used for
                                        ' groupMember.BillingType, so the periods come from the
                                        ' billing type set on the member.
                                        Dim tblBillingType As tblBillingType = Nothing

                                        If drDataImport.Item("GroupMemberBillingType").ToString <> "0" AndAlso drDataImport.Item("GroupMemberBillingType") <> "" Then
                                            For Each billingTypeItem As dtoBillingTypeLookup In BillingTypeLookup
                                                If drDataImport.Item("GroupMemberBillingType") = billingTypeItem.BillingTypeDsc Then
                                                    tblBillingType = billingType.GetBillingType(billingTypeItem.ID.Value)
                                                End If
                                            Next
                                        End If

                                        If tblBillingType Is Nothing Then tblBillingType = billingType.GetBillingType(Group.BillingType)

                                        ' in order to get billing period values what is required is the billing period from the billing type with the right dates not necessarily the one in the group mapping

                                        For Each tblBillingPeriod As tblBillingPeriod In (From bp In tblBillingType.tblBillingPeriods Select bp Order By bp.FromDate).ToList

                                            ' AndAlso binds tighter than OrElse, so this selects
                                            ' the period containing the start date plus every
                                            ' later one. Example: periods starting on days 0, 100
                                            ' and 200, each running to the next start, and a
                                            ' member starting on day 150. The first period is
                                            ' skipped, the second holds day 150 and the third
                                            ' starts after it, so two periods are added.
                                            If tblBillingPeriod.FromDate <= drDataImport.Item("GroupMemberStartDate") AndAlso tblBillingPeriod.ToDate > drDataImport.Item("GroupMemberStartDate") OrElse tblBillingPeriod.FromDate > drDataImport.Item("GroupMemberStartDate") Then

                                                Dim tblGroupMemberBillingPeriod As New tblGroupMemberBillingPeriod

                                                tblGroupMemberBillingPeriod.BillingPeriod = tblBillingPeriod.BillingPeriod

                                                tblGroupMemberBillingPeriod.BillingFromDate = tblBillingPeriod.FromDate

                                                ' The charge goes on every selected period, not only
                                                ' the first.
                                                If drDataImport.Item("GroupMembershipCharge").ToString <> "0" AndAlso drDataImport.Item("GroupMembershipCharge").ToString <> "" Then
                                                    tblGroupMemberBillingPeriod.ActivityRate = CType(drDataImport.Item("GroupMembershipCharge"), Global.System.Guid)
                                                End If

                                                If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseRemissions Then
                                                    If drDataImport.Item("GroupMembershipRemission").ToString <> "0" AndAlso drDataImport.Item("GroupMembershipRemission").ToString <> "" Then
                                                        tblGroupMemberBillingPeriod.Remission = CType(drDataImport.Item("GroupMembershipRemission"), Global.System.Nullable(Of Guid))
                                                    End If
                                                End If

                                                If ParameterEducation.tblParameterEducation(m_ConnectionKey).UseSponsors Then
                                                    If drDataImport.Item("GroupMemberSponsor").ToString <> "0" AndAlso drDataImport.Item("GroupMemberSponsor").ToString <> "" Then
                                                        tblGroupMemberBillingPeriod.Sponsor = CType(drDataImport.Item("GroupMemberSponsor"), Global.System.Nullable(Of Guid))
                                                    End If
                                                End If

                                                ' debtor is not checked for Nothing; for a
                                                ' chargeable group with no matching payer this line
                                                ' throws and the import ends.
                                                tblGroupMemberBillingPeriod.Debtor = debtor.Debtor
                                                tblGroupMemberBillingPeriod.Funding = Group.Funding

                                                ' With a finish date, periods starting after it are
                                                ' skipped, while a period starting on the finish day
                                                ' itself is kept. Periods come in FromDate order, so
                                                ' once one is skipped all later ones are too.
                                                If drDataImport.Item("GroupMemberFinishDate") IsNot Nothing AndAlso drDataImport.Item("GroupMemberFinishDate").ToString <> "" Then
                                                    If tblBillingPeriod.FromDate > drDataImport.Item("GroupMemberFinishDate") Then
                                                        Continue For
                                                    Else
                                                        groupMember.tblGroupMemberBillingPeriods.Add(tblGroupMemberBillingPeriod)
                                                    End If
                                                Else
                                                    groupMember.tblGroupMemberBillingPeriods.Add(tblGroupMemberBillingPeriod)
                                                End If
                                            End If
                                        Next

                                    End If


                                    ' Add pupil to group
                                    Group.tblGroupMembers.Add(groupMember)
                                    ' Counted before the update call, so a row whose update fails
                                    ' has already been counted in importResult.
                                    importResult.RecordsImported += 1
                                    ' The group is updated once per imported row inside the loop,
                                    ' not once at the end.
                                    groups.UpdateGroupWithoutAudit(updateContext, Group)

                                End If

                            Catch
                                ' Rethrows with the original stack trace; nothing is logged or
                                ' added to importResult for the failing row.
                                Throw

                            End Try

                        Next

                    End Using

                End Using

            End Using

        End Using

        ' reset the progress bar
        processProgressReporter.ResetProgress()

    End Sub


#End Region

End Class
