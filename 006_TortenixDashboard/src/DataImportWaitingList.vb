' Imports pupil waiting-list entries from spreadsheet data into the database. AddWaitingListFields
' declares the headings an import sheet carries, and ImportWaitingList reads those same headings
' back from each DataRow of the filled DataTable. For each row it resolves the teacher, the venue
' (a centre first, then a school), the pupil, the payer and the activity through data-access
' objects built from the stored connection context. When a required lookup fails it records an
' error and skips the row; otherwise it passes a filled waiting-list record to UpdatePupilWaiting.
' ValidationData is a holder for header rows and for rows sorted into valid and invalid lists.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Core
Imports Infragistics.Documents.Excel

Public Class DataImportWaitingList
    ''' <summary>
    ''' Connection context handed to each data-access object created during the import.
    ''' </summary>
    Private m_ConnectionKey As ConnectionContext
    Private DataImportCommon As DataImportCommon
    Private m_ImportType As DataImportCommon.ImportType

    ''' <summary>
    ''' Keeps the connection and import type, and builds a DataImportCommon helper from the same
    ''' pair.
    ''' </summary>
    Sub New(ConnectionKey As ConnectionContext, ImportType As DataImportCommon.ImportType)
        m_ConnectionKey = ConnectionKey
        m_ImportType = ImportType
        DataImportCommon = New DataImportCommon(m_ConnectionKey, ImportType)
    End Sub

    ''' <summary>
    ''' Appends the waiting-list field definitions to the caller's list. The third string in each
    ''' entry is the heading that ImportWaitingList reads from each DataRow, so renaming a heading
    ''' here needs the same change there. tblContact FirstName and LastName appear twice, once for
    ''' the pupil and once for the teacher, so the heading tells fields apart, not the table and
    ''' column.
    ''' </summary>
    Public Sub AddWaitingListFields(ImportType As DataImportCommon.ImportType, importFields As List(Of DataImportField))
        With importFields
            'Pupil fields
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "PupilFirstName", GetType(String), False, "", True, 30))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "PupilLastName", GetType(String), False, "", True, 30))
            .Add(New DataImportField(ImportType, "tblContact", "DOB", "PupilDOB", GetType(Date), False, Nothing))

            'Payer
            .Add(New DataImportField(ImportType, "tblDebtor", "AccountNo", "PayerAccountNo", GetType(String), False, "", False, 30))

            'Waiting List fields
            .Add(New DataImportField(ImportType, "tblPupilWaitingList", "ApplicationDate", "ApplicationDate", GetType(Date), False, Nothing, False))
            ' VenueName is matched against centre and school names during the import and is not
            ' stored as text; what gets saved is the ContactID of the venue that matched.
            .Add(New DataImportField(ImportType, "tblContact", "ContactName", "VenueName", GetType(String), False, "", False, 100))
            .Add(New DataImportField(ImportType, "tblPupilWaitingList", "Activity", "Activity", GetType(String), False, "", False, 50))
            .Add(New DataImportField(ImportType, "tblPupilWaitingList", "Subject", "Subject", GetType(String), True, "", False, 50, False, True))

            .Add(New DataImportField(ImportType, "tblContact", "Title", "TeacherTitle", GetType(String), False, 0, False, 10, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "FirstName", "TeacherFirstName", GetType(String), False, 0, False, 30, True, False))
            .Add(New DataImportField(ImportType, "tblContact", "LastName", "TeacherLastName", GetType(String), False, 0, False, 30, True, False))
            .Add(New DataImportField(ImportType, "tblPupilWaitingList", "Assessment", "StartAssessment", GetType(String), True, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilWaitingList", "ActivityRate", "Charge", GetType(String), True, "", False, 50))
            .Add(New DataImportField(ImportType, "tblPupilWaitingList", "Remission", "Remission", GetType(String), True, "", False, 30, False, False, False))
            .Add(New DataImportField(ImportType, "tblPupilWaitingList", "StartDate", "StartOnOrAfter", GetType(Date), False, Nothing, False, 0, False, False, False))
            ' ActivityGroupDsc is passed to GetActivityByDescription together with Activity, so an
            ' activity is looked up by its description within its group.
            .Add(New DataImportField(ImportType, "tblActivity", "ActivityGroup", "ActivityGroupDsc", GetType(String), False, "", False, 50, False, True, True))
        End With

    End Sub


    Public Sub ValidateWaitingList(wRow As WorksheetRow, validationResult As DataImportValidationResult, validationData As ValidationData)

    End Sub

    ''' <summary>
    ''' Walks the rows in order and saves one waiting-list record for each row whose lookups
    ''' succeed. Failures are reported as text in validationResult.InvalidData and the loop moves on
    ''' to the next row, so a rejected row does not stop the rest. importResult is not used here.
    ''' </summary>
    Public Sub ImportWaitingList(DTDataImport As DataTable,
                                 processProgressReporter As ProcessProgessReporter,
                                 importResult As DataImportResult,
                                 validationResult As DataImportValidationResult,
                                 updateContext As UpdateContext)

        Dim Count As Integer = 0

        Dim pEducation = ParameterEducation.tblParameterEducation(m_ConnectionKey)

        For Each dr As DataRow In DTDataImport.Rows

            ' Progress is reported before Count is incremented, so it shows the rows already
            ' finished: with three rows the calls report 0, 1 and 2 of 3.
            processProgressReporter.SetProgress("Importing Pupil Waiting List", Count, DTDataImport.Rows.Count)
            Count += 1

            Dim Teacher As New DataObject.Models.tblTeacher
            'Look for teacher
            Using dacT As New Teacher(m_ConnectionKey)
                ' A DataRow looks up columns by name without regard to case, so "teachertitle"
                ' matches the TeacherTitle heading. The teacher is optional: when no teacher comes
                ' back, TeacherID stays null and the row is not rejected.
                Teacher = dacT.GetTeacherByName(dr("teachertitle"), dr("teacherfirstname"), dr("teacherlastname"))
            End Using
            Dim TeacherID As Guid? = Nothing
            If Not Teacher Is Nothing Then TeacherID = Teacher.TeacherID

            Dim VenueName As String = dr("venuename")
            Dim Contact As DataObject.Models.tblContact = Nothing

            'Get the Centre
            Dim Centre As DataObject.Models.tblCentre
            'Get the School
            Dim School As DataObject.Models.tblSchool

            ' A centre with the venue name wins, and a school is tried only when no centre
            ' matches. Continue For leaves the Using blocks, which still disposes their
            ' data-access objects before the next row starts.
            Using CentreDac As New Centre(m_ConnectionKey)
                Using ContactFac As New Contact(m_ConnectionKey)
                    Centre = CentreDac.GetCentreByName(VenueName)
                    If Centre Is Nothing Then
                        'If no centre try for School
                        Using schoolDac As New School(m_ConnectionKey)
                            School = schoolDac.GetSchoolByName(VenueName)
                            If School Is Nothing Then
                                validationResult.InvalidData.Add(String.Format("ERROR - A Venue with name {0} does not exist in the database.", VenueName))
                                Continue For
                            Else
                                ' The contact is fetched by the ID of whichever venue matched, the
                                ' school here or the centre below.
                                Contact = ContactFac.GetContact(School.SchoolID)
                            End If
                        End Using
                    Else
                        Contact = ContactFac.GetContact(Centre.CentreID)
                    End If
                End Using
            End Using

            'Get Pupil
            Dim Pupil As DataObject.Models.tblPupil
            Using PupilFactory As New Pupil(m_ConnectionKey)
                Pupil = PupilFactory.GetPupilByNameDOB(dr("PupilFirstName"), dr("PupilLastName"), dr("PupilDOB"))
            End Using

            'Get payer
            Dim Debtor As New DataObject.Models.tblDebtor
            Using DebtorFactory As New Debtor(m_ConnectionKey)
                ' A non-empty PayerAccountNo selects the payer by account number. Otherwise the
                ' payer is matched on the TuitionPayer title, first name, last name, first address
                ' line and post code columns, each turned to text first.
                If Not dr("PayerAccountNo") Is Nothing AndAlso dr("PayerAccountNo").ToString <> "" Then
                    Debtor = DebtorFactory.GetDebtorByAccountNo(dr("PayerAccountNo"))
                Else
                    Debtor = DebtorFactory.GetDebtorByNameAddress(dr("TuitionPayerTitle").ToString, dr("TuitionPayerFirstName").ToString, dr("TuitionPayerLastName").ToString, dr("TuitionPayerAddressLine1").ToString, dr("TuitionPayerPostCode").ToString)
                End If
            End Using

            Dim Activity As New DataObject.Models.tblActivity
            Using activityDac As New Activity(m_ConnectionKey)
                Activity = activityDac.GetActivityByDescription(dr("Activity"), dr("ActivityGroupDsc"))

            End Using

            ' Pupil, payer and activity are required, and a missing one rejects the row with a
            ' message naming the pupil. Rows with no matching venue have already been skipped
            ' above.
            If Pupil Is Nothing OrElse Debtor Is Nothing OrElse Activity Is Nothing Then
                validationResult.InvalidData.Add(String.Format("ERROR - The pupil, payer or activity for pupil {0} {1} does not exist in the database.", dr("PupilFirstName"), dr("PupilLastName")))
                Continue For
            End If

            'Get Subject - mandatory but can be null....
            Dim Subject As Guid = Nothing
            Subject = If(dr("Subject"), Nothing)

            Dim StartAssessment As Guid? = Nothing
            ' A StartAssessment of "0" or an empty value means none and leaves the field null; any
            ' other value is assigned as a Guid. Remission below follows the same rule.
            If dr("StartAssessment").ToString <> "0" AndAlso dr("StartAssessment").ToString <> "" Then StartAssessment = dr("StartAssessment")

            Dim Charge As Guid = Nothing
            Charge = If(dr("Charge"), Nothing)

            Dim Remission As Guid? = Nothing
            If dr("Remission").ToString <> "0" AndAlso dr("Remission").ToString <> "" Then Remission = dr("Remission")

            Dim tblPupilWaiting As New DataObject.Models.tblPupilWaitingList
            tblPupilWaiting.PupilID = Pupil.PupilID
            tblPupilWaiting.Debtor = Debtor.Debtor
            tblPupilWaiting.ApplicationDate = dr("applicationdate")
            tblPupilWaiting.ContactID = Contact.ContactID
            tblPupilWaiting.Activity = Activity.Activity
            tblPupilWaiting.Subject = Subject
            tblPupilWaiting.TeacherID = TeacherID
            tblPupilWaiting.Assessment = StartAssessment
            tblPupilWaiting.ActivityRate = Charge
            tblPupilWaiting.Remission = Remission
            ' When StartOnOrAfter is DBNull, the application date is used as the start date.
            tblPupilWaiting.StartDate = If(IsDBNull(dr("StartOnOrAfter")), dr("applicationdate"), dr("StartOnOrAfter"))
            ' Every imported entry gets the same fixed BillingType.
            tblPupilWaiting.BillingType = Guid.Parse("D96574E9-C899-4D58-AA79-8F3F0557E9E0")

            Using WaitingListDac As New PupilWaitingList(Common.ConnectionKey)
                WaitingListDac.UpdatePupilWaiting(updateContext, tblPupilWaiting)
            End Using


        Next

        ' Clears the progress display once all rows are done. It is not reached if a row throws,
        ' because nothing here catches exceptions.
        processProgressReporter.ResetProgress()
    End Sub
End Class

''' <summary>
''' Holder for a sheet's heading rows and for its rows split into valid and invalid lists. Both
''' lists start empty rather than null, so callers can add to them at once.
''' </summary>
Public Class ValidationData

    Public Headers As WorksheetRow = Nothing
    Public SubHeaders As WorksheetRow = Nothing
    Public ValidData As List(Of WorksheetRow) = New List(Of WorksheetRow)
    Public InvalidData As List(Of WorksheetRow) = New List(Of WorksheetRow)

End Class
