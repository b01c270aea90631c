' Turns one imported row describing a pupil, their parent, a study group and an optional charge
' into database records in three stages. Validate resolves the row's school reference. CrossRef
' finds or queues every linked record in lists on the shared DataImportViewModel, so rows later in
' the same import reuse entries queued by earlier rows instead of creating duplicates.
' CommitDependencyRecords writes each queued list once, ordered so that referenced records come
' first. Commit then writes this row's own group membership, billing record and invoice line,
' using the IDs that CrossRef stored on the row, so CrossRef must run for a row before its Commit.
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels


''' <summary>
''' The Import attributes carry the column rules for each row value; the Guid properties marked
''' InternalColumn are filled in by Validate and CrossRef.
''' </summary>
Public Class StudyWB
    Inherits ImportModelBase

    ''' <summary>
    ''' Pupil number is the key used to match a pupil, first among queued pupils and then on the
    ''' server, in CrossRef.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property PupilNo As Integer

    Public Property UPID As String

    <Import(Mandatory:=True)>
    Public Property FirstName As String

    <Import(Mandatory:=True)>
    Public Property LastName As String

    ''' <summary>
    ''' Gender is restricted to the pipe-separated values listed in MustBeValues.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|O")>
    Public Property Gender As String

    ''' <summary>
    ''' MapValues maps the row's Y and N text onto this Boolean.
    ''' </summary>
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean

    Public Property SEN As String

    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean

    ''' <summary>
    ''' Date of birth may be absent and is copied as a nullable value onto a newly queued pupil.
    ''' </summary>
    Public Property DOB As Date?

    Public Property DietaryNeeds As String

    Public Property MedicalNotes As String

    ''' <summary>
    ''' The school reference may carry a prefix before a slash; Validate looks up only the part
    ''' after it.
    ''' </summary>
    Public Property SchoolDFENumber As String

    ''' <summary>
    ''' Used only when a new debtor is queued for the parent, as that debtor's account number.
    ''' </summary>
    Public Property AccountNo As String

    ''' <summary>
    ''' The relationship of the parent/guardian to the pupil
    ''' </summary>
    ''' <returns></returns>
    Public Property Relationship As String

    'Parent
    Public Property ParentTitle As String

    <Import(Mandatory:=True)>
    Public Property ParentFirstName As String

    <Import(Mandatory:=True)>
    Public Property ParentLastName As String

    ''' <summary>
    ''' The five contact fields share MandatoryGroupNo 1; all of them except PostCode are also used
    ''' to match an existing parent in CrossRef.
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
    ''' The group is matched by exact description, so rows with the same text join the same queued
    ''' or existing group.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property GroupName As String

    ''' <summary>
    ''' Commit reads FromDate.Value for the application time, so it relies on the mandatory check
    ''' having supplied a date.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property FromDate As Date?

    ''' <summary>
    ''' Copied unchanged onto the group member record in Commit.
    ''' </summary>
    Public Property Part As String

    ''' <summary>
    ''' An empty charge name skips the rate, debtor, package and invoice steps in CrossRef, which
    ''' leaves InvoiceTransID empty and so suppresses the invoice line in Commit.
    ''' </summary>
    Public Property ChargeName As String

    ''' <summary>
    ''' An empty remission name leaves Remission empty, and Commit then sets no remission on the
    ''' billing record or the invoice line.
    ''' </summary>
    Public Property RemissionName As String

    Public Property InvoicedThisYear As Decimal

    ''' <summary>
    ''' Commit uses this amount as the billing cost, the billing goods value and the invoice line
    ''' goods value.
    ''' </summary>
    Public Property OutstandingBalance As Decimal

    ''' <summary>
    ''' The parent's contact ID, which is also reused as the debtor ID for the debtor, package and
    ''' invoice.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ParentID As Guid
    <Import(InternalColumn:=True)>
    Public Property PupilID As Guid
    <Import(InternalColumn:=True)>
    Public Property GroupID As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityRate As Guid
    <Import(InternalColumn:=True)>
    Public Property Remission As Guid
    ''' <summary>
    ''' Set by Validate from the first school matching the reference, then copied into a newly
    ''' queued pupil.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property PupilSchoolID As Guid
    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid
    ''' <summary>
    ''' Shared by every row of the same pupil through the queued package, so those rows point to one
    ''' package.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property Package As Guid
    ''' <summary>
    ''' Either taken from the pupil's existing package or newly generated in CrossRef, and read by
    ''' Commit to attach an invoice line.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid

    ''' <summary>
    ''' Checks only the school reference and reports problems through ErrorAction, passing code 1
    ''' when the lookup itself fails and 0 when no school matches.
    ''' </summary>
    Public Overrides Async Function Validate(ErrorAction As System.Action(Of Integer, String)) As Task(Of Boolean)

        Dim s As String = Me.SchoolDFENumber
        ' A row without a school reference passes, and PupilSchoolID stays empty.
        If s = "" Then Return True
        ' Keeps the second slash-separated segment, so "12/3456" is looked up as "3456" and
        ' "a/b/c" as "b".
        If s.Contains("/") Then s = s.Split("/"c)(1)

        Dim p As New SchoolProxy
        Dim c = Await p.SchoolLookupByDFENumberAsync(s, False)
        If Not c.Success Then
            ErrorAction(1, "Validation failed " & c.ErrorContext.Message)
            Return False
        End If
        ' An empty result is an error rather than a reason to create a school, because schools are
        ' never queued by this import.
        If c.ModelList.Count = 0 Then
            ErrorAction(0, "Record not found for Pupil School Ref " & Me.SchoolDFENumber)
            Return False
        End If
        ' When several schools match, the first result is taken.
        Me.PupilSchoolID = c.ModelList(0).SchoolID

        Return True
    End Function

    ''' <summary>
    ''' Resolves each linked record in the same way: check the shared queue, then the server, and if
    ''' neither has it, generate a new Guid and queue an entry. Any lookup failure or exception ends
    ''' the call with False after one ErrorAction message.
    ''' </summary>
    Public Overrides Async Function CrossRef(Parent As DataImportViewModel, ErrorAction As System.Action(Of String)) As Task(Of Boolean)

        'perform common checking etc.
        If Not Await MyBase.CrossRef(Parent, ErrorAction) Then Return False

        ' DefaultCentreID lives on the shared parent object, so only the first row performs this
        ' lookup, and it takes the first centre of an unfiltered lookup.
        If Parent.DefaultCentreID = Guid.Empty Then
            Dim c As New CentreProxy
            Dim LRC = Await c.CentreLookupAsync("", False)
            If Not LRC.Success Then
                ErrorAction("Cross Ref failed " & LRC.ErrorContext.Message)
                Return False
            End If

            If LRC.ModelList.Count > 0 Then
                Parent.DefaultCentreID = LRC.ModelList(0).CentreID
            Else
                ErrorAction("Cross Ref failed - You must first define a Centre before importing Groups")
                Return False
            End If
        End If
        ' Picks the first service type in the Study category and stores it for every group written
        ' later in CommitDependencyRecords.
        If Parent.GroupServiceType = Guid.Empty Then
            Dim c As New ServiceTypeProxy
            Dim LRC = Await c.ServiceTypeLookupAsync("", False)
            If Not LRC.Success Then
                ErrorAction("Cross Ref failed " & LRC.ErrorContext.Message)
                Return False
            End If
            Dim st = LRC.ModelList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.Study).FirstOrDefault()
            If st IsNot Nothing Then
                Parent.GroupServiceType = st.ServiceType
            Else
                ErrorAction("Cross Ref failed - You must first define a Group Service Type before importing Studies")
                Return False
            End If
        End If

        Try
            'Add any created activity rates to the lookups - to avoid duplicates
            Dim al As List(Of IImportLinkedList) = Nothing
            ' Each of the nine lists below is fetched under a fixed key, or created and registered
            ' under it. Because the lists live on Parent, a later row finds what an earlier row
            ' queued, and CommitDependencyRecords later reads the same keys.
            If Parent.LinkModels.ContainsKey("ActivityRate") Then
                al = Parent.LinkModels("ActivityRate")
            Else
                al = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("ActivityRate", al)
            End If
            'Add any created remissions to the lookups
            Dim rl As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Remission") Then
                rl = Parent.LinkModels("Remission")
            Else
                rl = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Remission", rl)
            End If

            Dim pl As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Pupil") Then
                pl = Parent.LinkModels("Pupil")
            Else
                pl = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Pupil", pl)
            End If

            Dim pr As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Parent") Then
                pr = Parent.LinkModels("Parent")
            Else
                pr = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Parent", pr)
            End If

            Dim dr As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Debtor") Then
                dr = Parent.LinkModels("Debtor")
            Else
                dr = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Debtor", dr)
            End If

            Dim rt As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("RelationshipType") Then
                rt = Parent.LinkModels("RelationshipType")
            Else
                rt = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("RelationshipType", rt)
            End If


            Dim gr As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Group") Then
                gr = Parent.LinkModels("Group")
            Else
                gr = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Group", gr)
            End If

            Dim pcr As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Package") Then
                pcr = Parent.LinkModels("Package")
            Else
                pcr = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Package", pcr)
            End If


            Dim inv As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Invoice") Then
                inv = Parent.LinkModels("Invoice")
            Else
                inv = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Invoice", inv)
            End If

            ' Group resolution: queued groups first, then the server, and otherwise a new queued
            ' group. A row with no group name leaves GroupID unchanged.
            If Me.GroupName <> "" Then
                Dim gm = gr.Where(Function(x) CType(x, ImportGroup).GroupDsc = Me.GroupName).FirstOrDefault()
                If Not gm Is Nothing Then
                    Me.GroupID = CType(gm, ImportGroup).GroupID
                Else
                    Dim dp As New GroupProxy
                    ' Doubling single quotes keeps the name inside the quoted filter, so "St
                    ' Mary's" is sent as GroupDsc='St Mary''s'.
                    Dim lrg = Await dp.GroupLookupAsync(String.Format("GroupDsc='{0}'", Replace(Me.GroupName, "'", "''")), False)
                    If Not lrg.Success Then
                        ErrorAction("Cross Ref failed " & lrg.ErrorContext.Message)
                        Return False
                    End If

                    ' When more than one group matches on the server, the first one's ID is used.
                    If lrg.ModelList.Count > 0 Then Me.GroupID = lrg.ModelList(0).GroupID

                End If

                ' Reached with an empty ID only when neither the queue nor the server matched, so
                ' the new group is queued for later rows with the same name.
                If Me.GroupID = Guid.Empty Then
                    'Create New Group
                    Me.GroupID = Guid.NewGuid()
                    Dim dp As New ImportGroup
                    dp.GroupID = Me.GroupID
                    dp.GroupDsc = Me.GroupName
                    gr.Add(dp)
                End If
            End If

            ' Charges follow the same pattern; a new rate is queued under the charge name and
            ' written later as a rate of type "G".
            If Me.ChargeName <> "" Then
                'Look up existing created rates first
                Dim ar = al.Where(Function(x) CType(x, ImportActivityRate).ActivityRateDsc = Me.ChargeName).FirstOrDefault()
                If Not ar Is Nothing Then
                    Me.ActivityRate = CType(ar, ImportActivityRate).ActivityRate
                Else
                    'do a proxy lookup
                    Dim dp As New ActivityRateProxy
                    Dim lrr = Await dp.ActivityRateLookupAsync(String.Format("ActivityRateDsc='{0}'", Replace(Me.ChargeName, "'", "''")), False)
                    If Not lrr.Success Then
                        ErrorAction("Cross Ref failed " & lrr.ErrorContext.Message)
                        Return False
                    End If
                    If lrr.ModelList.Count > 0 Then
                        Me.ActivityRate = lrr.ModelList(0).ActivityRate
                    End If
                End If

                ' The new Guid is generated here, so the row and any later row with the same
                ' charge name both point to the rate that CommitDependencyRecords will create.
                If Me.ActivityRate = Guid.Empty Then
                    'create a new entry in Activity Rates
                    Me.ActivityRate = Guid.NewGuid()
                    'create a new type group rate 
                    Dim dp As New ImportActivityRate
                    dp.ActivityRate = Me.ActivityRate
                    dp.ActivityRateDsc = Me.ChargeName
                    al.Add(dp)
                End If
            End If

            ' Remissions follow the same queue, server, create pattern, matched by exact remission
            ' description.
            If Me.RemissionName <> "" Then
                'Look up existing created remissions first
                Dim rm = rl.Where(Function(x) CType(x, ImportRemission).RemissionDsc = Me.RemissionName).FirstOrDefault()
                If Not rm Is Nothing Then
                    Me.Remission = CType(rm, ImportRemission).Remission
                Else
                    'do a proxy lookup
                    Dim dp As New RemissionProxy
                    Dim lrr = Await dp.RemissionLookupAsync(String.Format("RemissionDsc='{0}'", Replace(Me.RemissionName, "'", "''")), False)
                    If Not lrr.Success Then
                        ErrorAction("Cross Ref failed " & lrr.ErrorContext.Message)
                        Return False
                    End If
                    If lrr.ModelList.Count > 0 Then
                        Me.Remission = lrr.ModelList(0).Remission
                    End If
                End If

                ' A queued remission carries only its ID and description; its value is set to 0
                ' when it is committed.
                If Me.Remission = Guid.Empty Then
                    'create a new entry in Remissions
                    Me.Remission = Guid.NewGuid()
                    Dim dp As New ImportRemission
                    dp.Remission = Me.Remission
                    dp.RemissionDsc = Me.RemissionName
                    rl.Add(dp)
                End If
            End If

            Try
                ' This lookup runs even for an empty Relationship, which can then match a queued
                ' or existing type whose description is empty.
                Dim rt2 = rt.Where(Function(x) CType(x, ImportRelationshipType).RelationshipTypeDsc = Me.Relationship).FirstOrDefault()
                If Not rt2 Is Nothing Then
                    Me.RelationshipType = CType(rt2, ImportRelationshipType).RelationshipType
                Else
                    'do a proxy lookup
                    Dim dp As New RelationshipTypeProxy
                    Dim lrt = Await dp.RelationshipTypeLookupAsync(String.Format("RelationshipTypeDsc='{0}'", Replace(Me.Relationship, "'", "''")), False)
                    If Not lrt.Success Then
                        ErrorAction("Cross Ref failed on RElationship lookup " & lrt.ErrorContext.Message)
                        Return False
                    End If
                    If lrt.ModelList.Count > 0 Then
                        Me.RelationshipType = lrt.ModelList(0).RelationshipType
                    End If
                End If

                ' A new relationship type is queued only for non-empty text, so a row without a
                ' relationship can end with an empty RelationshipType.
                If Me.RelationshipType = Guid.Empty AndAlso Me.Relationship <> "" Then
                    'create a new entry in Relationship Types 
                    Me.RelationshipType = Guid.NewGuid()
                    Dim dp As New ImportRelationshipType
                    dp.RelationshipType = Me.RelationshipType
                    dp.RelationshipTypeDsc = Me.Relationship
                    rt.Add(dp)
                End If

                'now create the parent
                Dim fp = pr.Where(Function(x) CType(x, ImportParent).FindMatch(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)).FirstOrDefault()

                If Not fp Is Nothing Then
                    Me.ParentID = CType(fp, ImportParent).ParentID
                Else
                    Dim dp As New ContactProxy
                    ' The server match returns contact IDs in ObjectList, and the first one is
                    ' taken.
                    Dim lrp = Await dp.SelectLookupMatchingIndividualAsync(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, 258, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)
                    If Not lrp.Success Then
                        ErrorAction("Cross Ref failed " & lrp.ErrorContext.Message)
                        Return False
                    End If
                    If lrp.ObjectList.Count > 0 Then Me.ParentID = lrp.ObjectList(0)
                End If

                ' A new parent copies every contact field of the row, because
                ' CommitDependencyRecords builds the contact solely from the queued entry.
                If Me.ParentID = Guid.Empty Then
                    'create a new entry in Parent 
                    Me.ParentID = Guid.NewGuid()
                    Dim dp As New ImportParent
                    dp.ParentID = Me.ParentID
                    dp.Relationship = Me.Relationship
                    dp.Title = Me.ParentTitle
                    dp.FirstName = Me.ParentFirstName
                    dp.LastName = Me.ParentLastName
                    dp.PrivateEmail = Me.PrivateEmail
                    dp.AddressLine1 = Me.AddressLine1
                    dp.AddressLine2 = Me.AddressLine2
                    dp.Town = Me.Town
                    dp.County = Me.County
                    dp.PostCode = Me.PostCode
                    dp.LandLine = Me.LandLine
                    dp.Mobile = Me.Mobile
                    pr.Add(dp)
                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Parent " & ex.Message)
                Return False
            End Try

            'Create Debtor
            Try
                ' A debtor is only needed when the row is charged, because only the package and
                ' invoice refer to it.
                If Me.ChargeName <> "" Then

                    Dim debtorID As Guid
                    ' Queued debtors are matched on the parent's ID because a new debtor is
                    ' created with exactly that ID, which makes the ID work as the key.
                    Dim fd = dr.Where(Function(x) CType(x, ImportDebtor).Debtor = Me.ParentID).FirstOrDefault()

                    If Not fd Is Nothing Then
                        debtorID = CType(fd, ImportDebtor).Debtor
                    Else
                        'look up existing debtor
                        Dim dd As New DebtorProxy
                        ' An existing debtor is looked up by the parent's ID, on the same basis
                        ' that debtor and parent share an ID.
                        Dim lrd = Await dd.DebtorLookupByDebtorAsync(Me.ParentID, False)
                        If Not lrd.Success Then
                            ErrorAction("Cross Ref failed " & lrd.ErrorContext.Message)
                            Return False
                        End If

                        If lrd.ModelList.Count > 0 Then debtorID = lrd.ModelList(0).Debtor
                    End If

                    ' The debtor ID is local and is not stored on the row; the later steps use
                    ' ParentID as the debtor, which works because a new debtor shares that ID.
                    If debtorID = Guid.Empty Then
                        'Note setting Parent ID and Debtor to same Guid
                        debtorID = Me.ParentID
                        Dim d As New ImportDebtor
                        d.Debtor = debtorID
                        d.AccountNo = Me.AccountNo
                        dr.Add(d)
                    End If

                End If

            Catch ex As Exception
                ErrorAction("Cross Ref failed at Debtor " & ex.Message)
                Return False
            End Try

            'Create Pupil
            Try
                ' The pupil comes after the parent and relationship steps, because a newly queued
                ' pupil copies ParentID and RelationshipType from them.
                Dim fp = pl.Where(Function(x) CType(x, ImportPupil).PupilNo = PupilNo).FirstOrDefault()
                If Not fp Is Nothing Then
                    Me.PupilID = CType(fp, ImportPupil).PupilID
                Else
                    'do we have one uploaded?
                    'look up existing pupil
                    Dim dp As New PupilProxy
                    ' A pupil that already exists on the server is not updated from this row; only
                    ' its ID is reused.
                    Dim lrp = Await dp.PupilLookupByPupilNoAsync(Me.PupilNo, False)
                    If Not lrp.Success Then
                        ErrorAction("Cross Ref failed " & lrp.ErrorContext.Message)
                        Return False
                    End If

                    If lrp.ModelList.Count > 0 Then Me.PupilID = lrp.ModelList(0).PupilID

                End If

                If Me.PupilID = Guid.Empty Then
                    'Create a new Pupil
                    Me.PupilID = Guid.NewGuid()

                    ' The queued pupil also takes PupilSchoolID, which Validate must have set
                    ' beforehand for the school link to be carried.
                    Dim dp As New ImportPupil
                    dp.PupilID = Me.PupilID
                    dp.PupilNo = Me.PupilNo
                    dp.FirstName = Me.FirstName
                    dp.LastName = Me.LastName
                    dp.Gender = Me.Gender
                    dp.FSM = Me.FSM
                    dp.SEN = Me.SEN
                    dp.Adult = Me.Adult
                    dp.DOB = Me.DOB
                    dp.DietaryNeeds = Me.DietaryNeeds
                    dp.MedicalNotes = Me.MedicalNotes
                    dp.SchoolDFENumber = Me.SchoolDFENumber
                    dp.PupilSchoolID = Me.PupilSchoolID
                    dp.ParentID = Me.ParentID
                    dp.RelationshipType = Me.RelationshipType
                    pl.Add(dp)
                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Pupil " & ex.Message)
                Return False
            End Try
            'Create Package
            If Me.ChargeName <> "" Then
                Try

                    'do we have one uploaded?
                    Dim fpcr = pcr.Where(Function(x) CType(x, ImportPackage).PupilID = Me.PupilID).FirstOrDefault()
                    If Not fpcr Is Nothing Then
                        Me.Package = CType(fpcr, ImportPackage).Package
                        Me.InvoiceTransID = CType(fpcr, ImportPackage).InvoiceTransID
                    Else
                        'look up existing package
                        Dim dp As New PackageProxy
                        ' A package found on the server may have no invoice, in which case
                        ' GetValueOrDefault leaves InvoiceTransID empty and a new invoice is
                        ' created below.
                        Dim lrcr = Await dp.PackageLookupByPupilIDAcademicYearAsync(Me.PupilID, Parent.AcademicYearViewModel.AcademicYear, False)
                        If Not lrcr.Success Then
                            ErrorAction("Cross Ref failed on Package " & lrcr.ErrorContext.Message)
                            Return False
                        End If

                        If lrcr.ModelList.Count > 0 Then
                            Me.Package = lrcr.ModelList(0).Package
                            Me.InvoiceTransID = lrcr.ModelList(0).InvoiceTransID.GetValueOrDefault
                        End If

                    End If

                    ' Holding the new package in fpcr lets the invoice step write the new invoice
                    ' ID onto it, so later rows of the same pupil inherit both IDs.
                    If Me.Package = Guid.Empty Then
                        'Create a new Package
                        Me.Package = Guid.NewGuid()

                        Dim dp As New ImportPackage
                        dp.Package = Me.Package
                        dp.PackageDsc = "Annual Tuition"
                        dp.PupilID = Me.PupilID
                        dp.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        dp.Debtor = Me.ParentID
                        fpcr = dp
                        pcr.Add(dp)
                    End If

                    'Create Invoice if needed

                    Dim iv As ImportInvoice = Nothing
                    ' Worked example: the first charged row for pupil 7 finds no package, queues
                    ' one, and generates an invoice ID that is stored on that package. The second
                    ' row for pupil 7 matches the queued package, gets both IDs, and skips this
                    ' block, so both lines go on one invoice.
                    If Me.InvoiceTransID = Guid.Empty Then
                        'There is not an existing invoice
                        Me.InvoiceTransID = Guid.NewGuid()
                        ' A package found on the server is not queued, so a header made for one
                        ' that has none is not written onto it: each row for that pupil gets an
                        ' invoice of its own.
                        If fpcr IsNot Nothing Then CType(fpcr, ImportPackage).InvoiceTransID = Me.InvoiceTransID

                        'Add Invoice header
                        Dim dp As New ImportInvoice
                        dp.TransID = Me.InvoiceTransID
                        dp.InvoiceHeading = "Annual Fees"
                        dp.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        dp.Debtor = Me.ParentID
                        dp.InvoiceType = CByte(1)
                        dp.Status = "N"
                        ' The invoice is dated at the start of the academic year, derived from the
                        ' year number and the configured starting month.
                        dp.TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, CInt(EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth))
                        inv.Add(dp)
                    End If
                Catch ex As Exception
                    ErrorAction("Cross Ref failed at Pupil Invoice " & ex.Message)
                    Return False
                End Try
            End If
            ' The group activity rate is resolved once per import, taking the first queued rate or
            ' otherwise the first server rate of type "G". If neither exists, groups are written
            ' without a rate.
            If Parent.GroupActivityRate = Guid.Empty Then
                If al.Count > 0 Then
                    Parent.GroupActivityRate = CType(al(0), ImportActivityRate).ActivityRate
                Else
                    'do a proxy lookup
                    Dim dp As New ActivityRateProxy
                    Dim lrr = Await dp.ActivityRateLookupAsync("", False)
                    If Not lrr.Success Then
                        ErrorAction("Cross Ref failed " & lrr.ErrorContext.Message)
                        Return False
                    End If
                    Dim rt2 = lrr.ModelList.Where(Function(x) x.ActivityRateType = "G").FirstOrDefault()
                    If Not rt2 Is Nothing Then
                        Parent.GroupActivityRate = rt2.ActivityRate
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' Exceptions not caught by the inner stage handlers, for example an invalid cast on a
            ' queued list entry, end up here.
            ErrorAction("Cross Ref failed" & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes each queued list once for the whole import. The order puts referenced records first:
    ''' parents before debtors sharing their ID and before pupils naming them as contact, and
    ''' invoices before packages that reference them. The first failure stops with False, and writes
    ''' already made are not undone here.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecords(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)

        'Create new Activity Rates if needed
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            Dim al As List(Of IImportLinkedList) = Nothing
            al = Parent.LinkModels("ActivityRate")
            Using dp As New ActivityRateProxy
                ' Progress is reported with the item count and a label at the start of each
                ' section, then with a separate call for each item.
                ProgressAction(al.Count, 0, "Charges")
                For Each r In al
                    ' Assigning the list entry to the concrete import type is an implicit
                    ' conversion, so an entry of another type raises an exception here.
                    Dim rate As ImportActivityRate = r
                    ProgressAction(0, -1, "")
                    Dim nar As New ActivityRateModel
                    nar.ActivityRate = rate.ActivityRate
                    nar.ActivityRateDsc = rate.ActivityRateDsc
                    ' New rates get type "G", the same type that CrossRef searches for when it
                    ' chooses the group activity rate.
                    nar.ActivityRateChargeBasis = "P"
                    nar.ActivityRateType = "G"
                    Dim lrc = Await dp.UpdateActivityRateAsync(nar, False)
                    If Not lrc.Success Then
                        ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If

        'Create new Remissions if needed
        If Parent.LinkModels.ContainsKey("Remission") Then
            Dim rl As List(Of IImportLinkedList) = Nothing
            rl = Parent.LinkModels("Remission")
            Using dp As New RemissionProxy
                ProgressAction(rl.Count, 0, "Remissions")
                For Each r In rl
                    Dim rate As ImportRemission = r
                    ProgressAction(0, -1, "")
                    Dim nar As New RemissionModel
                    nar.Remission = rate.Remission
                    nar.RemissionDsc = rate.RemissionDsc
                    ' Remissions are created with a zero value, so only the name and ID come from
                    ' the import.
                    nar.RemissionValue = 0
                    nar.RemissionType = "P"

                    Dim lrc = Await dp.UpdateRemissionAsync(nar, False)
                    If Not lrc.Success Then
                        ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If

        'Create new Relationship Types if needed
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            Dim rt As List(Of IImportLinkedList) = Nothing
            rt = Parent.LinkModels("RelationshipType")
            Using dp As New RelationshipTypeProxy
                ProgressAction(rt.Count, 0, "RelationshipTypes")
                For Each r In rt
                    Dim rl As ImportRelationshipType = r
                    ProgressAction(0, -1, "")
                    Dim c As New RelationshipTypeModel
                    c.RelationshipType = rl.RelationshipType
                    c.RelationshipTypeDsc = rl.RelationshipTypeDsc
                    ' New relationship types are flagged as parent, guardian or carer and included
                    ' in correspondence.
                    c.ParentGuardianCarer = True
                    c.IncludeInCorrespondence = True
                    Dim lrc = Await dp.UpdateRelationshipTypeAsync(c, False)
                    If Not lrc.Success Then
                        ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If

        'Commit Parent
        Try
            If Parent.LinkModels.ContainsKey("Parent") Then
                Dim pr As List(Of IImportLinkedList) = Nothing
                pr = Parent.LinkModels("Parent")
                Using dp As New ContactProxy
                    ProgressAction(pr.Count, 0, "Contacts")
                    For Each r In pr
                        Dim pp As ImportParent = r
                        ProgressAction(0, -1, "")
                        ' The parent is written as an individual contact whose ContactID is the
                        ' ParentID generated or matched in CrossRef.
                        Dim p As New ContactModel
                        p.ContactID = pp.ParentID
                        p.Individual = True
                        p.Title = pp.Title
                        p.FirstName = pp.FirstName
                        p.LastName = pp.LastName
                        p.Email = pp.PrivateEmail
                        p.AddressLine1 = pp.AddressLine1
                        p.AddressLine2 = pp.AddressLine2
                        p.Town = pp.Town
                        p.County = pp.County
                        p.PostCode = pp.PostCode
                        p.LandLine1 = pp.LandLine
                        p.Mobile1 = pp.Mobile
                        Dim lrc = Await dp.UpdateContactAsync(p, False)
                        If Not lrc.Success Then
                            ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                            Return False
                        End If
                    Next

                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Parent " & ex.Message)
            Return False
        End Try

        'Commit Debtors
        Try
            If Parent.LinkModels.ContainsKey("Debtor") Then
                Dim dr As List(Of IImportLinkedList) = Nothing
                dr = Parent.LinkModels("Debtor")
                Using dp As New DebtorProxy
                    ProgressAction(dr.Count, 0, "Debtors")
                    For Each d In dr
                        Dim db As ImportDebtor = d
                        ProgressAction(0, -1, "")
                        ' The debtor record points at the parent contact through the shared ID, so
                        ' it depends on the parent contacts having been written above.
                        Dim debr As New DebtorModel
                        debr.Debtor = db.Debtor
                        debr.AccountNo = db.AccountNo
                        debr.ContactModel = Nothing

                        Dim lrc = Await dp.UpdateDebtorAsync(debr, False)
                        If Not lrc.Success Then
                            ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                            Return False
                        End If

                    Next
                End Using
            End If


        Catch ex As Exception
            ErrorAction("Commit failed at Debtor " & ex.Message)
            Return False
        End Try

        'Commit Pupils
        Try
            If Parent.LinkModels.ContainsKey("Pupil") Then
                Dim pl As List(Of IImportLinkedList) = Nothing
                pl = Parent.LinkModels("Pupil")
                Using dp As New PupilProxy
                    Using dp2 As New ContactProxy
                        ProgressAction(pl.Count, 0, "Pupils")
                        For Each p In pl
                            Dim pp As ImportPupil = p
                            ProgressAction(0, -1, "")
                            ' Each pupil is first saved as an individual contact with the pupil's
                            ' ID and an empty title, then as a pupil record with the same ID.
                            Dim pup As New ContactModel
                            pup.ContactID = pp.PupilID
                            pup.Individual = True
                            pup.Title = ""
                            pup.FirstName = pp.FirstName
                            pup.LastName = pp.LastName

                            Dim lrc2 = Await dp2.UpdateContactAsync(pup, False)
                            If Not lrc2.Success Then
                                ErrorAction("Commit failed " & lrc2.ErrorContext.Message)
                                Return False
                            End If
                            ' Only pupils queued by CrossRef reach this point, so pupils that
                            ' already existed are not changed.
                            Dim pupm As New PupilModel
                            pupm.PupilID = pp.PupilID
                            pupm.Adult = pp.Adult
                            pupm.PupilNo = pp.PupilNo
                            pupm.Gender = pp.Gender
                            pupm.FreeSchoolMeals = pp.FSM
                            pupm.SEN = pp.SEN
                            pupm.DOB = pp.DOB
                            pupm.DietaryNeeds = pp.DietaryNeeds
                            pupm.MedicalNotes = pp.MedicalNotes
                            pupm.ContactModel = Nothing
                            ' The parent becomes the pupil's first contact, with the
                            ' relationship type resolved for this row. A row with no relationship
                            ' leaves the relationship type unset.
                            pupm.Contact1ID = pp.ParentID
                            If pp.RelationshipType <> Guid.Empty Then pupm.Contact1RelationshipType = pp.RelationshipType
                            Dim lrcp = Await dp.UpdatePupilAsync(pupm, False)
                            If Not lrcp.Success Then
                                ErrorAction("Commit failed " & lrcp.ErrorContext.Message)
                                Return False
                            End If

                            'add a pupil school ref
                            If pp.PupilSchoolID <> Guid.Empty Then

                                Dim pr As New PupilSchoolModel
                                pr.StartDate = Date.Now.Date
                                pr.PupilID = pp.PupilID
                                pr.SchoolID = pp.PupilSchoolID

                            End If

                        Next
                    End Using

                End Using
            End If

        Catch ex As Exception
            ErrorAction("Commit failed at Pupil " & ex.Message)
            Return False
        End Try

        'Commit Groups
        If Parent.LinkModels.ContainsKey("Group") Then
            Dim gr As List(Of IImportLinkedList) = Nothing
            gr = Parent.LinkModels("Group")
            Using dp As New GroupProxy
                ProgressAction(gr.Count, 0, "Groups")
                For Each g In gr
                    Dim gp As ImportGroup = g
                    ProgressAction(0, -1, "")
                    ' Groups take the VAT code, ledger code, centre and service type held on
                    ' Parent, the last two of which CrossRef resolved.
                    Dim nar As New GroupModel
                    nar.GroupID = gp.GroupID
                    nar.GroupDsc = gp.GroupDsc
                    nar.Chargeable = True
                    nar.VATCode = Parent.VatCode
                    nar.LedgerCode = Parent.LedgerCode
                    nar.CentreID = Parent.DefaultCentreID
                    nar.ServiceType = Parent.GroupServiceType
                    ' Without a resolved group activity rate, the group's ActivityRate is left
                    ' unset.
                    If Parent.GroupActivityRate <> Guid.Empty Then
                        nar.ActivityRate = Parent.GroupActivityRate
                    End If

                    Dim lrc = Await dp.UpdateGroupAsync(nar, False)
                    If Not lrc.Success Then
                        ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If

        Dim inv As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            inv = Parent.LinkModels("Invoice")
            Using dp As New DLInvoiceProxy
                ProgressAction(inv.Count, 0, "Invoices")
                For Each i In inv
                    Dim ln As ImportInvoice = i
                    ProgressAction(0, -1, "")

                    ' Invoice headers are copied field for field from the entries CrossRef queued.
                    Dim cm As New DLInvoiceModel
                    cm.TransID = ln.TransID
                    cm.TransDate = ln.TransDate
                    cm.Debtor = ln.Debtor
                    cm.Status = ln.Status
                    cm.InvoiceHeading = ln.InvoiceHeading
                    cm.AcademicYear = ln.AcademicYear
                    cm.InvoiceType = ln.InvoiceType
                    Dim lrc = Await dp.UpdateDLInvoiceAsync(cm, False)
                    If Not lrc.Success Then
                        ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If

        Dim pc As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Package") Then

            pc = Parent.LinkModels("Package")
            Using dp As New PackageProxy
                ProgressAction(pc.Count, 0, "Packages")
                For Each el In pc
                    Dim ln As ImportPackage = el
                    ProgressAction(0, -1, "")

                    ' Packages are written after invoices because each one carries the invoice ID
                    ' it was linked to in CrossRef.
                    Dim lm As New PackageModel
                    lm.Package = ln.Package
                    lm.PackageDsc = ln.PackageDsc
                    lm.Debtor = ln.Debtor
                    lm.PupilID = ln.PupilID
                    lm.AcademicYear = ln.AcademicYear
                    lm.InvoiceTransID = ln.InvoiceTransID
                    Dim lrc = Await dp.UpdatePackageAsync(lm, False)
                    If Not lrc.Success Then
                        ErrorAction("Commit failed " & lrc.ErrorContext.Message)
                        Return False
                    End If

                Next
            End Using
        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes the records that belong to this row alone, and relies on GroupID, PupilID, ParentID,
    ''' Package, Remission and InvoiceTransID having been set by CrossRef and on their dependencies
    ''' having been written.
    ''' </summary>
    Public Overrides Async Function Commit(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        'Create GroupMember
        Dim gmid = Guid.NewGuid()
        ' The member ID is newly generated on each call, so committing the same row twice produces
        ' a second membership.
        Dim nm As New GroupMemberModel
        nm.GroupMemberID = gmid
        nm.GroupID = Me.GroupID
        nm.PupilID = Me.PupilID
        nm.Status = "A"
        nm.StartDate = Me.FromDate
        nm.Part = Me.Part
        ' Both the start date and the application time come from FromDate; a missing date throws
        ' here.
        nm.ApplicationDateTime = Me.FromDate.Value

        Using gm As New GroupMemberProxy
            Dim lrc = Await gm.UpdateGroupMemberAsync(nm, False)
            If Not lrc.Success Then
                ErrorAction("Commit failed creating Group Member " & lrc.ErrorContext.Message)
                Return False
            End If
        End Using

        'Create a GroupMemberBilling record
        Dim gmbid = Guid.NewGuid()

        ' The billing record links the new membership to the parent as debtor. Package is empty
        ' for a row without a charge.
        Dim nb As New GroupMemberBillingModel
        nb.GroupMemberBilling = gmbid
        nb.GroupMemberID = gmid
        nb.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
        nb.Debtor = Me.ParentID

        ' Example: an outstanding balance of 120.00 gives a billing cost and goods value of
        ' 120.00, and an invoice line with goods value 120.00 and VAT 0.
        nb.Cost = Me.OutstandingBalance
        nb.GoodsValue = Me.OutstandingBalance
        nb.Package = Me.Package
        ' The remission is attached with an amount of 0, leaving only the link from this row.
        If Me.Remission <> Guid.Empty Then
            nb.Remission = Me.Remission
            nb.RemissionAmt = 0
        End If

        Using gmb2 As New GroupMemberBillingProxy
            Dim lrc2 = Await gmb2.UpdateGroupMemberBillingAsync(nb, False)
            If Not lrc2.Success Then
                ErrorAction("Commit failed creating Resource GroupMember Billing " & lrc2.ErrorContext.Message)
                Return False
            End If
        End Using

        'Create an Invoice Line if needed

        If Me.InvoiceTransID <> Guid.Empty Then

            ' An invoice line exists only for charged rows, since only those receive an
            ' InvoiceTransID.
            Dim id = Guid.NewGuid()
            Dim ln As New DLInvoiceLineModel
            ln.TransLineID = id
            ln.TransID = Me.InvoiceTransID
            ' Rows of one pupil can share an invoice, so the lines are numbered per invoice.
            ln.TransLineNo = NextInvoiceLineNo(Parent, Me.InvoiceTransID)
            ln.VATCode = Parent.VatCode
            ' VAT rate, cost and VAT value are fixed at zero, and only the goods value carries the
            ' balance.
            ln.VATRate = 0
            ln.Cost = 0
            ln.GoodsValue = Me.OutstandingBalance
            ln.VATValue = 0
            ln.Narrative = "Group membership of " & Me.GroupName
            ln.LedgerCode = Parent.LedgerCode

            'Reference the billing record
            ln.SourceID = gmbid
            ' The line points back to the billing record written above, so that record must be
            ' created first.
            ln.SourceType = CByte(2)
            ln.CreatedBy = EnsembleViewModel.CurrentUser.UserID
            If Me.Remission <> Guid.Empty Then ln.Remission = Me.Remission

            Using lp As New DLInvoiceLineProxy
                Dim lrc = Await lp.UpdateDLInvoiceLineAsync(ln, False)
                If Not lrc.Success Then
                    ErrorAction("Commit failed creating Invoice Line " & lrc.ErrorContext.Message)
                    Return False
                End If
            End Using

        End If


        Return True

    End Function
End Class
