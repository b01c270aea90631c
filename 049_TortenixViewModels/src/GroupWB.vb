' Imports one sheet row of group memberships and turns it into a group member, a billing record
' and, when the row has a charge, an invoice line. The row holds a pupil, one parent contact, a
' group, and an optional charge and remission. Validate resolves the row's school reference to a
' school ID. CrossRef resolves each named entity to a Guid: first among records queued by earlier
' rows in the shared Parent.LinkModels lists, then on the server, and failing both it queues a new
' record under a fresh Guid. CommitDependencyRecords writes every record queued in those lists,
' and Commit writes the per-row records that point at them, so a row's CrossRef must run before
' its Commit.
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Each instance is one row. Its InternalColumn Guids carry state from Validate and CrossRef to
''' Commit, while the link lists on Parent carry state across all rows of the import.
''' </summary>
Public Class GroupWB
    Inherits ImportModelBase

    ''' <summary>
    ''' PupilNo is the only key CrossRef matches pupils on, in the queued list and then on the
    ''' server. Two rows with the same number therefore share one PupilID, and the queued pupil
    ''' keeps the details of the row that created it.
    ''' </summary>
    <Import(Mandatory:=True)> Public Property PupilNo As Integer
    Public Property UPID As String
    <Import(Mandatory:=True)> Public Property FirstName As String
    <Import(Mandatory:=True)> Public Property LastName As String
    ''' <summary>
    ''' The allowed values sit in the attribute as a pipe-separated list. CrossRef copies the value
    ''' unchanged onto a new pupil.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|O")> Public Property Gender As String
    ''' <summary>
    ''' The attribute maps Y and N to True and False. A new pupil record stores the flag as text
    ''' through CStr, so True becomes "True", and CBool turns it back into True when
    ''' CommitDependencyRecords sets FreeSchoolMeals.
    ''' </summary>
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")> Public Property FSM As Boolean
    Public Property [SEN] As String
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")> Public Property Adult As Boolean
    ''' <summary>
    ''' DOB is nullable and is copied as it stands into a new pupil, so an absent date reaches
    ''' PupilModel.DOB as Nothing.
    ''' </summary>
    Public Property DOB As Date?
    ''' <summary>
    ''' DietaryNeeds and MedicalNotes only fill a newly queued pupil. A pupil already queued or
    ''' found on the server keeps its own values.
    ''' </summary>
    Public Property DietaryNeeds As String
    Public Property MedicalNotes As String
    ''' <summary>
    ''' Will hold DfEnumber as supplied, but for matching purposes only LAcode/DfEnumber
    ''' </summary>
    Public Property SchoolDFENumber As String
    ''' <summary>
    ''' AccountNo is used only when CrossRef creates a new debtor for the parent. A debtor already
    ''' queued or found on the server keeps its own account number, so a different AccountNo on a
    ''' later row of the same parent has no effect.
    ''' </summary>
    Public Property AccountNo As String
    ''' <summary>
    ''' This is the name of a relationship type e.g. Father, Stepfather, Both
    ''' </summary>
    Public Property Relationship As String
    ''' <summary>
    ''' ParentTitle, the parent names, AddressLine1, PrivateEmail, LandLine and Mobile drive the
    ''' parent match in CrossRef. AddressLine2, Town, County and PostCode play no part in the match
    ''' and only fill a newly queued contact.
    ''' </summary>
    Public Property ParentTitle As String
    <Import(Mandatory:=True)> Public Property ParentFirstName As String
    <Import(Mandatory:=True)> Public Property ParentLastName As String
    <Import(MandatoryGroupNo:=1)>
    Public Property PrivateEmail As String
    <Import(MandatoryGroupNo:=1)>
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    <Import(MandatoryGroupNo:=1)>
    Public Property PostCode As String
    <Import(TelNo:=True, MandatoryGroupNo:=1)> Public Property LandLine As String
    <Import(TelNo:=True, MandatoryGroupNo:=1)> Public Property Mobile As String
    ''' <summary>
    ''' GroupName is compared with GroupDsc exactly. A name that is neither queued nor on the server
    ''' creates a new group, so a misspelt name yields a second group rather than an error.
    ''' </summary>
    <Import(Mandatory:=True)> Public Property GroupName As String
    ''' <summary>
    ''' In Commit, FromDate sets both the member start date and, through .Value, the application
    ''' date, so Commit throws on a row where it is Nothing.
    ''' </summary>
    <Import(Mandatory:=True)> Public Property FromDate As Date?
    ''' <summary>
    ''' Part is copied unchanged to the group member in Commit.
    ''' </summary>
    Public Property Part As String
    ''' <summary>
    ''' A blank ChargeName skips the activity rate, debtor, package and invoice steps in CrossRef.
    ''' Package and InvoiceTransID then stay empty, so Commit writes a billing record with no
    ''' package and no invoice line.
    ''' </summary>
    Public Property ChargeName As String
    ''' <summary>
    ''' A blank RemissionName leaves Remission empty, and Commit then sets no remission on the
    ''' billing record or the invoice line.
    ''' </summary>
    Public Property RemissionName As String
    Public Property InvoicedThisYear As Decimal
    ''' <summary>
    ''' OutstandingBalance becomes both the cost and the goods value of the billing record, and the
    ''' goods value of the invoice line. For example, 120.00 gives billing of 120.00/120.00 and a
    ''' line of 120.00 goods with 0 VAT.
    ''' </summary>
    Public Property OutstandingBalance As Decimal

    ''' <summary>
    ''' Validate and CrossRef set these Guids. Guid.Empty means not yet resolved, and each CrossRef
    ''' step tests for it before queuing a new record with a fresh Guid.
    ''' </summary>
    <Import(InternalColumn:=True)> Public Property ParentID As Guid
    <Import(InternalColumn:=True)> Public Property PupilID As Guid
    <Import(InternalColumn:=True)> Public Property GroupID As Guid
    <Import(InternalColumn:=True)> Public Property ActivityRate As Guid
    <Import(InternalColumn:=True)> Public Property Remission As Guid
    ''' <summary>
    ''' Set by Validate from the school lookup and copied onto a newly queued pupil.
    ''' </summary>
    <Import(InternalColumn:=True)> Public Property PupilSchoolID As Guid
    <Import(InternalColumn:=True)> Public Property RelationshipType As Guid
    <Import(InternalColumn:=True)> Public Property Package As Guid
    ''' <summary>
    ''' Package and InvoiceTransID are set only when the row has a ChargeName. Commit adds an
    ''' invoice line only when InvoiceTransID is not empty.
    ''' </summary>
    <Import(InternalColumn:=True)> Public Property InvoiceTransID As Guid

    ''' <summary>
    ''' Checks SchoolDFENumber against LK list and grabs Guid if found
    ''' </summary>
    Public Overrides Async Function Validate(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)

        'we have a special check here
        Dim SchoolPart As ServerModelListReplyContext(Of LKSchoolModel)
        Dim SchoolProxy As DataProxy.SchoolProxy
        Dim Ref As String

        ' A blank reference passes with no lookup. Because VB string equality treats Nothing as
        ' equal to "", a reference that is Nothing passes too.
        Ref = SchoolDFENumber
        If Ref = "" Then
            Return True
        End If

        'if have LA code then just use DfEnumber part
        If Ref.Contains("/") Then
            ' Only the part after the first slash is looked up. "123/4567" gives "4567", and
            ' "1/2/3" gives "2".
            Ref = Ref.Split("/"c)(1)
        End If

        SchoolProxy = New DataProxy.SchoolProxy
        SchoolPart = Await SchoolProxy.SchoolLookupByDFENumberAsync(Ref, False)
        ' A failed call and an empty result both fail the row. They report 1 and 0 respectively as
        ' the first ErrorAction argument, each with its own message.
        If Not SchoolPart.Success Then
            ErrorAction(1, "Validation failed " & SchoolPart.ErrorContext.Message)
            Return False
        End If

        If SchoolPart.ModelList.Count = 0 Then
            ' The message quotes the reference as supplied, including any part before the slash,
            ' not the shortened Ref that was searched.
            ErrorAction(0, "Record not found for Pupil School Ref " & SchoolDFENumber)
            Return False
        End If
        ' Only the first match is used; with several schools for one number, the rest are ignored.
        PupilSchoolID = SchoolPart.ModelList(0).SchoolID

        Return True

    End Function


    Public Overrides Async Function CrossRef(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' The base class check runs first, and its failure stops the row before any lookup or
        ' queuing.
        If Not Await MyBase.CrossRef(Parent, ErrorAction) Then
            Return False
        End If

        ' DefaultCentreID lives on the shared Parent, so this lookup runs only until one row has
        ' set it, and later rows skip it. The first centre from the unfiltered lookup becomes the
        ' centre of every group written by CommitDependencyRecords.
        If Parent.DefaultCentreID = Guid.Empty Then
            Dim CentrePart As ServerLKModelListReplyContext(Of LKCentreModel)

            Dim CentreProxy As New DataProxy.CentreProxy
            CentrePart = Await CentreProxy.CentreLookupAsync("", False)
            If Not CentrePart.Success Then
                ErrorAction("Cross Ref failed " + CentrePart.ErrorContext.Message)
                Return False
            End If

            If CentrePart.ModelList.Count > 0 Then
                Parent.DefaultCentreID = CentrePart.ModelList(0).CentreID
            Else
                ' With no centre at all, every row fails here, because groups cannot be written
                ' without one.
                ErrorAction("Cross Ref failed - You must first define a Centre before importing Groups")
                Return False

            End If

        End If

        ' The same caching applies to the service type. The first type in the GroupMembership
        ' category is kept on Parent and later written onto every new group; without such a type,
        ' the row fails.
        If Parent.GroupServiceType = Guid.Empty Then
            Dim ServiceTypePart As ServerLKModelListReplyContext(Of LKServiceTypeModel)
            Dim Item As LKServiceTypeModel

            Dim ServiceTypeProxy As New DataProxy.ServiceTypeProxy
            ServiceTypePart = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False)
            If Not ServiceTypePart.Success Then
                ErrorAction("Cross Ref failed " + ServiceTypePart.ErrorContext.Message)
                Return False
            End If

            Item = ServiceTypePart.ModelList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.GroupMembership).FirstOrDefault
            If Item IsNot Nothing Then
                Parent.GroupServiceType = Item.ServiceType
            Else
                ErrorAction("Cross Ref failed - You must first define a Group Service Type before importing Groups")
                Return False

            End If

        End If


        Try

            Dim GroupPart As ServerLKModelListReplyContext(Of LKGroupModel)
            Dim ActivityRatePart As ServerLKModelListReplyContext(Of LKActivityRateModel)
            Dim RemissionPart As ServerLKModelListReplyContext(Of LKRemissionModel)
            Dim RelationshipTypePart As ServerLKModelListReplyContext(Of LKRelationshipTypeModel)
            Dim DebtorPart As ServerModelListReplyContext(Of LKDebtorModel)
            Dim PupilPart As ServerModelListReplyContext(Of LKPupilModel)
            Dim PackagePart As ServerModelListReplyContext(Of LKPackageModel)

            ' Each link list is taken from Parent.LinkModels, or created and registered under its
            ' key, so every row appends to the same lists. CommitDependencyRecords reads them back
            ' by these same key strings, so the two sets of keys must stay in step.
            Dim ActivityRateLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("ActivityRate") Then
                ActivityRateLinkList = Parent.LinkModels("ActivityRate")
            Else
                ActivityRateLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("ActivityRate", ActivityRateLinkList)
            End If
            Dim RemissionLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Remission") Then
                RemissionLinkList = Parent.LinkModels("Remission")
            Else
                RemissionLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Remission", RemissionLinkList)
            End If
            Dim PupilLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Pupil") Then
                PupilLinkList = Parent.LinkModels("Pupil")
            Else
                PupilLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Pupil", PupilLinkList)
            End If
            Dim ParentLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Parent") Then
                ParentLinkList = Parent.LinkModels("Parent")
            Else
                ParentLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Parent", ParentLinkList)
            End If
            Dim DebtorLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Debtor") Then
                DebtorLinkList = Parent.LinkModels("Debtor")
            Else
                DebtorLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Debtor", DebtorLinkList)
            End If
            Dim RelationshipTypeLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("RelationshipType") Then
                RelationshipTypeLinkList = Parent.LinkModels("RelationshipType")
            Else
                RelationshipTypeLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("RelationshipType", RelationshipTypeLinkList)
            End If

            Dim GroupLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Group") Then
                GroupLinkList = Parent.LinkModels("Group")
            Else
                GroupLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Group", GroupLinkList)
            End If

            Dim PackageLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Package") Then
                PackageLinkList = Parent.LinkModels("Package")
            Else
                PackageLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Package", PackageLinkList)
            End If

            Dim InvoiceLinkList As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Invoice") Then
                InvoiceLinkList = Parent.LinkModels("Invoice")
            Else
                InvoiceLinkList = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Invoice", InvoiceLinkList)
            End If

            ' The group is resolved in three stages. Queued groups come first, so a name
            ' introduced by an earlier row is reused without a server call. The server comes next,
            ' and failing both, a new Guid is queued for creation.
            If GroupName <> "" Then
                Dim GroupItem As ImportGroup = CType(GroupLinkList.Where(Function(x) CType(x, ImportGroup).GroupDsc = GroupName).FirstOrDefault, ImportGroup)
                If GroupItem IsNot Nothing Then
                    GroupID = GroupItem.GroupID
                Else

                    Dim GroupProxy As New DataProxy.GroupProxy
                    ' Single quotes in the name are doubled before it goes into the filter text,
                    ' so St John's becomes GroupDsc='St John''s'.
                    GroupPart = Await GroupProxy.GroupLookupAsync($"GroupDsc='{Replace(GroupName, "'", "''")}'", False)
                    If Not GroupPart.Success Then
                        ErrorAction("Cross Ref failed " + GroupPart.ErrorContext.Message)
                        Return False
                    End If

                    ' Only the first server match is used. With no match, GroupID stays Guid.Empty
                    ' and falls through to the creation step below.
                    If GroupPart.ModelList.Count > 0 Then
                        GroupID = GroupPart.ModelList(0).GroupID

                    End If
                End If

                ' A new group is queued with only its ID and name. Its centre, service type, VAT
                ' code, ledger code and activity rate are added when CommitDependencyRecords
                ' writes it.
                If GroupID = Guid.Empty Then
                    GroupID = Guid.NewGuid
                    Dim GroupRec As New ImportGroup
                    GroupRec.GroupID = GroupID
                    GroupRec.GroupDsc = GroupName

                    GroupLinkList.Add(GroupRec)
                End If
            End If

            'now look up Activity Rates
            'is activity rate defined?
            If ChargeName <> "" Then
                ' Activity rates follow the same queued, then server, then new order, with
                ' ChargeName matched against ActivityRateDsc. A new rate is later written as a
                ' group-type rate.
                Dim ActivityRateItem As ImportActivityRate = CType(ActivityRateLinkList.Where(Function(x) CType(x, ImportActivityRate).ActivityRateDsc = ChargeName).FirstOrDefault, ImportActivityRate)
                If ActivityRateItem IsNot Nothing Then
                    ActivityRate = ActivityRateItem.ActivityRate
                Else

                    Dim ActivityRateProxy As New DataProxy.ActivityRateProxy
                    ' Quotes are doubled here as in the group filter, and likewise for the
                    ' remission and relationship filters below.
                    ActivityRatePart = Await ActivityRateProxy.ActivityRateLookupAsync($"ActivityRateDsc='{Replace(ChargeName, "'", "''")}'", False)
                    If Not ActivityRatePart.Success Then
                        ErrorAction("Cross Ref failed " + ActivityRatePart.ErrorContext.Message)
                        Return False
                    End If

                    If ActivityRatePart.ModelList.Count > 0 Then
                        ActivityRate = ActivityRatePart.ModelList(0).ActivityRate

                    End If
                End If

                ' The new rate is appended to the list that also feeds the default
                ' GroupActivityRate at the end of this method.
                If ActivityRate = Guid.Empty Then
                    ActivityRate = Guid.NewGuid
                    Dim ActivityRateRec As New ImportActivityRate
                    ActivityRateRec.ActivityRate = ActivityRate
                    ActivityRateRec.ActivityRateDsc = ChargeName

                    ActivityRateLinkList.Add(ActivityRateRec)
                End If
            End If

            'now look up Remission
            'is remission defined?
            If RemissionName <> "" Then

                ' Remissions are resolved the same way, with RemissionName matched against
                ' RemissionDsc. New remissions are later written with a value of zero.
                Dim RemissionItem As ImportRemission = CType(RemissionLinkList.Where(Function(x) CType(x, ImportRemission).RemissionDsc = RemissionName).FirstOrDefault, ImportRemission)
                If RemissionItem IsNot Nothing Then
                    Remission = RemissionItem.Remission
                Else

                    Dim RemissionProxy As New DataProxy.RemissionProxy
                    RemissionPart = Await RemissionProxy.RemissionLookupAsync($"RemissionDsc='{Replace(RemissionName, "'", "''")}'", False)
                    If Not RemissionPart.Success Then
                        ErrorAction("Cross Ref failed " + RemissionPart.ErrorContext.Message)
                        Return False
                    End If

                    If RemissionPart.ModelList.Count > 0 Then
                        Remission = RemissionPart.ModelList(0).Remission

                    End If
                End If

                If Remission = Guid.Empty Then
                    Remission = Guid.NewGuid
                    Dim RemissionRec As New ImportRemission
                    RemissionRec.Remission = Remission
                    RemissionRec.RemissionDsc = RemissionName

                    RemissionLinkList.Add(RemissionRec)
                End If
            End If


            ' Relationship and parent resolution share one Try, so an exception in either reports
            ' "at Parent" and fails the row.
            Try
                'now look up RelationshipTypes
                'is RelationshipType defined?

                Dim RelationshipArea As ImportRelationshipType = CType(RelationshipTypeLinkList.Where(Function(x) CType(x, ImportRelationshipType).RelationshipTypeDsc = Relationship).FirstOrDefault, ImportRelationshipType)
                ' Unlike the steps above, this lookup is not skipped for a blank Relationship. The
                ' blank check sits only on the creation step, so a blank name never queues a type
                ' and leaves RelationshipType empty unless a lookup matched it.
                If RelationshipArea IsNot Nothing Then
                    RelationshipType = RelationshipArea.RelationshipType
                Else

                    Dim RelationshipTypeProxy As New DataProxy.RelationshipTypeProxy
                    RelationshipTypePart = Await RelationshipTypeProxy.RelationshipTypeLookupAsync($"RelationshipTypeDsc='{Replace(Relationship, "'", "''")}'", False)
                    If Not RelationshipTypePart.Success Then
                        ErrorAction("Cross Ref failed on RElationship lookup " + RelationshipTypePart.ErrorContext.Message)
                        Return False
                    End If

                    If RelationshipTypePart.ModelList.Count > 0 Then
                        RelationshipType = RelationshipTypePart.ModelList(0).RelationshipType

                    End If
                End If

                If RelationshipType = Guid.Empty AndAlso Relationship <> "" Then
                    RelationshipType = Guid.NewGuid
                    Dim RelationshipTypeRec As New ImportRelationshipType
                    RelationshipTypeRec.RelationshipType = RelationshipType
                    RelationshipTypeRec.RelationshipTypeDsc = Relationship

                    RelationshipTypeLinkList.Add(RelationshipTypeRec)
                End If

                ' Queued parents are matched through ImportParent.FindMatch on title, names, first
                ' address line, email and both phone numbers.
                Dim ParentRec As ImportParent = CType(ParentLinkList.Where(Function(x) CType(x, ImportParent).FindMatch(ParentTitle, ParentFirstName, ParentLastName, AddressLine1, PrivateEmail, LandLine, Mobile)).FirstOrDefault, ImportParent)
                If ParentRec IsNot Nothing Then
                    ParentID = ParentRec.ParentID
                Else

                    'we need to check if this is an addditional invoice for an existing Parent. We need to check this based on ParentFirstName, PostCode , Phone no or email
                    Dim ContactProxy As New DataProxy.ContactProxy
                    Dim Result As ServerObjectListReplyContext(Of Guid)
                    ' The same fields go to the server search, and the first ID returned is taken
                    ' as this row's parent.
                    Result = Await ContactProxy.SelectLookupMatchingIndividualAsync(ParentTitle, ParentFirstName, ParentLastName, 258, AddressLine1, PrivateEmail, LandLine, Mobile)
                    If Not Result.Success Then
                        ErrorAction("Cross Ref failed " + Result.ErrorContext.Message)
                        Return False
                    End If

                    If Result.ObjectList.Count > 0 Then
                        ParentID = Result.ObjectList(0)

                    End If
                End If

                ' A new parent is queued with all of its contact fields and the Relationship text.
                ' Its ParentID is reused below as the debtor key, on the pupil, and on the package
                ' and invoice.
                If ParentID = Guid.Empty Then
                    ParentID = Guid.NewGuid

                    Dim ParentLinkRec As New ImportParent
                    ParentLinkRec.ParentID = ParentID
                    ParentLinkRec.Relationship = Relationship
                    ParentLinkRec.Title = ParentTitle
                    ParentLinkRec.FirstName = ParentFirstName
                    ParentLinkRec.LastName = ParentLastName
                    ParentLinkRec.PrivateEmail = PrivateEmail
                    ParentLinkRec.AddressLine1 = AddressLine1
                    ParentLinkRec.AddressLine2 = AddressLine2
                    ParentLinkRec.Town = Town
                    ParentLinkRec.County = County
                    ParentLinkRec.PostCode = PostCode
                    ParentLinkRec.LandLine = LandLine
                    ParentLinkRec.Mobile = Mobile

                    ParentLinkList.Add(ParentLinkRec)

                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Parent " + ex.Message)
                Return False
            End Try

            Try
                'We need to create the Debtor record against this ParentID
                If ChargeName <> "" Then
                    Dim Debtor As Guid
                    ' The debtor is keyed on the parent's contact ID. A queued debtor is found by
                    ' Debtor = ParentID and the server by DebtorLookupByDebtorAsync(ParentID), and
                    ' a new debtor takes ParentID as its own key, so one parent maps to one debtor
                    ' on every row it appears on.
                    Dim DebtorFind As ImportDebtor = CType(DebtorLinkList.Where(Function(x) CType(x, ImportDebtor).Debtor = ParentID).FirstOrDefault, ImportDebtor)
                    If DebtorFind IsNot Nothing Then
                        'we found the Debtor
                        Debtor = DebtorFind.Debtor
                    Else

                        Dim DebtorProxy As New DataProxy.DebtorProxy
                        DebtorPart = Await DebtorProxy.DebtorLookupByDebtorAsync(ParentID, False)

                        If Not DebtorPart.Success Then
                            ErrorAction("Cross Ref failed " + DebtorPart.ErrorContext.Message)
                            Return False
                        End If

                        If DebtorPart.ModelList.Count > 0 Then
                            Debtor = DebtorPart.ModelList(0).Debtor

                        End If
                    End If

                    ' A new debtor carries this row's AccountNo. Later rows for the same parent
                    ' find it queued and leave it unchanged.
                    If Debtor = Guid.Empty Then
                        Debtor = ParentID

                        'so we need to create debtor here
                        Dim DebtorRec As New ImportDebtor
                        DebtorRec.Debtor = Debtor
                        DebtorRec.AccountNo = AccountNo

                        DebtorLinkList.Add(DebtorRec)
                    End If
                End If
            Catch ex As Exception
                ErrorAction("Cross Ref failed at Debtor " + ex.Message)
                Return False
            End Try

            'check Pupils
            Try
                ' Pupils are matched on PupilNo alone. A second row with the same number reuses
                ' the first PupilID, while the queued pupil keeps the parent, relationship and
                ' school of the row that created it.
                Dim PupilRec As ImportPupil = CType(PupilLinkList.Where(Function(x) CType(x, ImportPupil).PupilNo = PupilNo).FirstOrDefault, ImportPupil)
                If PupilRec IsNot Nothing Then
                    'we found the Pupil
                    PupilID = PupilRec.PupilID
                Else

                    Dim PupilProxy As New DataProxy.PupilProxy
                    ' A pupil found on the server is not queued, so CommitDependencyRecords leaves
                    ' its stored details, parent link and school untouched.
                    PupilPart = Await PupilProxy.PupilLookupByPupilNoAsync(PupilNo, False)

                    If Not PupilPart.Success Then
                        ErrorAction("Cross Ref failed " + PupilPart.ErrorContext.Message)
                        Return False
                    End If

                    If PupilPart.ModelList.Count > 0 Then
                        PupilID = PupilPart.ModelList(0).PupilID

                    End If
                End If

                If PupilID = Guid.Empty Then
                    PupilID = Guid.NewGuid

                    Dim PupilRecord As New ImportPupil
                    PupilRecord.PupilID = PupilID
                    PupilRecord.PupilNo = PupilNo
                    PupilRecord.FirstName = FirstName
                    PupilRecord.LastName = LastName
                    PupilRecord.Gender = Gender
                    PupilRecord.FSM = CStr(FSM)
                    PupilRecord.SEN = [SEN]
                    PupilRecord.Adult = Adult
                    PupilRecord.DOB = DOB
                    PupilRecord.DietaryNeeds = DietaryNeeds
                    PupilRecord.MedicalNotes = MedicalNotes
                    PupilRecord.SchoolDFENumber = SchoolDFENumber
                    PupilRecord.PupilSchoolID = PupilSchoolID
                    ' ParentID and RelationshipType are resolved in the block above, which is why
                    ' that block must run before this one.
                    PupilRecord.ParentID = ParentID
                    PupilRecord.RelationshipType = RelationshipType

                    PupilLinkList.Add(PupilRecord)

                End If


            Catch ex As Exception
                ErrorAction("Cross Ref failed at Pupil " + ex.Message)
                Return False
            End Try

            'now look up Package
            If ChargeName <> "" Then
                Try
                    ' Packages are matched per pupil. The method looks for a queued package with
                    ' this PupilID, otherwise the server package for the pupil in the import's
                    ' academic year.
                    Dim PackageItem As ImportPackage = CType(PackageLinkList.Where(Function(x) CType(x, ImportPackage).PupilID = PupilID).FirstOrDefault, ImportPackage)
                    If PackageItem IsNot Nothing Then
                        Package = PackageItem.Package
                        ' .Value is read with no check. Packages queued by this method get
                        ' InvoiceTransID set in the invoice step below during the same call,
                        ' before any later row can find them.
                        InvoiceTransID = PackageItem.InvoiceTransID.Value
                    Else

                        Dim PackageProxy As New DataProxy.PackageProxy
                        PackagePart = Await PackageProxy.PackageLookupByPupilIDAcademicYearAsync(PupilID, Parent.AcademicYearViewModel.AcademicYear, False)
                        If Not PackagePart.Success Then
                            ErrorAction("Cross Ref failed on Package " + PackagePart.ErrorContext.Message)
                            Return False
                        End If

                        If PackagePart.ModelList.Count > 0 Then
                            Package = PackagePart.ModelList(0).Package
                            ' A server package with no invoice gives Guid.Empty through
                            ' GetValueOrDefault, which sends the row into the invoice step below.
                            InvoiceTransID = PackagePart.ModelList(0).InvoiceTransID.GetValueOrDefault

                        End If
                    End If

                    ' A new package is described as Annual Tuition, is billed to the parent's
                    ' debtor ID, and uses the import's academic year.
                    If Package = Guid.Empty Then
                        Package = Guid.NewGuid
                        Dim PackageRec As New ImportPackage
                        PackageRec.Package = Package
                        PackageRec.PackageDsc = "Annual Tuition"
                        PackageRec.PupilID = PupilID
                        PackageRec.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        PackageRec.Debtor = ParentID
                        PackageItem = PackageRec

                        PackageLinkList.Add(PackageItem)
                    End If

                    'Now set up the Invoice Header
                    If InvoiceTransID = Guid.Empty Then
                        InvoiceTransID = Guid.NewGuid
                        ' A package found on the server is not queued, so a header made for one
                        ' that has none is not written onto it: each row for that pupil gets an
                        ' invoice of its own.
                        If PackageItem IsNot Nothing Then PackageItem.InvoiceTransID = InvoiceTransID
                        Dim InvoiceRec As New ImportInvoice

                        InvoiceRec.TransID = InvoiceTransID
                        InvoiceRec.InvoiceHeading = "Annual Fees"
                        InvoiceRec.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
                        InvoiceRec.Debtor = ParentID
                        InvoiceRec.InvoiceType = InvoiceTypeFlag.AnnualFee
                        InvoiceRec.Status = "N"
                        ' The header is dated at the start of the academic year, computed from the
                        ' year number and the configured start month. It is billed to the parent,
                        ' with status "N" and the annual fee type.
                        InvoiceRec.TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
                        InvoiceLinkList.Add(InvoiceRec)
                    End If
                Catch ex As Exception
                    ErrorAction("Cross Ref failed at Pupil Invoice " + ex.Message)
                    Return False
                End Try
            End If

            ' GroupActivityRate on Parent is set once, and the row that first sets it fixes it for
            ' the import. It comes from the first queued activity rate if any row has queued one,
            ' otherwise from the first server rate of type "G".
            If Parent.GroupActivityRate = Guid.Empty Then
                If ActivityRateLinkList.Count > 0 Then
                    Parent.GroupActivityRate = CType(ActivityRateLinkList(0), ImportActivityRate).ActivityRate
                Else

                    Dim ActivityRateProxy As New DataProxy.ActivityRateProxy
                    Dim ActivityRateListPart As ServerLKModelListReplyContext(Of LKActivityRateModel)
                    ActivityRateListPart = Await ActivityRateProxy.ActivityRateLookupAsync("", False)
                    If Not ActivityRateListPart.Success Then
                        ErrorAction("Cross Ref failed " + ActivityRateListPart.ErrorContext.Message)
                        Return False
                    End If

                    Dim Item As LKActivityRateModel
                    Item = ActivityRateListPart.ModelList.Where(Function(x) x.ActivityRateType = "G").FirstOrDefault
                    ' If no type "G" rate exists, GroupActivityRate stays empty, this check
                    ' repeats on the next row, and groups are written without an activity rate.
                    If Item IsNot Nothing Then
                        Parent.GroupActivityRate = Item.ActivityRate

                    End If

                End If
            End If

            Return True

        Catch ex As Exception
            ' Anything thrown outside the inner Try blocks lands here, including in the group,
            ' charge, remission and default-rate steps.
            ErrorAction("Cross Ref failed" + ex.Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Writes every queued record through its proxy, one list at a time, and returns False at the
    ''' first failure. Records already written stay written, since nothing in this method undoes
    ''' them. The list order follows the references between records: contacts come before the
    ''' debtors and pupils keyed on them, activity rates before groups, and invoices before the
    ''' packages that carry their TransID.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecords(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)


        ' Each block is skipped when its key was never registered. An empty list only reports a
        ' count of zero.
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            Dim List As List(Of IImportLinkedList) = Nothing

            List = Parent.LinkModels("ActivityRate")
            Using ActivityRateProxy As New DataProxy.ActivityRateProxy
                ' ProgressAction receives the list size and a label before each block, then is
                ' called with (0, -1, "") once per record.
                ProgressAction(List.Count, 0, "Charges")

                For Each Rec As ImportActivityRate In List
                    ProgressAction(0, -1, "")
                    Dim DestRec As New ActivityRateModel
                    DestRec.ActivityRate = Rec.ActivityRate
                    DestRec.ActivityRateDsc = Rec.ActivityRateDsc
                    ' New rates are written with charge basis "P" and type "G". Type "G" is also
                    ' what the fallback lookup for GroupActivityRate in CrossRef selects.
                    DestRec.ActivityRateChargeBasis = "P"
                    DestRec.ActivityRateType = "G"
                    Dim Result = Await ActivityRateProxy.UpdateActivityRateAsync(DestRec, False)

                    If Not Result.Success Then
                        ErrorAction("Commit failed " & Result.ErrorContext.Message)
                        Return False

                    End If
                Next
            End Using
        End If

        If Parent.LinkModels.ContainsKey("Remission") Then
            Dim List As List(Of IImportLinkedList) = Nothing

            List = Parent.LinkModels("Remission")
            Using RemissionProxy As New DataProxy.RemissionProxy
                ProgressAction(List.Count, 0, "Remissions")

                For Each Rec As ImportRemission In List
                    ProgressAction(0, -1, "")
                    Dim DestRec As New RemissionModel
                    DestRec.Remission = Rec.Remission
                    DestRec.RemissionDsc = Rec.RemissionDsc
                    ' Imported remissions are created with value 0 and type "P". The sheet
                    ' supplies only their names.
                    DestRec.RemissionValue = 0D
                    DestRec.RemissionType = "P"
                    Dim Result = Await RemissionProxy.UpdateRemissionAsync(DestRec, False)

                    If Not Result.Success Then
                        ErrorAction("Commit failed " & Result.ErrorContext.Message)
                        Return False

                    End If
                Next
            End Using
        End If

        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            Dim List As List(Of IImportLinkedList) = Nothing

            List = Parent.LinkModels("RelationshipType")
            Using RelationshipTypeProxy As New DataProxy.RelationshipTypeProxy
                ProgressAction(List.Count, 0, "RelationshipTypes")

                For Each Rec As ImportRelationshipType In List
                    ProgressAction(0, -1, "")
                    Dim DestRec As New RelationshipTypeModel
                    DestRec.RelationshipType = Rec.RelationshipType
                    DestRec.RelationshipTypeDsc = Rec.RelationshipTypeDsc
                    ' Every imported relationship type is flagged as parent/guardian/carer and
                    ' included in correspondence.
                    DestRec.ParentGuardianCarer = True
                    DestRec.IncludeInCorrespondence = True
                    Dim Result = Await RelationshipTypeProxy.UpdateRelationshipTypeAsync(DestRec, False)

                    If Not Result.Success Then
                        ErrorAction("Commit failed " & Result.ErrorContext.Message)
                        Return False

                    End If
                Next
            End Using
        End If

        Try
            Dim List As List(Of IImportLinkedList) = Nothing

            If Parent.LinkModels.ContainsKey("Parent") Then
                List = Parent.LinkModels("Parent")
                Using ParentProxy As New DataProxy.ContactProxy

                    ProgressAction(List.Count, 0, "Contacts")

                    ' Each queued parent becomes an individual contact whose ContactID is the
                    ' ParentID. Debtor, pupil, invoice and package records all point to that ID.
                    For Each Rec As ImportParent In List
                        ProgressAction(0, -1, "")
                        Dim DestRec As New ContactModel
                        DestRec.ContactID = Rec.ParentID
                        DestRec.Individual = True
                        DestRec.Title = Rec.Title
                        DestRec.FirstName = Rec.FirstName
                        DestRec.LastName = Rec.LastName
                        DestRec.Email = Rec.PrivateEmail
                        DestRec.AddressLine1 = Rec.AddressLine1
                        DestRec.AddressLine2 = Rec.AddressLine2
                        DestRec.Town = Rec.Town
                        DestRec.County = Rec.County
                        DestRec.PostCode = Rec.PostCode
                        DestRec.LandLine1 = Rec.LandLine
                        DestRec.Mobile1 = Rec.Mobile

                        Dim Result = Await ParentProxy.UpdateContactAsync(DestRec, False)
                        If Not Result.Success Then
                            ErrorAction("Commit failed " & Result.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Parent " & ex.Message)
            Return False
        End Try

        Try
            Dim List As List(Of IImportLinkedList) = Nothing

            If Parent.LinkModels.ContainsKey("Debtor") Then
                List = Parent.LinkModels("Debtor")
                Using DebtorProxy As New DataProxy.DebtorProxy

                    ProgressAction(List.Count, 0, "Debtors")

                    For Each Rec As ImportDebtor In List
                        ProgressAction(0, -1, "")
                        Dim DestRec As New DebtorModel
                        ' The debtor key equals the parent's ContactID, which is why contacts are
                        ' written before debtors.
                        DestRec.Debtor = Rec.Debtor
                        DestRec.AccountNo = Rec.AccountNo
                        DestRec.ContactModel = Nothing
                        Dim Result = Await DebtorProxy.UpdateDebtorAsync(DestRec, False)
                        If Not Result.Success Then
                            ErrorAction("Commit failed " & Result.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Debtor " & ex.Message)
            Return False
        End Try

        Try
            Dim List As List(Of IImportLinkedList) = Nothing

            If Parent.LinkModels.ContainsKey("Pupil") Then
                List = Parent.LinkModels("Pupil")
                Using PupilProxy As New DataProxy.PupilProxy
                    Using ContactProxy As New DataProxy.ContactProxy

                        ProgressAction(List.Count, 0, "Pupils")

                        For Each Rec As ImportPupil In List
                            ProgressAction(0, -1, "")
                            ' Each pupil is written twice under the same ID: first as a contact
                            ' with names and an empty title, then as the pupil record.
                            Dim DestRecContact As New ContactModel
                            DestRecContact.ContactID = Rec.PupilID
                            DestRecContact.Individual = True
                            DestRecContact.Title = ""
                            DestRecContact.FirstName = Rec.FirstName
                            DestRecContact.LastName = Rec.LastName

                            Dim Result = Await ContactProxy.UpdateContactAsync(DestRecContact, False)
                            If Not Result.Success Then
                                ErrorAction("Commit failed " & Result.ErrorContext.Message)
                                Return False
                            End If

                            Dim DestRec As New PupilModel
                            DestRec.PupilID = Rec.PupilID
                            DestRec.Adult = Rec.Adult
                            DestRec.PupilNo = Rec.PupilNo
                            DestRec.Gender = Rec.Gender
                            ' FSM was stored as the text "True" or "False" by CrossRef, so CBool
                            ' turns it back into the flag.
                            DestRec.FreeSchoolMeals = CBool(Rec.FSM)
                            DestRec.SEN = Rec.SEN
                            DestRec.DOB = Rec.DOB
                            DestRec.DietaryNeeds = Rec.DietaryNeeds
                            DestRec.MedicalNotes = Rec.MedicalNotes
                            DestRec.ContactModel = Nothing
                            ' The pupil is linked to the parent contact and relationship type
                            ' saved earlier in this method. A row with no relationship leaves
                            ' the relationship type unset.
                            DestRec.Contact1ID = Rec.ParentID
                            If Rec.RelationshipType <> Guid.Empty Then DestRec.Contact1RelationshipType = Rec.RelationshipType
                            Dim PupilResult = Await PupilProxy.UpdatePupilAsync(DestRec, False)

                            If Not PupilResult.Success Then
                                ErrorAction("Commit failed " & PupilResult.ErrorContext.Message)
                                Return False
                            End If

                            If Rec.PupilSchoolID <> Guid.Empty Then
                                Dim SchoolRec As New PupilSchoolModel
                                SchoolRec.StartDate = Date.Now.Date
                                SchoolRec.PupilID = Rec.PupilID
                                SchoolRec.SchoolID = Rec.PupilSchoolID

                            End If
                        Next
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction("Commit failed at Pupil " & ex.Message)
            Return False
        End Try

        If Parent.LinkModels.ContainsKey("Group") Then
            Dim List As List(Of IImportLinkedList) = Nothing

            List = Parent.LinkModels("Group")
            Using GroupProxy As New DataProxy.GroupProxy

                ProgressAction(List.Count, 0, "Groups")

                ' Groups take their centre, service type, VAT code and ledger code from Parent.
                ' They get the group activity rate only when CrossRef found one.
                For Each Rec As ImportGroup In List
                    ProgressAction(0, -1, "")
                    Dim DestRec As New GroupModel
                    DestRec.GroupID = Rec.GroupID
                    DestRec.GroupDsc = Rec.GroupDsc
                    DestRec.Chargeable = True
                    DestRec.VATCode = Parent.VatCode
                    DestRec.LedgerCode = Parent.LedgerCode
                    DestRec.CentreID = Parent.DefaultCentreID
                    DestRec.ServiceType = Parent.GroupServiceType
                    If Parent.GroupActivityRate <> Guid.Empty Then DestRec.ActivityRate = Parent.GroupActivityRate
                    Dim Result = Await GroupProxy.UpdateGroupAsync(DestRec, False)

                    If Not Result.Success Then
                        ErrorAction("Commit failed " & Result.ErrorContext.Message)
                        Return False

                    End If
                Next
            End Using
        End If

        Dim InvoiceList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            InvoiceList = Parent.LinkModels("Invoice")
            Using InvoiceProxy As New DataProxy.DLInvoiceProxy

                ProgressAction(InvoiceList.Count, 0, "Invoices")

                ' Only invoice headers are written here. Commit adds their lines per row.
                For Each Rec As ImportInvoice In InvoiceList
                    ProgressAction(0, -1, "")
                    Dim DestRec As New DLInvoiceModel
                    DestRec.TransID = Rec.TransID
                    DestRec.TransDate = Rec.TransDate
                    DestRec.Debtor = Rec.Debtor
                    DestRec.Status = Rec.Status
                    DestRec.InvoiceHeading = Rec.InvoiceHeading
                    DestRec.AcademicYear = Rec.AcademicYear
                    DestRec.InvoiceType = Rec.InvoiceType
                    Dim Result = Await InvoiceProxy.UpdateDLInvoiceAsync(DestRec, False)

                    If Not Result.Success Then
                        ErrorAction("Commit failed " & Result.ErrorContext.Message)
                        Return False

                    End If
                Next
            End Using
        End If


        Dim PackageList As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Package") Then
            PackageList = Parent.LinkModels("Package")
            Using PackageProxy As New DataProxy.PackageProxy

                ProgressAction(PackageList.Count, 0, "Packages")

                ' Packages come last, so their InvoiceTransID points at an invoice written in the
                ' block above.
                For Each Rec As ImportPackage In PackageList
                    ProgressAction(0, -1, "")
                    Dim DestRec As New PackageModel
                    DestRec.Package = Rec.Package
                    DestRec.PackageDsc = Rec.PackageDsc
                    DestRec.Debtor = Rec.Debtor
                    DestRec.PupilID = Rec.PupilID
                    DestRec.AcademicYear = Rec.AcademicYear
                    DestRec.InvoiceTransID = Rec.InvoiceTransID
                    Dim Result = Await PackageProxy.UpdatePackageAsync(DestRec, False)

                    If Not Result.Success Then
                        ErrorAction("Commit failed " & Result.ErrorContext.Message)
                        Return False

                    End If
                Next
            End Using
        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes the row's own records once its dependencies exist: a group member, a billing record
    ''' tied to it, and an invoice line when the row has an invoice. Each record gets a new Guid
    ''' here, so committing the same row again sends fresh IDs rather than repeating the first ones.
    ''' </summary>
    Public Overrides Async Function Commit(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        Dim GroupMemberID As Guid
        Dim GroupMembershipItem As GroupMemberModel

        GroupMemberID = Guid.NewGuid


        Dim MemberRec As New GroupMemberModel

        MemberRec.GroupMemberID = GroupMemberID
        MemberRec.GroupID = GroupID
        MemberRec.PupilID = PupilID
        ' The membership is written with status "A" and starts on FromDate.
        MemberRec.Status = "A"
        MemberRec.StartDate = FromDate
        MemberRec.Part = Part
        MemberRec.ApplicationDateTime = FromDate.Value
        GroupMembershipItem = MemberRec

        Using GroupMemberProxy As New DataProxy.GroupMemberProxy

            Dim Result As ServerReplyContext

            Result = Await GroupMemberProxy.UpdateGroupMemberAsync(GroupMembershipItem, False)

            ' A failure here returns before billing or the line is written.
            If Not Result.Success Then
                ErrorAction("Commit failed creating Group Member " + Result.ErrorContext.Message)
                Return False

            End If

        End Using


        Dim GroupMemberBillingID As Guid
        Dim GroupMemberBillingItem As GroupMemberBillingModel

        GroupMemberBillingID = Guid.NewGuid


        Dim BillingRec As New GroupMemberBillingModel

        ' Billing links to the member just written and to the parent as debtor. Cost and goods
        ' value both come from OutstandingBalance, so 85.50 sets both to 85.50.
        BillingRec.GroupMemberBilling = GroupMemberBillingID
        BillingRec.GroupMemberID = GroupMemberID
        BillingRec.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
        BillingRec.Debtor = ParentID
        BillingRec.Cost = OutstandingBalance
        BillingRec.GoodsValue = OutstandingBalance
        BillingRec.Package = Package
        GroupMemberBillingItem = BillingRec

        ' A remission is attached with an amount of 0 only when the row named one.
        If Remission <> Guid.Empty Then
            GroupMemberBillingItem.Remission = Remission
            GroupMemberBillingItem.RemissionAmt = 0D
        End If

        Using GroupMemberBillingProxy As New DataProxy.GroupMemberBillingProxy
            Dim Result As ServerReplyContext

            Result = Await GroupMemberBillingProxy.UpdateGroupMemberBillingAsync(GroupMemberBillingItem, False)

            ' If billing fails, the membership written above stays in place, because nothing here
            ' removes it.
            If Not Result.Success Then
                ErrorAction("Commit failed creating Resource GroupMember Billing " + Result.ErrorContext.Message)
                Return False

            End If

        End Using

        ' InvoiceTransID is empty when the row had no ChargeName. In that case no invoice line is
        ' written and the billing record stands alone.
        If InvoiceTransID <> Guid.Empty Then

            Dim InvoiceLineID As Guid
            Dim InvoiceLineItem As DLInvoiceLineModel

            InvoiceLineID = Guid.NewGuid


            Dim LineRec As New DLInvoiceLineModel

            LineRec.TransLineID = InvoiceLineID
            LineRec.TransID = InvoiceTransID
            ' Each membership adds its own line, with no VAT. Rows of one pupil can share an
            ' invoice, so the lines are numbered per invoice.
            LineRec.TransLineNo = NextInvoiceLineNo(Parent, InvoiceTransID)
            LineRec.VATCode = Parent.VatCode
            ' VAT rate, VAT value and cost are all zero, so the goods value carries the whole
            ' OutstandingBalance.
            LineRec.VATRate = 0F
            LineRec.Cost = 0D
            LineRec.GoodsValue = OutstandingBalance
            LineRec.VATValue = 0D
            LineRec.Narrative = "Group membership of " + GroupName
            LineRec.LedgerCode = Parent.LedgerCode
            ' SourceID points the line back at the billing record written above, with source type
            ' GroupMembership.
            LineRec.SourceID = GroupMemberBillingID
            LineRec.SourceType = TortenixEnums.SourceTypeEnum.GroupMembership
            LineRec.CreatedBy = EnsembleViewModel.CurrentUser.UserID

            InvoiceLineItem = LineRec
            If Remission <> Guid.Empty Then InvoiceLineItem.Remission = Remission

            Using InvoiceLineProxy As New DataProxy.DLInvoiceLineProxy

                Dim Result As ServerReplyContext

                Result = Await InvoiceLineProxy.UpdateDLInvoiceLineAsync(InvoiceLineItem, False)

                If Not Result.Success Then
                    ErrorAction("Commit failed creating Invoice Line " + Result.ErrorContext.Message)
                    Return False

                End If

            End Using
        End If

        Return True

    End Function

End Class
