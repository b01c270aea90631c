' Holds one imported row describing a pupil's enrolment on an activity at a school or centre, and
' turns it into stored records in stages. ValidateAsync resolves the school and teacher references
' and the weekday number, then builds the activity plan description. CrossRefAsync uses those
' values to resolve or mint GUIDs for centre, activity, plan, charge, remission, relationship
' type, parent, debtor, pupil and invoice. It stores every new record in a named list in
' Parent.LinkModels so later rows reuse it, and Parent also caches gender and service type GUIDs
' across rows. CommitDependencyRecordsAsync writes those accumulated lists, and CommitAsync then
' creates this row's tuition application and diary entries from the GUIDs CrossRefAsync left on
' the row.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' Most of the InternalColumn properties near the end are filled by ValidateAsync and CrossRefAsync
''' from the row values above. CommitDependencyRecordsAsync and CommitAsync read them back, so these
''' methods depend on running in that order on the same object.
''' </summary>
Public Class SchoolActivityWB
    Inherits ImportModelBase


    ''' <summary>
    ''' CentreName and SchoolDFENumber share MandatoryGroupNo 2. When CentreName is given,
    ''' CrossRefAsync always ends up with a CentreID and makes the centre the venue. SchoolDFENumber
    ''' then still sets SchoolID and the pupil's school.
    ''' </summary>
    <Import(MandatoryGroupNo:=2)>
    Public Property CentreName As String
    ''' <summary>
    ''' May be given as prefix/number. ValidateAsync looks up only the part after the first slash,
    ''' so "123/4567" is searched as "4567". The full text is still what appears in error messages
    ''' and on a new pupil link record.
    ''' </summary>
    <Import(MandatoryGroupNo:=2)>
    Public Property SchoolDFENumber As String
    <Import(Mandatory:=True)>
    Public Property ActivityName As String
    ''' <summary>
    ''' Term1Weeks to Term6Weeks are copied only onto a newly minted activity plan. When the plan is
    ''' found in the links or on the server, these values are not applied.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property Term1Weeks As Integer
    <Import(Mandatory:=True)>
    Public Property Term2Weeks As Integer
    <Import(Mandatory:=True)>
    Public Property Term3Weeks As Integer
    Public Property Term4Weeks As Integer
    Public Property Term5Weeks As Integer
    Public Property Term6Weeks As Integer
    ''' <summary>
    ''' Pay reference looked up in ValidateAsync. A blank value leaves TeacherID empty, and
    ''' CommitAsync then does not set a teacher on the tuition application.
    ''' </summary>
    Public Property TeacherNo As String
    ''' <summary>
    ''' Accepted as a full English weekday name or its first three letters, in any case, or blank.
    ''' ValidateAsync rejects anything else, for example "Tues".
    ''' </summary>
    <Import(Day:=True)>
    Public Property Day As String
    ''' <summary>
    ''' Used only to give a newly created activity plan its StartTime in CrossRefAsync.
    ''' </summary>
    Public Property Time As DateTime
    ''' <summary>
    ''' Used twice: as the duration of a newly created plan and as the duration of every diary entry
    ''' CommitAsync creates for this row.
    ''' </summary>
    Public Property Duration As Integer
    ''' <summary>
    ''' CrossRefAsync matches or creates a pupil by this number only when it is above zero. Zero
    ''' skips both the pupil and the invoice steps, and PupilID stays empty.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property PupilNo As Integer
    Public Property UPID As String
    <Import(Mandatory:=True)>
    Public Property FirstName As String
    <Import(Mandatory:=True)>
    Public Property LastName As String
    ''' <summary>
    ''' Single-letter codes. When pupils are committed, M, F, T and R select the gender GUIDs cached
    ''' on Parent. U matches no case there, so the pupil model's Gender is left as constructed.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|T|R|U")>
    Public Property Gender As String
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean
    Public Property SEN As String
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean
    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property Mature As Boolean
    Public Property DOB As Date?
    Public Property DietaryNeeds As String
    Public Property MedicalNotes As String
    ''' <summary>
    ''' Used only when a new debtor is created for the parent. A debtor found in the links or on the
    ''' server keeps its own account number.
    ''' </summary>
    Public Property AccountNo As String
    ''' <summary>
    ''' Relationship type description. A blank value leaves RelationshipType empty on a new pupil
    ''' record.
    ''' </summary>
    Public Property Relationship As String
    Public Property ParentTitle As String
    <Import(Mandatory:=True)>
    Public Property ParentFirstName As String
    <Import(Mandatory:=True)>
    Public Property ParentLastName As String
    ''' <summary>
    ''' PrivateEmail, AddressLine1, PostCode, LandLine and Mobile share MandatoryGroupNo 1. All of
    ''' them except PostCode feed the parent matching in CrossRefAsync, along with the parent's
    ''' title and names.
    ''' </summary>
    <Import(MandatoryGroupNo:=1)>
    Public Property PrivateEmail As String
    <Import(MandatoryGroupNo:=1)>
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    <Import(MandatoryGroupNo:=1)>
    Public Property PostCode As String
    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property LandLine As String
    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property Mobile As String
    ''' <summary>
    ''' Becomes the tuition application's StartDate. CommitAsync creates diary entries only for
    ''' sessions dated strictly after it.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property FromDate As Date?
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|S|G|C")>
    Public Property LessonType As String
    Public Property LessonGroup As String
    Public Property PupilTime As Date?
    Public Property PupilDuration As Integer
    Public Property Assessment As String
    ''' <summary>
    ''' Optional. When given, it resolves ActivityRate, and together with a positive PupilNo it also
    ''' makes CrossRefAsync create an invoice for the row.
    ''' </summary>
    Public Property ChargeName As String
    Public Property RemissionName As String
    Public Property InvoicedThisYear As Decimal
    Public Property OutstandingBalance As Decimal

    ''' <summary>
    ''' Guid.Empty in these GUID properties is what ValidateAsync and CrossRefAsync treat as "not
    ''' yet resolved". Each lookup step tests for it before minting a new GUID.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ParentID As Guid
    <Import(InternalColumn:=True)>
    Public Property PupilID As Guid
    <Import(InternalColumn:=True)>
    Public Property CentreID As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityPlan As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityID As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityRate As Guid
    <Import(InternalColumn:=True)>
    Public Property Remission As Guid
    <Import(InternalColumn:=True)>
    Public Property TeacherID As Guid
    <Import(InternalColumn:=True)>
    Public Property SchoolID As Guid
    <Import(InternalColumn:=True)>
    Public Property VenueID As Guid
    ''' <summary>
    ''' When no debtor exists, this is set to ParentID, so the debtor record and the parent contact
    ''' share one ID.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property Debtor As Guid
    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid
    <Import(InternalColumn:=True)>
    Public Property Package As Guid
    ''' <summary>
    ''' CrossRefAsync creates an invoice only while this is empty, so at most one invoice is minted
    ''' per row object.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid
    ''' <summary>
    ''' Holds 1 for Sunday through 7 for Saturday, or 0 for a blank Day. It is copied onto a newly
    ''' created activity plan.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property DayNo As Integer
    ''' <summary>
    ''' Built in ValidateAsync as ActivityName &amp; " - " &amp; Day. Together with VenueID it is
    ''' the key used to find an existing plan.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ActivityPlanDsc As String
    ''' <summary>
    ''' Starts as the school's contact name from ValidateAsync and is replaced by CentreName when
    ''' one is given. The final value goes to new plans and to diary entry locations.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property VenueName As String
    ''' <summary>
    ''' Holds Parent's centre or school service type GUID, depending on which venue CrossRefAsync
    ''' chose.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ServiceType As Guid
    Private Function CreateSchedule(ByVal ActivityPlanViewModel As ActivityPlanViewModel, ByVal ActivityPlanYearViewModel As ActivityPlanYearViewModel, ByVal AcademicYearViewModel As AcademicYearViewModel,
                                    ByVal ContactCategory As Integer, ByVal DayNo As Integer, ByVal StartTime As Date, ByVal Duration As Integer, ByVal VenueRoom As Guid,
                                    ByVal VenueName As String, ByVal RoomDsc As String, ByVal NoOfSessionList As List(Of Integer),
                                    ByVal TeacherList As Dictionary(Of Guid, List(Of NonWorkingTimeModel)),
                                    ByVal VenueUnavailableList As List(Of NonWorkingTimeModel)) As ServerReplyContext
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Advances a date by the step for a one-letter frequency code. D and T add one day, M adds one
    ''' calendar month, and W, B and any other code add seven days. AddMonths keeps the time of day
    ''' and clamps to the month's end, so 31 January 10:00 becomes 28 or 29 February 10:00.
    ''' </summary>
    Private Function GetNextDateTime(ByVal OrgDateTime As DateTime, ByVal Frequency As String) As DateTime
        Dim NextDateTime As DateTime = OrgDateTime
        Select Case Frequency
            Case "D"
                NextDateTime = NextDateTime.AddDays(1)
            Case "W"
                NextDateTime = NextDateTime.AddDays(7)
            Case "B"
                NextDateTime = NextDateTime.AddDays(7)
            Case "M"
                NextDateTime = NextDateTime.AddMonths(1)
            Case "T"
                NextDateTime = NextDateTime.AddDays(1)
            Case Else
                NextDateTime = NextDateTime.AddDays(7)
        End Select
        Return NextDateTime
    End Function
    Private Function IsBankHoliday(ByVal DiaryDate As Date) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Resolves the row's external references before cross-referencing: SchoolID and VenueName from
    ''' the school number, TeacherID from the pay reference, then DayNo and finally ActivityPlanDsc.
    ''' It stops at the first problem, calls ErrorAction once and returns False. Blank school or
    ''' teacher references are not errors; they just leave the GUID empty.
    ''' </summary>
    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        '#Lookup School
        If Me.SchoolDFENumber <> "" Then
            Dim SchoolDFENumber As String = Me.SchoolDFENumber
            If SchoolDFENumber.Contains("/") Then
                ' Keeps only the second segment. For example, "12/345/6" is looked up as "345".
                SchoolDFENumber = SchoolDFENumber.Split("/")(1)
            End If
            Dim SchoolLKListCtx As ServerLKModelListReplyContext(Of LKSchoolModel) = Await New SchoolProxy().SchoolLookupByDFENumberAsync(SchoolDFENumber)
            If Not SchoolLKListCtx.Success Then
                ' The first ErrorAction argument is 1 when the server call itself fails, and 0
                ' when it succeeds but finds no record. The same split is used for the teacher
                ' lookup, and the day check passes 0.
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation Failed") & " " & SchoolLKListCtx.ErrorContext.Message)
                Return False
            Else
                If SchoolLKListCtx.ModelList.Count = 0 Then
                    ErrorAction(0, XperiosLanguage.GetLanguageString("RecordNotFoundSchool_Label", "Record not found for School Ref") & " " & Me.SchoolDFENumber)
                    Return False
                Else
                    ' Only the first match is used when several schools share the number. The
                    ' school's contact name becomes the default venue name.
                    Me.SchoolID = SchoolLKListCtx.ModelList(0).SchoolID
                    Me.VenueName = SchoolLKListCtx.ModelList(0).ContactName
                End If
            End If
        End If
        '#Validate Teacher
        If Me.TeacherNo <> "" Then
            ' Teachers are found by pay reference, and the first match supplies TeacherID.
            Dim TeacherLKListCtx As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New TeacherProxy().TeacherLookupByPayReferenceAsync(Me.TeacherNo)
            If Not TeacherLKListCtx.Success Then
                ErrorAction(1, XperiosLanguage.GetLanguageString("ValidationFailedTeacher_Label", "Validation failed on Teacher Lookup") & " " & TeacherLKListCtx.ErrorContext.Message)
                Return False
            Else
                If TeacherLKListCtx.ModelList.Count = 0 Then
                    ErrorAction(0, XperiosLanguage.GetLanguageString("RecordNotFoundTeacher_Label", "Record Not found for Teacher Ref") & " " & Me.TeacherNo)
                    Return False
                Else
                    Me.TeacherID = TeacherLKListCtx.ModelList(0).TeacherID
                End If
            End If
        End If
        '#DayNo
        Select Case Me.Day.ToLower
            Case "sun", "sunday"
                Me.DayNo = 1
            Case "mon", "monday"
                Me.DayNo = 2
            Case "tue", "tuesday"
                Me.DayNo = 3
            Case "wed", "wednesday"
                Me.DayNo = 4
            Case "thu", "thursday"
                Me.DayNo = 5
            Case "fri", "friday"
                Me.DayNo = 6
            Case "sat", "saturday"
                Me.DayNo = 7
            Case ""
                Me.DayNo = 0
            Case Else
                ErrorAction(0, XperiosLanguage.GetLanguageString("InvalidDay_Label", "Invalid Day"))
                Return False
        End Select
        ' Uses the raw Day text rather than DayNo, so different spellings give different plans.
        ' "Swimming" with "Mon" gives "Swimming - Mon", while "Monday" gives "Swimming - Monday",
        ' and CrossRefAsync treats these as separate plans at the same venue.
        Me.ActivityPlanDsc = Me.ActivityName & " - " & Me.Day
        Return True
    End Function

    ''' <summary>
    ''' Maps the validated row onto record GUIDs, using state shared by all rows through Parent:
    ''' cached gender and service type GUIDs, and the lists in Parent.LinkModels that collect
    ''' records the import must create. For most entities it checks the link list first, then the
    ''' server, and mints a GUID and appends a link record only when both miss. It needs the
    ''' SchoolID, TeacherID, DayNo and ActivityPlanDsc set by ValidateAsync.
    ''' </summary>
    Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' The base class check runs first, and its failure rejects the row before any lookup here.
        If Not Await MyBase.CrossRefAsync(Parent, ErrorAction) Then
            Return False
        End If
        ' Gender GUIDs are cached on Parent, so each lookup by description runs only while its
        ' GUID is still empty; later rows reuse what an earlier row found. A description missing
        ' on the server fails the row. The four blocks differ only in the description and the
        ' Parent field they fill.
        If Parent.MaleGender = Guid.Empty Then
            Dim GenderLKListCtx As ServerLKModelListReplyContext(Of LKGenderModel) = Await New GenderProxy().GenderLookupAsync("GenderDsc='Male'")
            If Not GenderLKListCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & GenderLKListCtx.ErrorContext.Message)
                Return False
            End If
            If GenderLKListCtx.ModelList.Count > 0 Then
                Parent.MaleGender = GenderLKListCtx.ModelList(0).Gender
            Else
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        If Parent.FemaleGender = Guid.Empty Then
            Dim GenderLKListCtx As ServerLKModelListReplyContext(Of LKGenderModel) = Await New GenderProxy().GenderLookupAsync("GenderDsc='Female'")
            If Not GenderLKListCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & GenderLKListCtx.ErrorContext.Message)
                Return False
            End If
            If GenderLKListCtx.ModelList.Count > 0 Then
                Parent.FemaleGender = GenderLKListCtx.ModelList(0).Gender
            Else
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        If Parent.RatherNotSayGender = Guid.Empty Then
            Dim GenderLKListCtx As ServerLKModelListReplyContext(Of LKGenderModel) = Await New GenderProxy().GenderLookupAsync("GenderDsc='Rather not Say'")
            If Not GenderLKListCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & GenderLKListCtx.ErrorContext.Message)
                Return False
            End If
            If GenderLKListCtx.ModelList.Count > 0 Then
                Parent.RatherNotSayGender = GenderLKListCtx.ModelList(0).Gender
            Else
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        If Parent.Transgender = Guid.Empty Then
            Dim GenderLKListCtx As ServerLKModelListReplyContext(Of LKGenderModel) = Await New GenderProxy().GenderLookupAsync("GenderDsc='Transgender'")
            If Not GenderLKListCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & GenderLKListCtx.ErrorContext.Message)
                Return False
            End If
            If GenderLKListCtx.ModelList.Count > 0 Then
                Parent.Transgender = GenderLKListCtx.ModelList(0).Gender
            Else
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        ' The whole service type list is fetched with an empty filter, and the first entry with
        ' category 1 becomes the type for centre venues. Without one, no row can be imported.
        If Parent.CentreDirectServiceType = Guid.Empty Then
            Dim ServiceTypeLKListCtx As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy().ServiceTypeLookupAsync("")
            If Not ServiceTypeLKListCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ServiceTypeLKListCtx.ErrorContext.Message)
                Return False
            End If
            Dim CentreST = ServiceTypeLKListCtx.ModelList.Where(Function(x) x.ServiceTypeCategory = 1).FirstOrDefault
            If Not CentreST Is Nothing Then
                Parent.CentreDirectServiceType = CentreST.ServiceType
            Else
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("DefineCentreSTError_Label", "You must first define a Centre Activity Service Type before importing Activities"))
                Return False
            End If
        End If
        ' The list is fetched again when the school type is still unset. Category 3 supplies the
        ' type for school venues, and is likewise required.
        If Parent.SchoolDirectServiceType = Guid.Empty Then
            Dim ServiceTypeLKListCtx As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy().ServiceTypeLookupAsync("")
            If Not ServiceTypeLKListCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ServiceTypeLKListCtx.ErrorContext.Message)
                Return False
            End If
            Dim CentreST = ServiceTypeLKListCtx.ModelList.Where(Function(x) x.ServiceTypeCategory = 3).FirstOrDefault
            If Not CentreST Is Nothing Then
                Parent.SchoolDirectServiceType = CentreST.ServiceType
            Else
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("DefineSchoolSTError_Label", "You must first define a School Direct Activity Service Type before importing Activities"))
                Return False
            End If
        End If
        '#Define Link Models
        Dim APLinks As List(Of IImportLinkedList) = Nothing
        ' Each list is taken from Parent.LinkModels, or created and registered under its fixed
        ' key. Every row therefore appends to the same shared lists, whose keys must match those
        ' read back by CommitDependencyRecordsAsync.
        If Parent.LinkModels.ContainsKey("ActivityPlan") Then
            APLinks = Parent.LinkModels("ActivityPlan")
        Else
            APLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityPlan", APLinks)
        End If
        Dim CentreLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Centre") Then
            CentreLinks = Parent.LinkModels("Centre")
        Else
            CentreLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Centre", CentreLinks)
        End If
        Dim CRateLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            CRateLinks = Parent.LinkModels("ActivityRate")
        Else
            CRateLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityRate", CRateLinks)
        End If
        Dim RemissionLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Remission") Then
            RemissionLinks = Parent.LinkModels("Remission")
        Else
            RemissionLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Remission", RemissionLinks)
        End If
        Dim PupilLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Pupil") Then
            PupilLinks = Parent.LinkModels("Pupil")
        Else
            PupilLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Pupil", PupilLinks)
        End If
        Dim ParentLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Parent") Then
            ParentLinks = Parent.LinkModels("Parent")
        Else
            ParentLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Parent", ParentLinks)
        End If
        Dim DebtorLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Debtor") Then
            DebtorLinks = Parent.LinkModels("Debtor")
        Else
            DebtorLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Debtor", DebtorLinks)
        End If
        Dim RelationshipTypeLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            RelationshipTypeLinks = Parent.LinkModels("RelationshipType")
        Else
            RelationshipTypeLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("RelationshipType", RelationshipTypeLinks)
        End If
        Dim ActivityLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Activity") Then
            ActivityLinks = Parent.LinkModels("Activity")
        Else
            ActivityLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Activity", ActivityLinks)
        End If
        Dim PackageLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Package") Then
            PackageLinks = Parent.LinkModels("Package")
        Else
            PackageLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Package", PackageLinks)
        End If
        Dim InvoiceLinks As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            InvoiceLinks = Parent.LinkModels("Invoice")
        Else
            InvoiceLinks = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Invoice", InvoiceLinks)
        End If
        '#CrossRef Centre
        Try
            ' Worked case for the pattern used, with variations, by the steps below. Two rows name
            ' centre "Riverside", which the server does not know. Row one misses in CentreLinks
            ' and on the server, mints GUID G and appends it. Row two finds G in CentreLinks, so
            ' one centre is committed and both rows point at it.
            If Me.CentreName <> "" Then
                ' A named centre replaces the school contact name from ValidateAsync as the venue
                ' name carried to plans and diary entries.
                Me.VenueName = Me.CentreName
                Dim Centre As ImportCentre = CentreLinks.Where(Function(x) CType(x, ImportCentre).CentreName = Me.CentreName).FirstOrDefault
                If Not Centre Is Nothing Then
                    Me.CentreID = Centre.CentreID
                Else
                    ' Single quotes are doubled so that a name such as O'Neill stays inside the
                    ' quoted filter value. Every filter built from row text in this method is
                    ' escaped the same way.
                    Dim CentreLKListCtx As ServerLKModelListReplyContext(Of LKCentreModel) = Await New CentreProxy().CentreLookupAsync($"ContactName='{Replace(Me.CentreName, "'", "''")}'")
                    If Not CentreLKListCtx.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & CentreLKListCtx.ErrorContext.Message)
                        Return False
                    End If
                    If CentreLKListCtx.ModelList.Count > 0 Then
                        Me.CentreID = CentreLKListCtx.ModelList(0).CentreID
                    End If
                End If
                ' CentreID is still empty here only when neither the links nor the server had the
                ' name. The new centre is recorded so that CommitDependencyRecordsAsync writes it.
                If Me.CentreID = Guid.Empty Then
                    Me.CentreID = Guid.NewGuid
                    Dim NewC As New ImportCentre() With {.CentreID = Me.CentreID, .CentreName = Me.CentreName}
                    CentreLinks.Add(NewC)
                End If
            End If
            ' Activities are matched by exact description, first among activities minted by
            ' earlier rows and then on the server.
            Dim Activity As ImportActivity = ActivityLinks.Where(Function(x) CType(x, ImportActivity).ActivityDsc = Me.ActivityName).FirstOrDefault
            If Not Activity Is Nothing Then
                Me.ActivityID = Activity.Activity
            Else
                Dim ActivityLKListCtx As ServerLKModelListReplyContext(Of LKActivityModel) = Await New ActivityProxy().ActivityLookupAsync($"ActivityDsc='{Replace(Me.ActivityName, "'", "''")}'")
                If Not ActivityLKListCtx.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ActivityLKListCtx.ErrorContext.Message)
                    Return False
                End If
                If ActivityLKListCtx.ModelList.Count > 0 Then
                    Me.ActivityID = ActivityLKListCtx.ModelList(0).Activity
                End If
            End If
            If Me.ActivityID = Guid.Empty Then
                Me.ActivityID = Guid.NewGuid
                Dim NewA As New ImportActivity() With {.Activity = Me.ActivityID, .ActivityDsc = Me.ActivityName}
                ActivityLinks.Add(NewA)
            End If
            Dim CContactCategory As Integer
            ' A resolved centre takes precedence over the school. A row with both a centre and a
            ' school number is placed at the centre, with contact category 16 and the centre
            ' service type. A row with only a school uses SchoolID, category 8 and the school
            ' service type.
            If Me.CentreID <> Guid.Empty Then
                '#Activity At Centre
                Me.VenueID = Me.CentreID
                CContactCategory = 16
                Me.ServiceType = Parent.CentreDirectServiceType
            Else
                Me.VenueID = Me.SchoolID
                CContactCategory = 8
                Me.ServiceType = Parent.SchoolDirectServiceType
            End If
            ' Plans are keyed on venue plus description. The same activity and day at two venues
            ' gives two plans, while repeated rows for one venue find the plan in APLinks before
            ' the server is asked.
            Dim ActivityPlan As ImportActivityPlan = APLinks.Where(Function(x) CType(x, ImportActivityPlan).VenueID = Me.VenueID AndAlso CType(x, ImportActivityPlan).ActivityPlanDsc = Me.ActivityPlanDsc).FirstOrDefault
            If Not ActivityPlan Is Nothing Then
                Me.ActivityPlan = ActivityPlan.ActivityPlan
            Else
                Using APProxy As New ActivityPlanProxy
                    Dim APLKListCtx As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await APProxy.ActivityPlanLookupAsync($"VenueID='{Me.VenueID.ToString}' and ActivityPlanDsc='{Replace(Me.ActivityPlanDsc, "'", "''")}'")
                    If Not APLKListCtx.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + APLKListCtx.ErrorContext.Message)
                        Return False
                    End If
                    If APLKListCtx.ModelList.Count > 0 Then
                        Me.ActivityPlan = APLKListCtx.ModelList.Item(0).ActivityPlan
                        '#Now check for ActivityPlanYear
                        Using APYProxy As New ActivityPlanYearProxy
                            ' The server's plan is checked against the academic year selected on
                            ' Parent. Only a plan that already has a year record for it keeps its
                            ' GUID.
                            Dim APYLKListCtx As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await APYProxy.ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(Me.ActivityPlan, Parent.AcademicYearViewModel.AcademicYear)
                            If Not APYLKListCtx.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + APYLKListCtx.ErrorContext.Message)
                                Return False
                            End If
                            If APYLKListCtx.ModelList.Count = 0 Then
                                '#set this to Empty so that a new ActivityPlan is added.
                                Me.ActivityPlan = Guid.Empty
                            End If
                        End Using
                    End If
                End Using
            End If
            ' The first row that creates a plan fixes its day, term weeks, teacher, duration,
            ' contact category, service type and venue name. Later rows with the same venue and
            ' description find it in APLinks, and their own values for those fields are not
            ' applied.
            If Me.ActivityPlan = Guid.Empty Then
                Me.ActivityPlan = Guid.NewGuid
                Dim NewAP As New ImportActivityPlan() With {.ActivityPlan = Me.ActivityPlan, .ActivityPlanDsc = Me.ActivityPlanDsc, .VenueID = Me.VenueID, .Activity = Me.ActivityID,
                                                            .DayNo = Me.DayNo, .ChargeBasis = "P", .Term1Weeks = Me.Term1Weeks, .Term2Weeks = Me.Term2Weeks, .Term3Weeks = Me.Term3Weeks, .Term4Weeks = Me.Term4Weeks,
                                                            .Term5Weeks = Me.Term5Weeks, .Term6Weeks = Me.Term6Weeks, .TeacherID = Me.TeacherID, .Duration = Me.Duration, .ContactCategory = CContactCategory,
                                                            .ServiceType = Me.ServiceType, .VenueName = Me.VenueName}
                ' A Time left at its default equals the #00:00:00# literal (midnight on 1 January
                ' 0001). Rows without a start time therefore leave the new plan's StartTime unset.
                If Me.Time <> #00:00:00# Then
                    NewAP.StartTime = Me.Time
                End If
                APLinks.Add(NewAP)
            End If
            '#CRossRef activity rate
            If Me.ChargeName <> "" Then
                Dim CRate As ImportActivityRate = CRateLinks.Where(Function(x) CType(x, ImportActivityRate).ActivityRateDsc = Me.ChargeName).FirstOrDefault
                If Not CRate Is Nothing Then
                    Me.ActivityRate = CRate.ActivityRate
                Else
                    Dim CRateLKListCtx As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await New ActivityRateProxy().ActivityRateLookupAsync($"ActivityRateDsc='{Replace(Me.ChargeName, "'", "''")}'")
                    If Not CRateLKListCtx.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & CRateLKListCtx.ErrorContext.Message)
                        Return False
                    End If
                    If CRateLKListCtx.ModelList.Count > 0 Then
                        Me.ActivityRate = CRateLKListCtx.ModelList(0).ActivityRate
                    End If
                End If
                If Me.ActivityRate = Guid.Empty Then
                    Me.ActivityRate = Guid.NewGuid
                    Dim NewCR As New ImportActivityRate() With {.ActivityRate = Me.ActivityRate, .ActivityRateDsc = Me.ChargeName}
                    CRateLinks.Add(NewCR)
                End If
            End If
            ' Remissions are matched by exact description, the same way charges are.
            If Me.RemissionName <> "" Then
                Dim RemissionLink As ImportRemission = RemissionLinks.Where(Function(x) CType(x, ImportRemission).RemissionDsc = Me.RemissionName).FirstOrDefault
                If Not RemissionLink Is Nothing Then
                    Me.Remission = RemissionLink.Remission
                Else
                    Dim RemissionLKListCtx As ServerLKModelListReplyContext(Of LKRemissionModel) = Await New RemissionProxy().RemissionLookupAsync($"RemissionDsc='{Replace(Me.RemissionName, "'", "''")}'")
                    If Not RemissionLKListCtx.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & RemissionLKListCtx.ErrorContext.Message)
                        Return False
                    End If
                    If RemissionLKListCtx.ModelList.Count > 0 Then
                        Me.Remission = RemissionLKListCtx.ModelList(0).Remission
                    End If
                End If
                If Me.Remission = Guid.Empty Then
                    Me.Remission = Guid.NewGuid
                    Dim NewR As New ImportRemission() With {.Remission = Me.Remission, .RemissionDsc = Me.RemissionName}
                    RemissionLinks.Add(NewR)
                End If
            End If
            '#Relationship Parent and Pupil
            Try
                ' Relationship types are matched by description. The resulting GUID is later
                ' copied onto a new pupil record, linking the pupil to its parent with that
                ' relationship.
                If Me.Relationship <> "" Then
                    Dim RelationshipTypeItem As ImportRelationshipType = RelationshipTypeLinks.Where(Function(x) CType(x, ImportRelationshipType).RelationshipTypeDsc = Me.Relationship).FirstOrDefault
                    If Not RelationshipTypeItem Is Nothing Then
                        Me.RelationshipType = RelationshipTypeItem.RelationshipType
                    Else
                        Dim RelationshipTypeLinkCtx As ServerLKModelListReplyContext(Of LKRelationshipTypeModel) = Await New RelationshipTypeProxy().RelationshipTypeLookupAsync($"RelationshipTypeDsc='{Replace(Me.Relationship, "'", "''")}'")
                        If Not RelationshipTypeLinkCtx.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CRFailedRelationship_Label", "Cross Ref failed on Relationship lookup") & " " & RelationshipTypeLinkCtx.ErrorContext.Message)
                            Return False
                        End If
                        If RelationshipTypeLinkCtx.ModelList.Count > 0 Then
                            Me.RelationshipType = RelationshipTypeLinkCtx.ModelList(0).RelationshipType
                        End If
                    End If
                    If Me.RelationshipType = Guid.Empty Then
                        Me.RelationshipType = Guid.NewGuid
                        Dim NewRelationshipType As New ImportRelationshipType() With {.RelationshipType = Me.RelationshipType, .RelationshipTypeDsc = Me.Relationship}
                        RelationshipTypeLinks.Add(NewRelationshipType)
                    End If
                End If
                ' Parents minted by earlier rows are matched with ImportParent.FindMatch on title,
                ' names, first address line, email and both phone numbers. PostCode and the other
                ' address lines play no part in matching.
                Dim ParentItem As ImportParent = ParentLinks.Where(Function(x) CType(x, ImportParent).FindMatch(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)).FirstOrDefault
                If Not ParentItem Is Nothing Then
                    Me.ParentID = ParentItem.ParentID
                Else
                    ' The server search is limited to contacts in the Parent category, and only
                    ' the first returned GUID is used.
                    Dim ParentLKListCtx As ServerObjectListReplyContext(Of Guid) = Await New ContactProxy().SelectLookupMatchingIndividualAsync(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, ContactModel.ContactCategoryEnum.Parent, Me.AddressLine1, Me.PrivateEmail,
                                                                                                                           Me.LandLine, Me.Mobile)
                    If Not ParentLKListCtx.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ParentLKListCtx.ErrorContext.Message)
                        Return False
                    End If
                    If ParentLKListCtx.ObjectList.Count > 0 Then
                        Me.ParentID = ParentLKListCtx.ObjectList(0)
                    End If
                End If
                ' A new parent keeps every contact field from the row, including those not used
                ' for matching, so the first row for a parent decides its stored address.
                If Me.ParentID = Guid.Empty Then
                    '#Create New Parent
                    Me.ParentID = Guid.NewGuid
                    Dim NewParent = New ImportParent() With {.ParentID = Me.ParentID, .Relationship = Me.Relationship, .Title = Me.ParentTitle, .FirstName = Me.ParentFirstName, .LastName = Me.ParentLastName,
                        .PrivateEmail = Me.PrivateEmail, .AddressLine1 = Me.AddressLine1, .AddressLine2 = Me.AddressLine2, .Town = Me.Town, .County = Me.County, .PostCode = Me.PostCode, .LandLine = Me.LandLine,
                        .Mobile = Me.Mobile}
                    ParentLinks.Add(NewParent)
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CRFailedParent_Label", "Cross Ref failed at Parent") & " " & ex.Message)
                Return False
            End Try
            Try
                ' The debtor is identified by the parent's GUID. Links are matched on ParentID and
                ' the server is queried with it, so this step has to follow the parent step.
                Dim DebtorItem As ImportDebtor = DebtorLinks.Where(Function(x) CType(x, ImportDebtor).Debtor = Me.ParentID).FirstOrDefault
                If Not DebtorItem Is Nothing Then
                    Me.Debtor = DebtorItem.Debtor
                Else
                    Dim DebtorLKListCtx As ServerLKModelListReplyContext(Of LKDebtorModel) = Await New DebtorProxy().DebtorLookupByDebtorAsync(Me.ParentID)
                    If Not DebtorLKListCtx.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & DebtorLKListCtx.ErrorContext.Message)
                        Return False
                    End If
                    If DebtorLKListCtx.ModelList.Count > 0 Then
                        Me.Debtor = DebtorLKListCtx.ModelList(0).Debtor
                    End If
                End If
                If Me.Debtor = Guid.Empty Then
                    Me.Debtor = Me.ParentID
                    Dim NewDebtor As New ImportDebtor() With {.Debtor = Me.Debtor, .AccountNo = Me.AccountNo}
                    DebtorLinks.Add(NewDebtor)
                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Debtor " + ex.Message)
                Return False
            End Try
            ' Without a positive PupilNo, no pupil is matched or created, and PupilID stays empty
            ' when CommitAsync builds the tuition application.
            If Me.PupilNo > 0 Then
                Try
                    ' Pupils are matched only by PupilNo. Once a pupil exists, names, gender and
                    ' other details from later rows with the same number are not applied.
                    Dim PupilItem As ImportPupil = PupilLinks.Where(Function(x) CType(x, ImportPupil).PupilNo = Me.PupilNo).FirstOrDefault
                    If Not PupilItem Is Nothing Then
                        Me.PupilID = PupilItem.PupilID
                    Else
                        Dim PupilLKListCtx As ServerLKModelListReplyContext(Of LKPupilModel) = Await New PupilProxy().PupilLookupByPupilNoAsync(Me.PupilNo)
                        If Not PupilLKListCtx.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & PupilLKListCtx.ErrorContext.Message)
                            Return False
                        End If
                        If PupilLKListCtx.ModelList.Count > 0 Then
                            Me.PupilID = PupilLKListCtx.ModelList(0).PupilID
                        End If
                    End If
                    If Me.PupilID = Guid.Empty Then
                        Me.PupilID = Guid.NewGuid
                        ' The new pupil record carries the raw SchoolDFENumber, the SchoolID from
                        ' ValidateAsync, and the parent and relationship type resolved above,
                        ' which is why this step follows them.
                        Dim ImportPupil As New ImportPupil() With {.PupilID = Me.PupilID, .PupilNo = Me.PupilNo, .FirstName = Me.FirstName, .LastName = Me.LastName, .Gender = Me.Gender, .FSM = Me.FSM,
                            .SEND = Me.SEN, .Adult = Me.Adult, .Mature = Me.Mature, .DOB = Me.DOB, .DietaryNeeds = Me.DietaryNeeds, .MedicalNotes = Me.MedicalNotes, .SchoolDFENumber = Me.SchoolDFENumber,
                            .PupilSchoolID = Me.SchoolID, .ParentID = Me.ParentID, .RelationshipType = Me.RelationshipType}
                        PupilLinks.Add(ImportPupil)
                    End If
                Catch ex As Exception
                    ErrorAction(XperiosLanguage.GetLanguageString("CRFailedPupil_Label", "Cross Ref failed at Pupil") & " " & ex.Message)
                    Return False
                End Try
            End If
            ' An invoice needs both a pupil number and a charge name. Unlike the other links,
            ' invoices are never matched against earlier rows, so each qualifying row adds its
            ' own.
            If Me.PupilNo > 0 AndAlso Me.ChargeName <> "" Then
                Try
                    If Me.InvoiceTransID = Guid.Empty Then
                        Me.InvoiceTransID = Guid.NewGuid
                        ' Dated at the start of the import's academic year, computed from its
                        ' AcademicYearNo and the configured starting month; CommitAsync uses the
                        ' same date for the application. The invoice's debtor is ParentID, in line
                        ' with the debtor rule above.
                        Dim NewInvoice As New ImportInvoice With {.TransID = Me.InvoiceTransID,
                            .InvoiceHeading = "Annual Fees", .AcademicYear = Parent.AcademicYearViewModel.AcademicYear,
                            .Debtor = Me.ParentID, .InvoiceType = 1, .Status = "N",
                            .TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth)}
                        InvoiceLinks.Add(NewInvoice)
                    End If
                Catch ex As Exception
                    ErrorAction(XperiosLanguage.GetLanguageString("CRFailedPupilInvoice_Label", "Cross Ref failed at Pupil Invoice") & " " & ex.Message)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the link records gathered by CrossRefAsync across all rows, one list at a time:
    ''' rates, remissions, relationship types, centres, parents, debtors, pupils, activities, then
    ''' invoices. A list whose key is absent is skipped. The first failed write calls ErrorAction
    ''' and returns False, leaving the remaining records and lists unwritten. The order puts parents
    ''' before the debtors that reuse their GUID and the pupils that point to them, and debtors
    ''' before invoices.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)
        Try


            If Parent.LinkModels.ContainsKey("ActivityRate") Then
                Dim RateLinks As List(Of IImportLinkedList) = Parent.LinkModels("ActivityRate")
                Using RateProxy As New ActivityRateProxy
                    ' ProgressAction is called once with the list size and a label when a list
                    ' starts, then with (0, -1, "") for each record. Every list below follows the
                    ' same pattern.
                    ProgressAction(RateLinks.Count, 0, "Charges")
                    For Each Rate As ImportActivityRate In RateLinks
                        ProgressAction(0, -1, "")
                        ' Only GUID and description come from the sheet; charge basis "P" and type
                        ' "D" are the same for every imported charge.
                        Dim RateModel As New ActivityRateModel With {.ActivityRate = Rate.ActivityRate, .ActivityRateDsc = Rate.ActivityRateDsc, .ActivityRateChargeBasis = "P", .ActivityRateType = "D"}
                        Dim CommitCtx As ServerReplyContext = Await RateProxy.UpdateActivityRateModelAsync(RateModel)
                        If Not CommitCtx.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + CommitCtx.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
            If Parent.LinkModels.ContainsKey("Remission") Then
                Dim RemissionLinks As List(Of IImportLinkedList) = Parent.LinkModels("Remission")
                Using RemissionProxy As New RemissionProxy
                    ProgressAction(RemissionLinks.Count, 0, "Remissions")
                    For Each Remission As ImportRemission In RemissionLinks
                        ProgressAction(0, -1, "")
                        ' Imported remissions start with RemissionValue 0 and type "P", with only
                        ' the description taken from the sheet.
                        Dim RemissionModel As New RemissionModel With {.Remission = Remission.Remission, .RemissionDsc = Remission.RemissionDsc, .RemissionValue = 0.00, .RemissionType = "P"}
                        Dim CommitCtx As ServerReplyContext = Await RemissionProxy.UpdateRemissionModelAsync(RemissionModel)
                        If Not CommitCtx.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + CommitCtx.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
            If Parent.LinkModels.ContainsKey("RelationshipType") Then
                Dim RTypeLinks As List(Of IImportLinkedList) = Parent.LinkModels("RelationshipType")
                Using RTypeProxy As New RelationshipTypeProxy
                    ProgressAction(RTypeLinks.Count, 0, "RelationshipTypes")
                    For Each RType As ImportRelationshipType In RTypeLinks
                        ProgressAction(0, -1, "")
                        ' Every imported relationship type is written with ParentGuardianCarer set
                        ' to True.
                        Dim RelationshipModel As New RelationshipTypeModel With {.RelationshipType = RType.RelationshipType, .RelationshipTypeDsc = RType.RelationshipTypeDsc, .ParentGuardianCarer = True}
                        Dim CommitCtx As ServerReplyContext = Await RTypeProxy.UpdateRelationshipTypeModelAsync(RelationshipModel)
                        If Not CommitCtx.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + CommitCtx.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
            Try
                Dim CentreLinks As List(Of IImportLinkedList) = Nothing
                If Parent.LinkModels.ContainsKey("Centre") Then
                    CentreLinks = Parent.LinkModels("Centre")
                    ' Each centre is written twice under the same GUID: first as a non-individual
                    ' contact holding the name, then as a centre record carrying only CentreID.
                    ' Both this list and the parents report progress under the label "Contacts".
                    Using CentreProxy As New CentreProxy
                        Using ContactProxy As New ContactProxy
                            ProgressAction(CentreLinks.Count, 0, "Contacts")
                            For Each Centre As ImportCentre In CentreLinks
                                ProgressAction(0, -1, "")
                                Dim CentreContact As New ContactModel With {.ContactID = Centre.CentreID, .Individual = False, .ContactName = Centre.CentreName}
                                Dim ContactCommitCtx As ServerReplyContext = Await ContactProxy.UpdateContactModelAsync(CentreContact)
                                If Not ContactCommitCtx.Success Then
                                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + ContactCommitCtx.ErrorContext.Message)
                                    Return False
                                End If
                                Dim CentreModel As New CentreModel With {.CentreID = Centre.CentreID}
                                Dim CentreCommitCtx As ServerReplyContext = Await CentreProxy.UpdateCentreModelAsync(CentreModel)
                                If Not CentreCommitCtx.Success Then
                                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + CentreCommitCtx.ErrorContext.Message)
                                    Return False
                                End If
                            Next
                        End Using
                    End Using
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedCentre_Label", "Commit failed at Centre") & " " & ex.Message)
                Return False
            End Try
            Try
                Dim ParentLinks As List(Of IImportLinkedList) = Nothing
                If Parent.LinkModels.ContainsKey("Parent") Then
                    ParentLinks = Parent.LinkModels("Parent")
                    Using ContactProxy As New ContactProxy
                        ProgressAction(ParentLinks.Count, 0, "Contacts")
                        For Each PaVM As ImportParent In ParentLinks
                            ProgressAction(0, -1, "")
                            ' Parents become individual contacts with the row's title, names,
                            ' email, address, one landline and one mobile. The Relationship kept
                            ' on the link record is not part of this contact; the relationship
                            ' type is written with the pupil instead.
                            Dim ParentContact As New ContactModel With {.ContactID = PaVM.ParentID, .Individual = True, .Title = PaVM.Title, .FirstName = PaVM.FirstName, .LastName = PaVM.LastName,
                                .Email = PaVM.PrivateEmail, .AddressLine1 = PaVM.AddressLine1, .AddressLine2 = PaVM.AddressLine2, .Town = PaVM.Town, .County = PaVM.County, .PostCode = PaVM.PostCode,
                                .LandLine1 = PaVM.LandLine, .Mobile1 = PaVM.Mobile}
                            Dim ContactCommitCtx As ServerReplyContext = Await ContactProxy.UpdateContactModelAsync(ParentContact)
                            If Not ContactCommitCtx.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + ContactCommitCtx.ErrorContext.Message)
                                Return False
                            End If
                        Next
                    End Using
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedParent_Label", "Commit failed at Parent") & " " & ex.Message)
                Return False
            End Try
            Try
                Dim DebtorLinks As List(Of IImportLinkedList) = Nothing
                If Parent.LinkModels.ContainsKey("Debtor") Then
                    DebtorLinks = Parent.LinkModels("Debtor")
                    Using DebtorProxy As New DebtorProxy
                        ProgressAction(DebtorLinks.Count, 0, "Debtors")
                        For Each DVM As ImportDebtor In DebtorLinks
                            ProgressAction(0, -1, "")
                            ' Debtors are written with only their GUID, which is the parent's, and
                            ' AccountNo. ContactModel is cleared explicitly before the update.
                            Dim Debtor As New DebtorModel With {.Debtor = DVM.Debtor, .AccountNo = DVM.AccountNo}
                            Debtor.ContactModel = Nothing
                            Dim DebtorCommitCtx As ServerReplyContext = Await DebtorProxy.UpdateDebtorModelAsync(Debtor)
                            If Not DebtorCommitCtx.Success Then
                                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + DebtorCommitCtx.ErrorContext.Message)
                                Return False
                            End If
                        Next
                    End Using
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedDebtor_Label", "Commit failed at Debtor") & " " & ex.Message)
                Return False
            End Try
            Try
                Dim PupilLinks As List(Of IImportLinkedList) = Nothing
                If Parent.LinkModels.ContainsKey("Pupil") Then
                    PupilLinks = Parent.LinkModels("Pupil")
                    Using PupilProxy As New PupilProxy
                        Using ContactProxy As New ContactProxy
                            ProgressAction(PupilLinks.Count, 0, "Pupils")
                            For Each PupVM As ImportPupil In PupilLinks
                                ProgressAction(0, -1, "")
                                ' Each pupil is saved first as an individual contact with a blank
                                ' title, then as a pupil record under the same GUID.
                                Dim Pupil As New ContactModel With {.ContactID = PupVM.PupilID, .Individual = True, .Title = "", .FirstName = PupVM.FirstName, .LastName = PupVM.LastName}
                                Dim ContactCommitCtx As ServerReplyContext = Await ContactProxy.UpdateContactModelAsync(Pupil)
                                If Not ContactCommitCtx.Success Then
                                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + ContactCommitCtx.ErrorContext.Message)
                                    Return False
                                End If
                                Dim PupilMod As New PupilModel With {.PupilID = PupVM.PupilID, .Adult = PupVM.Adult, .PupilNo = PupVM.PupilNo, .SEND = PupVM.SEND, .DOB = PupVM.DOB,
                                    .DietaryNeeds = PupVM.DietaryNeeds, .MedicalNotes = PupVM.MedicalNotes}
                                PupilMod.ContactModel = Nothing
                                ' Contact1ID and Contact1RelationshipType attach the parent and
                                ' relationship type resolved in CrossRefAsync, which were both
                                ' written earlier in this method.
                                PupilMod.Contact1ID = PupVM.ParentID
                                PupilMod.Contact1RelationshipType = PupVM.RelationshipType
                                ' Maps the letter codes to the gender GUIDs CrossRefAsync cached
                                ' on Parent. Any other code leaves Gender unchanged.
                                Select Case PupVM.Gender
                                    Case "M"
                                        PupilMod.Gender = Parent.MaleGender
                                    Case "F"
                                        PupilMod.Gender = Parent.FemaleGender
                                    Case "T"
                                        PupilMod.Gender = Parent.Transgender
                                    Case "R"
                                        PupilMod.Gender = Parent.RatherNotSayGender
                                End Select
                                Dim PupilCommitCtx As ServerReplyContext = Await PupilProxy.UpdatePupilModelAsync(PupilMod)
                                If Not PupilCommitCtx.Success Then
                                    ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + PupilCommitCtx.ErrorContext.Message)
                                    Return False
                                End If
                                If PupVM.PupilSchoolID <> Guid.Empty Then
                                    Dim PSModel As New PupilSchoolModel
                                    PSModel.StartDate = Date.Now.Date
                                    PSModel.PupilID = PupVM.PupilID
                                    PSModel.SchoolID = PupVM.PupilSchoolID
                                End If
                            Next
                        End Using
                    End Using
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedPupil_Label", "Commit failed at Pupil") & " " & ex.Message)
                Return False
            End Try
            ' Activities are written with only GUID and description; new plans reference them
            ' through that GUID.
            If Parent.LinkModels.ContainsKey("Activity") Then
                Dim ActivityLinks As List(Of IImportLinkedList) = Parent.LinkModels("Activity")
                Using ActivityProxy As New ActivityProxy
                    ProgressAction(ActivityLinks.Count, 0, "Activitys")
                    For Each ACVM As ImportActivity In ActivityLinks
                        ProgressAction(0, -1, "")
                        Dim ActivityModel As New ActivityModel With {.Activity = ACVM.Activity, .ActivityDsc = ACVM.ActivityDsc}
                        Dim ActivityCtx As ServerReplyContext = Await ActivityProxy.UpdateActivityModelAsync(ActivityModel)
                        If Not ActivityCtx.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + ActivityCtx.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
            If Parent.LinkModels.ContainsKey("Invoice") Then
                Dim InvoiceLinks As List(Of IImportLinkedList) = Parent.LinkModels("Invoice")
                Using InvoiceProxy As New DLInvoiceProxy
                    ProgressAction(InvoiceLinks.Count, 0, "Invoices")
                    For Each INVM As ImportInvoice In InvoiceLinks
                        ProgressAction(0, -1, "")
                        ' Each invoice takes its heading, date, year, type, status and debtor
                        ' exactly as CrossRefAsync set them on the link record.
                        Dim InvoiceModel As New DLInvoiceModel With {.TransID = INVM.TransID, .TransDate = INVM.TransDate, .Debtor = INVM.Debtor, .Status = INVM.Status, .InvoiceHeading = INVM.InvoiceHeading,
                            .AcademicYear = INVM.AcademicYear, .InvoiceType = INVM.InvoiceType}
                        Dim InvoiceCtx As ServerReplyContext = Await InvoiceProxy.UpdateDLInvoiceModelAsync(InvoiceModel)
                        If Not InvoiceCtx.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") + " " + InvoiceCtx.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Commits this row's own records once the dependency records exist. It first saves a tuition
    ''' application linking pupil, debtor, venue, service type and an optional teacher. It then adds
    ''' one pupil diary entry for each session of the activity plan's year that falls after
    ''' FromDate. The plan view model comes from Parent's shared collection or is loaded, and the
    ''' diary entries are saved through that plan's parent collection in a single UpdateListAsync
    ''' call.
    ''' </summary>
    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' A new application GUID is minted on every call, so committing the same row twice
        ' produces two applications.
        Dim NewTuitionApp As Guid = Guid.NewGuid
        Dim TuitionApp As New TuitionApplicantModel
        TuitionApp.TuitionApplicant = NewTuitionApp
        TuitionApp.PupilID = Me.PupilID
        TuitionApp.Booker = Nothing
        TuitionApp.Debtor = Me.Debtor
        ' Uses the same academic-year start date as the row's invoice, from the import's year and
        ' the configured starting month.
        TuitionApp.ApplicationDateTime = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth)
        TuitionApp.ApplicationRef = ""
        TuitionApp.Status = "T"
        TuitionApp.InterestSource = Nothing
        TuitionApp.StartDate = Me.FromDate
        TuitionApp.HireRequired = False
        TuitionApp.CurrentLevel = ""
        TuitionApp.AdditionalInformationForm = Nothing
        TuitionApp.AdditionalInformationXML = ""
        Dim FinishDate As Date? = Nothing
        TuitionApp.FinishDate = FinishDate
        TuitionApp.LeaveReason = Nothing
        TuitionApp.VenueContactID = Me.VenueID
        TuitionApp.ServiceType = Me.ServiceType
        ' TeacherID is copied only when ValidateAsync resolved one; otherwise the model keeps its
        ' own value.
        If Me.TeacherID <> Guid.Empty Then
            TuitionApp.TeacherID = Me.TeacherID
        End If
        Using TuitionProxy As New TuitionApplicantProxy
            Dim TuitionCtx As ServerReplyContext = Await TuitionProxy.UpdateTuitionApplicantModelAsync(TuitionApp)
            If Not TuitionCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedTuition_Label", "Commit failed creating Tuition Application") & " " & TuitionCtx.ErrorContext.Message)
                Return False
            End If
        End Using
        ' Plans are looked up by GUID in Parent's shared collection first, so rows for the same
        ' plan reuse one view model.
        Dim ActivityPlan As ActivityPlanViewModel = Parent.ActivityPlanViewModelCollection.VmList.Where(Function(x) CType(x, ActivityPlanViewModel).ActivityPlan = Me.ActivityPlan).FirstOrDefault
        If ActivityPlan Is Nothing Then
            '#Read activity plan from data store into collection
            ActivityPlan = New ActivityPlanViewModel(Parent.ActivityPlanViewModelCollection, True, Nothing, Nothing, False)
            Dim ActivityReadCtx As ServerReplyContext = Await ActivityPlan.GetItemAsync(1)
            If Not ActivityReadCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedActivityPlan_Label", "Commit failed reading activity plan") & " " & ActivityReadCtx.ErrorContext.Message)
                Return False
            End If
        End If
        ' The plan year is the one for the academic year selected on Parent.
        Dim ActivityPlanYear As ActivityPlanYearViewModel = ActivityPlan.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) CType(x, ActivityPlanYearViewModel).AcademicYear = Parent.AcademicYearViewModel.AcademicYear).FirstOrDefault
        Using DiaryProxy As New DiaryProxy
            Dim DiaryLKListCtx As ServerLKModelListReplyContext(Of LKDiaryModel) = Await DiaryProxy.DiaryLookupByActivityPlanYearAsync(ActivityPlanYear.AcademicYear)
            If Not DiaryLKListCtx.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedReadingDiary_Label", "Commit failed reading diary") & " " & DiaryLKListCtx.ErrorContext.Message)
                Return False
            Else
                For Each VMD As LKDiaryModel In DiaryLKListCtx.ModelList
                    ' Every diary entry returned must have a StartDateTime, because .Value is read
                    ' directly. Only the date part is kept for the comparison below.
                    Dim DDate As Date = VMD.StartDateTime.Value.Date
                    ' With FromDate 2 September, a 2 September session is skipped and a 9
                    ' September session gets an entry. If FromDate is Nothing, the lifted
                    ' comparison yields Nothing, which If treats as False, so no entries are made.
                    If DDate > Me.FromDate Then
                        ' Each entry is owned by the pupil and copies the session's number,
                        ' sub-location and start time. Its subject and description come from the
                        ' plan, its location and duration from this row, and it uses entry type
                        ' "S" and contact category 512.
                        Dim NewDiary As New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = Me.PupilID, .Subject = ActivityPlan.ActivityPlanDsc, .Location = Me.VenueName, .SubLocation = VMD.SubLocation,
                    .Description = ActivityPlan.ActivityPlanDsc & " at " & ActivityPlan.VenueID_ContactName, .ActivityPlanYear = ActivityPlanYear.ActivityPlanYear,
                    .SessionNo = VMD.SessionNo, .DiaryEntryType = "S", .ContactCategory = 512, .Duration = Me.Duration, .StartDateTime = VMD.StartDateTime,
                    .TaskResult = Nothing, .AllDayEvent = False, .Reminder = False,
                    .ReminderMinutesBeforeStart = 0, .RegisterKey = Nothing}
                        ' NewDVM is built with the plan collection's diary collection and is not
                        ' referenced again. Only the collection save below follows it.
                        Dim NewDVM As New DiaryViewModel(ActivityPlan.ParentCollection.DiaryViewModelCollection, True, NewDiary, Nothing, False)
                    End If
                Next
            End If
        End Using
        ' One save covers the diary collection's items whose state is Added or Updated, the two
        ' flags combined with Or. A failure here is reported after the tuition application has
        ' already been saved.
        Dim UpdateCtx As ServerReplyContext = Await ActivityPlan.ParentCollection.DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Added Or ObjectStateActionEnum.Updated)
        If Not UpdateCtx.Success Then
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedUpdate_Label", "Commit failed on Update") & " " & UpdateCtx.ErrorContext.Message)
            Return False
        End If
        Return True
    End Function

End Class
