' Imports one spreadsheet row of the instrument register as a resource record and, for any status
' other than I, a hire of that resource with its hirer, billing and invoice line. Validate checks
' that RefID is not already used and resolves the school, teacher, centre or group that a status
' names. CrossRef then resolves each lookup value, queuing new records for anything missing, and
' leaves the ids in the InternalColumn properties. The queued records go into lists in
' Parent.LinkModels that every row of the import shares. CommitDependencyRecords saves those lists
' once, and Commit then saves this row's own records, which point at the ids the earlier steps
' created, so the lists have to be saved first.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core

Public Class InstrumentWB
  Inherits ImportModelBase

  ''' <summary>
  ''' Besides the attribute's uniqueness rule, Validate rejects a RefID that already belongs to a
  ''' resource on the server.
  ''' </summary>
  <Import(Mandatory:=True, Unique:=True)> Public Property RefID As String
  Public Property SerialNo As String


  <Import(Mandatory:=True)> Public Property InstrumentGroup As String
  <Import(Mandatory:=True)> Public Property InstrumentCategory As String
  Public Property InstrumentType As String
  Public Property Make As String
  Public Property Model As String
  Public Property Value As Decimal
  <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|P|X|S|T|C|G")> Public Property Status As String
  ''' <summary>
  ''' Each hirer key is mandatory only for its own status: DFENumber for S, TeacherNo for T,
  ''' CentreName for C and GroupName for G.
  ''' </summary>
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="S")> Public Property DFENumber As String
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="T")> Public Property TeacherNo As Integer
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="C")> Public Property CentreName As String
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="G")> Public Property GroupName As String
  ''' <summary>
  ''' Commit uses FromDate as the hire's application, accepted and provided dates, and only non-I
  ''' rows create a hire.
  ''' </summary>
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="!I")> Public Property FromDate As Date?
  Public Property ChargeName As String
  ''' <summary>
  ''' P and X rows describe a pupil. CrossRef matches pupils by PupilNo, and the name, gender and
  ''' flag columns are used only when a new pupil has to be queued.
  ''' </summary>
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P|X")> Public Property PupilNo As Integer
  Public Property UPID As String
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P|X")> Public Property FirstName As String
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P|X")> Public Property LastName As String
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P|X", MustBe:=True, MustBeValues:="M|F|O")> Public Property Gender As String
  ''' <summary>
  ''' MapValues turns the sheet's Y and N into True and False for this Boolean column, and Adult
  ''' below is mapped the same way.
  ''' </summary>
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P|X", MapValues:="Y=True|N=False")> Public Property FSM As Boolean
  Public Property SEN As String
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P|X", MapValues:="Y=True|N=False")> Public Property Adult As Boolean
  Public Property DOB As Date?
  Public Property DietaryNeeds As String
  Public Property MedicalNotes As String


  ''' <summary>
  ''' Optional. For P rows Validate resolves it to PupilSchoolID, using the same slash handling as
  ''' DFENumber.
  ''' </summary>
  Public Property SchoolDFENumber As String
  Public Property AccountNo As String
  Public Property Relationship As String
  Public Property ParentTitle As String
  ''' <summary>
  ''' Parent names are required only for P rows, because only those rows resolve or create a parent
  ''' contact and debtor.
  ''' </summary>
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")> Public Property ParentFirstName As String
  <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")> Public Property ParentLastName As String

  ''' <summary>
  ''' The five contact columns that carry MandatoryGroupNo 1 apply to P rows. The same values are
  ''' passed to the queued and server parent matching in CrossRef.
  ''' </summary>
  <Import(MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)> Public Property PrivateEmail As String
  <Import(MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)> Public Property AddressLine1 As String
  Public Property AddressLine2 As String
  Public Property Town As String
  Public Property County As String
  <Import(MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)> Public Property PostCode As String
  <Import(TelNo:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)> Public Property LandLine As String
  <Import(TelNo:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)> Public Property Mobile As String
  Public Property RemissionName As String
  ''' <summary>
  ''' OutstandingBalance becomes the cost and goods value of the hire billing and of the invoice
  ''' line in Commit.
  ''' </summary>
  Public Property InvoicedThisYear As Decimal
  Public Property OutstandingBalance As Decimal

  ''' <summary>
  ''' These ids are filled by Validate and CrossRef and read by Commit. Each starts as Guid.Empty,
  ''' which the code treats as not resolved yet.
  ''' </summary>
  <Import(InternalColumn:=True)> Public Property ResourceID As Guid
  <Import(InternalColumn:=True)> Public Property ResourceType As Guid
  <Import(InternalColumn:=True)> Public Property ResourceGroup As Guid
  <Import(InternalColumn:=True)> Public Property ResourceCategory As Guid
  <Import(InternalColumn:=True)> Public Property TeacherID As Guid
  <Import(InternalColumn:=True)> Public Property SchoolID As Guid
  <Import(InternalColumn:=True)> Public Property ParentID As Guid
  <Import(InternalColumn:=True)> Public Property PupilID As Guid
  <Import(InternalColumn:=True)> Public Property CentreID As Guid
  <Import(InternalColumn:=True)> Public Property GroupID As Guid
  <Import(InternalColumn:=True)> Public Property ActivityRate As Guid
  <Import(InternalColumn:=True)> Public Property Remission As Guid
  <Import(InternalColumn:=True)> Public Property PupilSchoolID As Guid
  <Import(InternalColumn:=True)> Public Property RelationshipType As Guid
  <Import(InternalColumn:=True)> Public Property Package As Guid
  <Import(InternalColumn:=True)> Public Property InvoiceTransID As Guid

  ''' <summary>
  ''' Doubles each single quote so a value stays inside the quoted literal of a lookup filter. For
  ''' example, O'Brien becomes O''Brien. Nothing becomes an empty string, so the filter compares
  ''' against ''.
  ''' </summary>
  Private Shared Function EscapeFilterValue(value As String) As String
    If value Is Nothing Then Return ""
    Return value.Replace("'", "''")
  End Function

  ''' <summary>
  ''' Reports through ErrorAction with code 1 when a proxy call fails and code 0 when the data
  ''' itself is wrong, and returns False at the first problem. On success it leaves SchoolID,
  ''' TeacherID, CentreID, GroupID or PupilSchoolID set for CrossRef and Commit.
  ''' </summary>
  Public Overrides Async Function Validate(ErrorAction As Action(Of Integer, String)) As System.Threading.Tasks.Task(Of Boolean)
    Dim dp As New ResourceProxy
    ' Any existing match rejects the row, so importing the same sheet a second time fails on every
    ' RefID already loaded.
    Dim rrc = Await dp.ResourceLookupByRefIDAsync(RefID, False)
    If Not rrc.Success Then
      ErrorAction(1, "Validation failed " + rrc.ErrorContext.Message)
      Return False
    End If
    If rrc.ModelList.Count > 0 Then
      ErrorAction(0, "RefID already allocated to existing Resource")
      Return False
    End If
    ' X rows resolve a school as well as S rows, because Commit makes the school the hirer for
    ' both statuses.
    If Status = "S" Or Status = "X" Then
      Dim sh As String
      sh = DFENumber
      ' Only the part after the first slash is looked up. For example, 123/4567 becomes 4567, and
      ' a value with no slash is used whole.
      If sh.Contains("/") Then sh = sh.Split("/"c)(1)

      Dim sdp As New SchoolProxy
      Dim rsrc = Await sdp.SchoolLookupByDFENumberAsync(sh, False)
      If Not rsrc.Success Then
        ErrorAction(1, "Validation failed " + rsrc.ErrorContext.Message)
        Return False
      End If
      If rsrc.ModelList.Count = 0 Then
        ErrorAction(0, "Record not found for School Ref " + DFENumber)
        Return False
      End If
      ' When several schools match, the first one in the reply is used.
      SchoolID = rsrc.ModelList(0).SchoolID
    End If


    ' TeacherNo is matched against the teacher's pay reference, not against an internal id.
    If Status = "T" Then
      Dim sdp As New TeacherProxy
      Dim rsrc = Await sdp.TeacherLookupByPayReferenceAsync(TeacherNo, False)
      If Not rsrc.Success Then
        ErrorAction(1, "Validation failed " + rsrc.ErrorContext.Message)
        Return False
      End If
      If rsrc.ModelList.Count = 0 Then
        ErrorAction(0, "Record not found for the Teacher")
        Return False
      End If
      TeacherID = rsrc.ModelList(0).TeacherID
    End If

    If Status = "C" Then
      Dim sdp As New CentreProxy
      ' The centre is matched by its ContactName equal to CentreName.
      Dim rsrc = Await sdp.CentreLookupAsync($"ContactName='{EscapeFilterValue(CentreName)}'", False)
      If Not rsrc.Success Then
        ErrorAction(1, "Validation failed " + rsrc.ErrorContext.Message)
        Return False
      End If
      If rsrc.ModelList.Count = 0 Then
        ErrorAction(0, "Record not found for the Centre")
        Return False
      End If
      CentreID = rsrc.ModelList(0).CentreID
    End If

    If Status = "G" Then
      Dim sdp As New GroupProxy
      Dim rsrc = Await sdp.GroupLookupAsync($"GroupDsc='{EscapeFilterValue(GroupName)}'", False)
      If Not rsrc.Success Then
        ErrorAction(1, "Validation failed " + rsrc.ErrorContext.Message)
        Return False
      End If
      If rsrc.ModelList.Count = 0 Then
        ErrorAction(0, "Record not found for the Group")
        Return False
      End If
      ' A group row takes both the centre and the group id from the matched group record. Commit
      ' uses GroupID as the hirer.
      CentreID = rsrc.ModelList(0).CentreID
      GroupID = rsrc.ModelList(0).GroupID
    End If


    ' A P row with no school number skips this lookup and leaves PupilSchoolID empty. In Visual
    ' Basic a Nothing string compares equal to "", so a missing value is skipped too.
    If Status = "P" And SchoolDFENumber <> "" Then
      Dim sh As String
      sh = SchoolDFENumber
      If sh.Contains("/") Then sh = sh.Split("/"c)(1)

      Dim sdp As New SchoolProxy
      Dim rsrc = Await sdp.SchoolLookupByDFENumberAsync(sh, False)
      If Not rsrc.Success Then
        ErrorAction(1, "Validation failed " + rsrc.ErrorContext.Message)
        Return False
      End If
      If rsrc.ModelList.Count = 0 Then
        ErrorAction(0, "Record not found for Pupil School Ref " + SchoolDFENumber)
        Return False
      End If
      PupilSchoolID = rsrc.ModelList(0).SchoolID

    End If

    Return True
  End Function

  ''' <summary>
  ''' Runs the base checks first. Every lookup value then follows the same order: an entry already
  ''' queued by an earlier row, then the server, and otherwise a new Guid with a queued record.
  ''' Failures are reported through ErrorAction and return False.
  ''' </summary>
  Public Overrides Async Function CrossRef(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As System.Threading.Tasks.Task(Of Boolean)
    If Not Await MyBase.CrossRef(Parent, ErrorAction) Then Return False

    ' The hire service type is stored on Parent, so only the first row that finds it empty queries
    ' the server, and later rows reuse the stored value.
    If Parent.HireServiceType = Guid.Empty Then
      Dim dp As New ServiceTypeProxy
      Dim hrc = Await dp.ServiceTypeLookupAsync("", False)
      If Not hrc.Success Then
        ErrorAction("Cross Ref failed " + hrc.ErrorContext.Message)
        Return False
      End If
      ' The first service type in the reply whose category is Hires is used. Without one, no hire
      ' row can be imported.
      Dim svct = hrc.ModelList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.Hires).FirstOrDefault
      If svct IsNot Nothing Then
        Parent.HireServiceType = svct.ServiceType
      Else
        ErrorAction("Cross Ref failed - You must first define a Hire Service Type before importing Hires")
        Return False
      End If
    End If

    ' Any exception not caught by the inner blocks ends up here and becomes a "Cross Ref failed"
    ' message.
    Try
      Dim rscc As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKActivityRateModel)
      Dim rsgc As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKResourceGroupModel)
      Dim rstc As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKResourceTypeModel)
      Dim rern As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKRemissionModel)
      Dim rcc As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKResourceCategoryModel)
      Dim rprc As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKRelationshipTypeModel)


      Dim rc As ImportActivityRate
      Dim rg As ImportResourceGroup
      Dim rt As ImportResourceType
      Dim re As ImportRemission
      Dim rcat As ImportResourceCategory
      Dim rptr As ImportRelationshipType
      Dim rlist As List(Of IImportLinkedList)
      ' Each of the eleven lists is fetched from Parent.LinkModels or created and registered under
      ' its key. All rows therefore share them, and CommitDependencyRecords reads them back under
      ' the same key names.
      If Parent.LinkModels.ContainsKey("ResourceCategory") Then
        rlist = Parent.LinkModels("ResourceCategory")
      Else
        rlist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("ResourceCategory", rlist)
      End If

      Dim gplist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("ResourceGroup") Then
        gplist = Parent.LinkModels("ResourceGroup")
      Else
        gplist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("ResourceGroup", gplist)
      End If

      Dim tlist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("ResourceType") Then
        tlist = Parent.LinkModels("ResourceType")
      Else
        tlist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("ResourceType", tlist)
      End If

      Dim aplist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("ActivityRate") Then
        aplist = Parent.LinkModels("ActivityRate")
      Else
        aplist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("ActivityRate", aplist)
      End If

      Dim rmlist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Remission") Then
        rmlist = Parent.LinkModels("Remission")
      Else
        rmlist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("Remission", rmlist)
      End If


      Dim plist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Pupil") Then
        plist = Parent.LinkModels("Pupil")
      Else
        plist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("Pupil", plist)
      End If

      Dim dlist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Parent") Then
        dlist = Parent.LinkModels("Parent")
      Else
        dlist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("Parent", dlist)
      End If

      Dim drlist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Debtor") Then
        drlist = Parent.LinkModels("Debtor")
      Else
        drlist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("Debtor", drlist)
      End If

      Dim ptlist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("RelationshipType") Then
        ptlist = Parent.LinkModels("RelationshipType")
      Else
        ptlist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("RelationshipType", ptlist)
      End If

      Dim kglist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Package") Then
        kglist = Parent.LinkModels("Package")
      Else
        kglist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("Package", kglist)
      End If


      Dim inlist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Invoice") Then
        inlist = Parent.LinkModels("Invoice")
      Else
        inlist = New List(Of IImportLinkedList)
        Parent.LinkModels.Add("Invoice", inlist)
      End If

      ResourceID = Guid.NewGuid
      ' Worked case: two rows both name the charge "Violin hire", which is not on the server. The
      ' first row queues a new ImportActivityRate, and the second finds it in aplist and reuses
      ' its id. An empty ChargeName leaves ActivityRate empty, so neither the new group nor the
      ' hire gets a charge.
      If ChargeName <> "" Then
        rc = aplist.Where(Function(x) DirectCast(x, ImportActivityRate).ActivityRateDsc = ChargeName).FirstOrDefault
        If rc IsNot Nothing Then
          ActivityRate = rc.ActivityRate
        Else
          Dim adp As New ActivityRateProxy
          rscc = Await adp.ActivityRateLookupAsync($"ActivityRateDsc='{EscapeFilterValue(ChargeName)}'", False)
          If Not rscc.Success Then
            ErrorAction("Cross Ref failed " + rscc.ErrorContext.Message)
            Return False
          End If
          If rscc.ModelList.Count > 0 Then
            ActivityRate = rscc.ModelList(0).ActivityRate
          End If
        End If
        If ActivityRate = Guid.Empty Then
          ActivityRate = Guid.NewGuid
          Dim lk As New ImportActivityRate
          lk.ActivityRate = ActivityRate
          lk.ActivityRateDsc = ChargeName
          aplist.Add(lk)
        End If
      End If

      ' A matched group also supplies its category, so the category lookup below runs only when
      ' the group does not have one.
      rg = gplist.Where(Function(x) DirectCast(x, ImportResourceGroup).ResourceGroupDsc = InstrumentGroup).FirstOrDefault
      If rg IsNot Nothing Then
        ResourceGroup = rg.ResourceGroup
        ResourceCategory = rg.ResourceCategory
      Else
        Dim rgp As New ResourceGroupProxy
        rsgc = Await rgp.ResourceGroupLookupAsync($"ResourceGroupDsc='{EscapeFilterValue(InstrumentGroup)}'", False)
        If Not rsgc.Success Then
          ErrorAction("Cross Ref failed " + rsgc.ErrorContext.Message)
          Return False
        End If
        If rsgc.ModelList.Count > 0 Then
          ResourceGroup = rsgc.ModelList(0).ResourceGroup
          ResourceCategory = rsgc.ModelList(0).ResourceCategory
        End If
      End If

      If ResourceCategory = Guid.Empty Then
        rcat = rlist.Where(Function(x) DirectCast(x, ImportResourceCategory).ResourceCategoryDsc = InstrumentCategory).FirstOrDefault
        If rcat IsNot Nothing Then
          ResourceCategory = rcat.ResourceCategory
        Else
          Dim rcp As New ResourceCategoryProxy
          rcc = Await rcp.ResourceCategoryLookupAsync($"ResourceCategoryDsc='{EscapeFilterValue(InstrumentCategory)}'", False)
          If Not rcc.Success Then
            ErrorAction("Cross Ref failed " + rcc.ErrorContext.Message)
            Return False
          End If
          If rcc.ModelList.Count > 0 Then ResourceCategory = rcc.ModelList(0).ResourceCategory
        End If
      End If
      ' Reached when neither the group nor the category lookups gave an id, so a new category is
      ' queued under the sheet's category name.
      If ResourceCategory = Guid.Empty Then
        ResourceCategory = Guid.NewGuid
        Dim rcx As New ImportResourceCategory
        rcx.ResourceCategory = ResourceCategory
        rcx.ResourceCategoryDsc = InstrumentCategory
        rlist.Add(rcx)
      End If

      ' A new group is queued only after the category and charge are settled, because it stores
      ' both ids. The ledger and VAT codes come from Parent.
      If ResourceGroup = Guid.Empty Then
        ResourceGroup = Guid.NewGuid
        Dim rgx As New ImportResourceGroup
        rgx.ResourceGroup = ResourceGroup
        rgx.LedgerCode = Parent.LedgerCode
        rgx.ActivityRate = ActivityRate
        rgx.ResourceCategory = ResourceCategory
        rgx.ResourceGroupDsc = InstrumentGroup
        rgx.VATCode = Parent.VatCode
        gplist.Add(rgx)
      End If


      ' The type name is prefixed with the group name unless it already starts with it; the
      ' comparison is case-sensitive. For example, group Violin and type 3/4 give "Violin 3/4",
      ' and "Violin 3/4" stays as it is. The server lookup is limited to the resolved group.
      If InstrumentType <> "" Then
        Dim type = InstrumentType
        If Not type.StartsWith(InstrumentGroup) Then type = InstrumentGroup + " " + type
        rt = tlist.Where(Function(x) DirectCast(x, ImportResourceType).ResourceTypeDsc = type).FirstOrDefault
        If rt IsNot Nothing Then
          ResourceType = rt.ResourceType
        Else
          Dim rtp As New ResourceTypeProxy
          rstc = Await rtp.ResourceTypeLookupAsync($"ResourceTypeDsc='{EscapeFilterValue(type)}' and ResourceGroup='{ResourceGroup.ToString}'", False)
          If Not rstc.Success Then
            ErrorAction("Cross Ref failed " + rstc.ErrorContext.Message)
            Return False
          End If
          If rstc.ModelList.Count > 0 Then
            ResourceType = rstc.ModelList(0).ResourceType
          End If
        End If
        If ResourceType = Guid.Empty Then
          ResourceType = Guid.NewGuid
          Dim rtx As New ImportResourceType
          rtx.ResourceType = ResourceType
          rtx.ResourceGroup = ResourceGroup
          rtx.ResourceTypeDsc = type
          tlist.Add(rtx)
        End If
      End If

      ' Remissions follow the same queue, server, create order. An empty RemissionName leaves
      ' Remission empty, so billing and the invoice line carry none.
      If RemissionName <> "" Then
        re = rmlist.Where(Function(x) DirectCast(x, ImportRemission).RemissionDsc = RemissionName).FirstOrDefault
        If re IsNot Nothing Then
          Remission = re.Remission
        Else
          Dim rep As New RemissionProxy
          rern = Await rep.RemissionLookupAsync($"RemissionDsc='{EscapeFilterValue(RemissionName)}'", False)
          If Not rern.Success Then
            ErrorAction("Cross Ref failed " + rern.ErrorContext.Message)
            Return False
          End If
          If rern.ModelList.Count > 0 Then
            Remission = rern.ModelList(0).Remission
          End If
        End If
        If Remission = Guid.Empty Then
          Remission = Guid.NewGuid
          Dim rex As New ImportRemission
          rex.Remission = Remission
          rex.RemissionDsc = RemissionName
          rmlist.Add(rex)
        End If
      End If

      ' Only P rows resolve a relationship type, a parent contact and a debtor. X rows skip this
      ' block, so their ParentID and RelationshipType stay empty.
      If Status = "P" Then
        Try
          rptr = ptlist.Where(Function(x) DirectCast(x, ImportRelationshipType).RelationshipTypeDsc = Relationship).FirstOrDefault
          If rptr IsNot Nothing Then
            RelationshipType = rptr.RelationshipType
          Else
            Dim ptp As New RelationshipTypeProxy
            rprc = Await ptp.RelationshipTypeLookupAsync($"RelationshipTypeDsc='{EscapeFilterValue(Relationship)}'", False)
            If Not rprc.Success Then
              ErrorAction("Cross Ref failed on RElationship lookup " + rprc.ErrorContext.Message)
              Return False
            End If
            If rprc.ModelList.Count > 0 Then
              RelationshipType = rprc.ModelList(0).RelationshipType
            End If
          End If
          ' A blank Relationship never creates a new relationship type.
          If RelationshipType = Guid.Empty AndAlso Relationship <> "" Then
            RelationshipType = Guid.NewGuid
            Dim ptx As New ImportRelationshipType
            ptx.RelationshipType = RelationshipType
            ptx.RelationshipTypeDsc = Relationship
            ptlist.Add(ptx)
          End If
          ' Queued parents are tested with FindMatch on name, address, email and phones before the
          ' server is searched with the same values. The first server match is taken.
          Dim rp As ImportParent = dlist.Where(Function(x) DirectCast(x, ImportParent).FindMatch(ParentTitle, ParentFirstName, ParentLastName, AddressLine1, PrivateEmail, LandLine, Mobile)).FirstOrDefault
          If rp IsNot Nothing Then
            ParentID = rp.ParentID
          Else
            Dim cp As New ContactProxy
            Dim lccc = Await cp.SelectLookupMatchingIndividualAsync(ParentTitle, ParentFirstName, ParentLastName, 258, AddressLine1, PrivateEmail, LandLine, Mobile)
            If Not lccc.Success Then
              ErrorAction("Cross Ref failed " + lccc.ErrorContext.Message)
              Return False
            End If
            If lccc.ObjectList.Count > 0 Then ParentID = lccc.ObjectList(0)
          End If
          ' No match was found, so a new parent contact is queued with every contact column from
          ' this row.
          If ParentID = Guid.Empty Then
            ParentID = Guid.NewGuid
            Dim icx As New ImportParent
            icx.ParentID = ParentID
            icx.Relationship = Relationship
            icx.Title = ParentTitle
            icx.FirstName = ParentFirstName
            icx.LastName = ParentLastName
            icx.PrivateEmail = PrivateEmail
            icx.AddressLine1 = AddressLine1
            icx.AddressLine2 = AddressLine2
            icx.Town = Town
            icx.County = County
            icx.PostCode = PostCode
            icx.LandLine = LandLine
            icx.Mobile = Mobile
            dlist.Add(icx)
          End If
        Catch ex As Exception
          ErrorAction("Cross Ref failed at Parent " + ex.Message)
          Return False
        End Try

        ' A debtor shares the parent's id. The queued lookup therefore compares Debtor with
        ' ParentID, and a new debtor reuses ParentID rather than a new Guid.
        Try
          If Status = "P" Then
            Dim Debtor As Guid
            Dim di As ImportDebtor = drlist.Where(Function(x) DirectCast(x, ImportDebtor).Debtor = ParentID).FirstOrDefault
            If di IsNot Nothing Then
              Debtor = di.Debtor
            Else
              Dim dp As New DebtorProxy
              Dim rdc = Await dp.DebtorLookupByDebtorAsync(ParentID, False)
              If Not rdc.Success Then
                ErrorAction("Cross Ref failed " + rdc.ErrorContext.Message)
                Return False
              End If
              If rdc.ModelList.Count > 0 Then Debtor = rdc.ModelList(0).Debtor
            End If
            If Debtor = Guid.Empty Then
              Debtor = ParentID
              Dim di1 As New ImportDebtor
              di1.Debtor = Debtor
              ' The sheet's AccountNo is kept only on a newly queued debtor; an existing debtor is
              ' not updated.
              di1.AccountNo = AccountNo
              drlist.Add(di1)
            End If
          End If
        Catch ex As Exception
          ErrorAction("Cross Ref failed at Debtor " + ex.Message)
          Return False
        End Try
      End If

      ' Pupils are matched by PupilNo. A new pupil records the ParentID and RelationshipType
      ' resolved above, so it points at the parent queued or found for this row.
      Try
        If Status = "P" Or Status = "X" Then
          Dim p1 As ImportPupil = plist.Where(Function(x) DirectCast(x, ImportPupil).PupilNo = PupilNo).FirstOrDefault
          If p1 IsNot Nothing Then
            PupilID = p1.PupilID
          Else
            Dim pp As New PupilProxy
            Dim rpc = Await pp.PupilLookupByPupilNoAsync(PupilNo, False)
            If Not rpc.Success Then
              ErrorAction("Cross Ref failed " + rpc.ErrorContext.Message)
              Return False
            End If
            If rpc.ModelList.Count > 0 Then PupilID = rpc.ModelList(0).PupilID
          End If
          If PupilID = Guid.Empty Then
            PupilID = Guid.NewGuid
            Dim rx As New ImportPupil
            rx.PupilID = PupilID
            rx.PupilNo = PupilNo
            rx.FirstName = FirstName
            rx.LastName = LastName
            rx.Gender = Gender
            rx.FSM = FSM
            rx.SEN = SEN
            rx.Adult = Adult
            rx.DOB = DOB
            rx.DietaryNeeds = DietaryNeeds
            rx.MedicalNotes = MedicalNotes
            rx.SchoolDFENumber = SchoolDFENumber
            rx.PupilSchoolID = PupilSchoolID
            rx.ParentID = ParentID
            rx.RelationshipType = RelationshipType
            plist.Add(rx)
          End If
        End If
      Catch ex As Exception
        ErrorAction("Cross Ref failed at Pupil " + ex.Message)
        Return False
      End Try

      ' There is one package per pupil for the academic year in Parent. Queued packages are
      ' matched by PupilID alone, since every row of one import uses the same year.
      If Status = "P" Then
        Try
          Dim pay As ImportPackage = kglist.Where(Function(x) DirectCast(x, ImportPackage).PupilID = PupilID).FirstOrDefault
          If pay IsNot Nothing Then
            Package = pay.Package
            ' A queued package also brings the invoice id written onto it by an earlier row, so no
            ' second invoice is queued.
            InvoiceTransID = pay.InvoiceTransID
          Else
            Dim ukp As New PackageProxy
            Dim rpyc = Await ukp.PackageLookupByPupilIDAcademicYearAsync(PupilID, Parent.AcademicYearViewModel.AcademicYear, False)
            If Not rpyc.Success Then
              ErrorAction("Cross Ref failed on Package " + rpyc.ErrorContext.Message)
              Return False
            End If
            If rpyc.ModelList.Count > 0 Then
              Package = rpyc.ModelList(0).Package
              ' GetValueOrDefault gives Guid.Empty for a package that has no invoice, which sends
              ' the row into the invoice block below.
              InvoiceTransID = rpyc.ModelList(0).InvoiceTransID.GetValueOrDefault
            End If
          End If
          If Package = Guid.Empty Then
            ' The new package's debtor is the parent, whose id is also the debtor id queued above.
            Package = Guid.NewGuid
            pay = New ImportPackage
            pay.Package = Package
            pay.PackageDsc = "Annual Tuition"
            pay.PupilID = PupilID
            pay.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
            pay.Debtor = ParentID
            kglist.Add(pay)
          End If


          ' An invoice is queued only when the package has none. Its id is written back onto a
          ' queued package so later rows for this pupil share the same invoice. A package found
          ' on the server is not queued, so each row for that pupil gets an invoice of its own.
          ' Commit adds this row's line to it.
          If InvoiceTransID = Guid.Empty Then
            InvoiceTransID = Guid.NewGuid
            If pay IsNot Nothing Then pay.InvoiceTransID = InvoiceTransID
            Dim invi As New ImportInvoice
            invi.TransID = InvoiceTransID
            invi.InvoiceHeading = "Annual Fees"
            invi.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
            invi.Debtor = ParentID
            invi.InvoiceType = 1
            invi.Status = "N"
            ' The invoice is dated at the start of the academic year, worked out from the year
            ' number and the configured starting month.
            invi.TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth)
            inlist.Add(invi)
          End If

        Catch ex As Exception
          ErrorAction("Cross Ref failed at Pupil Invoice " + ex.Message)
          Return False
        End Try
      End If
      Return True
    Catch ex As Exception
      ErrorAction("Cross Ref failed" + ex.Message)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Saves every queued list for the whole import, one section per LinkModels key, and skips a key
  ''' that is absent. ProgressAction receives the section size and label first and then one (0, -1,
  ''' "") tick per record. The first failed save reports and returns False, and records saved before
  ''' it stay saved.
  ''' </summary>
  Public Overrides Async Function CommitDependencyRecords(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As System.Threading.Tasks.Task(Of Boolean)
    ' Dependency records are written in reference order. Categories and charges come before
    ' groups, groups before types, contacts before debtors and pupils, and invoices before the
    ' packages that point at them. Swapping sections would save records whose targets do not yet
    ' exist.
    Dim rlist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("ResourceCategory") Then
      rlist = Parent.LinkModels("ResourceCategory")
      Using rp As New ResourceCategoryProxy
        ProgressAction(rlist.Count, 0, "Resource Category")
        For Each u As ImportResourceCategory In rlist
          ProgressAction(0, -1, "")
          Dim im As New Tortenix.Xperios.Models.ResourceCategoryModel
          im.ResourceCategory = u.ResourceCategory
          im.ResourceCategoryDsc = u.ResourceCategoryDsc
          ' Every queued category is saved with the fixed type code "I".
          im.ResourceCategoryType = "I"
          Dim rc = Await rp.UpdateResourceCategoryAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If

    Dim calist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("ActivityRate") Then
      calist = Parent.LinkModels("ActivityRate")
      Using rp As New ActivityRateProxy
        ProgressAction(calist.Count, 0, "Charges")
        For Each u As ImportActivityRate In calist
          ProgressAction(0, -1, "")
          Dim im As New Tortenix.Models.ActivityRateModel
          im.ActivityRate = u.ActivityRate
          im.ActivityRateDsc = u.ActivityRateDsc
          ' Every queued charge is saved with basis "P" and type "H".
          im.ActivityRateChargeBasis = "P"
          im.ActivityRateType = "H"
          Dim rc = Await rp.UpdateActivityRateAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If

    Dim gplist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("ResourceGroup") Then
      gplist = Parent.LinkModels("ResourceGroup")
      Using rg As New ResourceGroupProxy
        ProgressAction(gplist.Count, 0, "Resource Group")
        For Each u As ImportResourceGroup In gplist
          ProgressAction(0, -1, "")
          Dim im As New Models.ResourceGroupModel
          im.ResourceGroup = u.ResourceGroup
          im.ResourceCategory = u.ResourceCategory
          im.ResourceGroupDsc = u.ResourceGroupDsc
          ' A group queued from a row without a charge is saved with no charge set.
          If u.ActivityRate <> Guid.Empty Then im.ActivityRate = u.ActivityRate
          ' Ledger and VAT codes are taken from Parent again here, not from the queued entry.
          im.LedgerCode = Parent.LedgerCode
          im.VATCode = Parent.VatCode
          Dim rc = Await rg.UpdateResourceGroupAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If

    Dim ptlist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("ResourceType") Then
      ptlist = Parent.LinkModels("ResourceType")
      Using rp As New ResourceTypeProxy
        ProgressAction(ptlist.Count, 0, "Resource Type")
        For Each u As ImportResourceType In ptlist
          ProgressAction(0, -1, "")
          Dim im As New Models.ResourceTypeModel
          im.ResourceType = u.ResourceType
          im.ResourceGroup = u.ResourceGroup
          im.ResourceTypeDsc = u.ResourceTypeDsc
          Dim rc = Await rp.UpdateResourceTypeAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If

    Dim rmlist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("Remission") Then
      rmlist = Parent.LinkModels("Remission")
      Using rp As New RemissionProxy
        ProgressAction(rmlist.Count, 0, "Remissions")
        For Each u As ImportRemission In rmlist
          ProgressAction(0, -1, "")
          Dim im As New Tortenix.Xperios.Models.RemissionModel
          im.Remission = u.Remission
          im.RemissionDsc = u.RemissionDsc
          ' New remissions are saved with a zero value and type "P".
          im.RemissionValue = 0
          im.RemissionType = "P"
          Dim rc = Await rp.UpdateRemissionAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If

    Dim ptplist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("RelationshipType") Then
      ptplist = Parent.LinkModels("RelationshipType")
      Using rp As New RelationshipTypeProxy
        ProgressAction(ptplist.Count, 0, "RelationshipTypes")
        For Each u As ImportRelationshipType In ptplist
          ProgressAction(0, -1, "")
          Dim im As New Tortenix.Models.RelationshipTypeModel
          im.RelationshipType = u.RelationshipType
          im.RelationshipTypeDsc = u.RelationshipTypeDsc
          ' Every relationship type created by the import is flagged as parent, guardian or carer
          ' and included in correspondence.
          im.ParentGuardianCarer = True
          im.IncludeInCorrespondence = True
          Dim rc = Await rp.UpdateRelationshipTypeAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If

    Try

      Dim plist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Parent") Then
        plist = Parent.LinkModels("Parent")
        ' Each parent is saved as an individual contact whose id is the ParentID, which is also
        ' the debtor's id.
        Using rp As New ContactProxy
          ProgressAction(plist.Count, 0, "Contacts")
          For Each u As ImportParent In plist
            ProgressAction(0, -1, "")
            Dim im As New ContactModel
            im.ContactID = u.ParentID
            im.Individual = True
            im.Title = u.Title
            im.FirstName = u.FirstName
            im.LastName = u.LastName
            im.Email = u.PrivateEmail
            im.AddressLine1 = u.AddressLine1
            im.AddressLine2 = u.AddressLine2
            im.Town = u.Town
            im.County = u.County
            im.PostCode = u.PostCode
            im.LandLine1 = u.LandLine
            im.Mobile1 = u.Mobile
            Dim rc = Await rp.UpdateContactAsync(im, False)
            If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
          Next
        End Using
      End If

    Catch ex As Exception
      ErrorAction("Commit failed at Parent " + ex.Message) : Return False
    End Try

    Try
      Dim dilist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Debtor") Then
        dilist = Parent.LinkModels("Debtor")
        Using dp As New DebtorProxy
          ProgressAction(dilist.Count, 0, "Debtors")
          For Each u As ImportDebtor In dilist
            ProgressAction(0, -1, "")
            Dim im As New Tortenix.Xperios.Models.DebtorModel
            im.Debtor = u.Debtor
            im.AccountNo = u.AccountNo
            ' The debtor id equals the contact saved in the previous section, so the debtor
            ' attaches to that contact.
            im.ContactModel = Nothing
            Dim rdc = Await dp.UpdateDebtorAsync(im, False)
            If Not rdc.Success Then ErrorAction("Commit failed " + rdc.ErrorContext.Message) : Return False
          Next
        End Using
      End If

    Catch ex As Exception
      ErrorAction("Commit failed at Debtor " + ex.Message) : Return False
    End Try

    Try
      Dim plist As List(Of IImportLinkedList)
      If Parent.LinkModels.ContainsKey("Pupil") Then
        plist = Parent.LinkModels("Pupil")
        Using rp As New PupilProxy
          Using cp As New ContactProxy
            ProgressAction(plist.Count, 0, "Pupils")
            For Each u As ImportPupil In plist
              ProgressAction(0, -1, "")

              ' Each pupil is saved first as an individual contact with a blank title, using the
              ' pupil id as the contact id, and then as the pupil record with the same id.
              Dim cm As New ContactModel
              cm.ContactID = u.PupilID
              cm.Individual = True
              cm.Title = ""
              cm.FirstName = u.FirstName
              cm.LastName = u.LastName
              Dim rc = Await cp.UpdateContactAsync(cm, False)
              If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False

              Dim im As New Models.PupilModel
              im.PupilID = u.PupilID
              im.Adult = u.Adult
              im.PupilNo = u.PupilNo

              im.Gender = u.Gender
              im.FreeSchoolMeals = u.FSM
              im.SEN = u.SEN
              im.DOB = u.DOB
              im.DietaryNeeds = u.DietaryNeeds
              im.MedicalNotes = u.MedicalNotes
              im.ContactModel = Nothing
              ' For status X no parent is resolved in CrossRef, so these two ids stay Guid.Empty.
              ' A row with no relationship leaves the relationship type unset.
              im.Contact1ID = u.ParentID
              If u.RelationshipType <> Guid.Empty Then im.Contact1RelationshipType = u.RelationshipType
              Dim rcf = Await rp.UpdatePupilAsync(im, False)
              If Not rcf.Success Then ErrorAction("Commit failed " + rcf.ErrorContext.Message) : Return False
              If u.PupilSchoolID <> Guid.Empty Then
                Dim psm As New PupilSchoolModel
                psm.StartDate = Date.Now.Date
                psm.PupilID = u.PupilID
                psm.SchoolID = u.PupilSchoolID
              End If
            Next
          End Using
        End Using
      End If

    Catch ex As Exception
      ErrorAction("Commit failed at Pupil " + ex.Message) : Return False
    End Try


    Dim iplist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("Invoice") Then
      iplist = Parent.LinkModels("Invoice")
      Using rp As New DLInvoiceProxy
        ProgressAction(iplist.Count, 0, "Invoices")
        For Each u As ImportInvoice In iplist
          ProgressAction(0, -1, "")
          ' Invoice headers are saved empty of lines. Commit adds one line for each P row.
          Dim im As New Tortenix.Models.DLInvoiceModel

          im.TransID = u.TransID
          im.TransDate = u.TransDate
          im.Debtor = u.Debtor
          im.Status = u.Status
          im.InvoiceHeading = u.InvoiceHeading
          im.AcademicYear = u.AcademicYear
          im.InvoiceType = u.InvoiceType
          Dim rc = Await rp.UpdateDLInvoiceAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If

    Dim kglist As List(Of IImportLinkedList)
    If Parent.LinkModels.ContainsKey("Package") Then
      kglist = Parent.LinkModels("Package")
      Using rp As New PackageProxy
        ProgressAction(kglist.Count, 0, "Packages")
        For Each u As ImportPackage In kglist
          ProgressAction(0, -1, "")
          Dim im As New Models.PackageModel
          im.Package = u.Package
          im.PackageDsc = u.PackageDsc
          im.Debtor = u.Debtor
          im.PupilID = u.PupilID
          im.AcademicYear = u.AcademicYear
          ' The package points at the invoice saved in the previous section, or at Guid.Empty when
          ' it brings none.
          im.InvoiceTransID = u.InvoiceTransID
          Dim rc = Await rp.UpdatePackageAsync(im, False)
          If Not rc.Success Then ErrorAction("Commit failed " + rc.ErrorContext.Message) : Return False
        Next
      End Using
    End If


    Return True
  End Function

  Public Overrides Async Function Commit(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As System.Threading.Tasks.Task(Of Boolean)

    Dim hid As Guid = Guid.NewGuid
    Dim rm As New Tortenix.Xperios.Models.ResourceModel
    rm.ResourceID = hid
    rm.RefID = RefID
    ' The serial number is stored as the resource description.
    rm.ResourceDsc = SerialNo
    rm.Make = Make
    rm.Model = Model
    rm.CurrentValue = Value
    rm.ResourceStatus = 0
    rm.ResourceGroup = ResourceGroup
    rm.Quantity = 1
    Select Case Status
      Case "P"
        rm.ResourceStatus = 3
      Case "X"
        rm.ResourceStatus = 4
      Case "S"
        rm.ResourceStatus = 5
      Case "C"
        rm.ResourceStatus = 6
      Case "G"
        rm.ResourceStatus = 7
      Case "T"
        rm.ResourceStatus = 8
    End Select
    ' A row without InstrumentType leaves the resource type unset.
    If ResourceType <> Guid.Empty Then rm.ResourceType = ResourceType

    Using rp As New ResourceProxy
      Dim rc = Await rp.UpdateResourceAsync(rm, False)
      If Not rc.Success Then ErrorAction("Commit failed creating Resource " + rc.ErrorContext.Message) : Return False
    End Using

    ' Statuses 3 to 8 are exactly the hire statuses set in the Select above.
    If rm.ResourceStatus >= 3 Then
      Dim hrid As Guid = Guid.NewGuid
      Dim rh As New Tortenix.Models.HireModel
      rh.HireID = hrid
      rh.ServiceType = Parent.HireServiceType
      rh.ApplicationDate = FromDate
      rh.AcceptedDate = FromDate
      rh.CancelledDate = Nothing
      ' The hire keeps the raw status letter as its type and is created with status "A".
      rh.HireType = Status
      rh.ResourceGroup = ResourceGroup
      rh.Quantity = 1
      rh.Status = "A"
      ' The hirer depends on the status: the parent for P, the school for X and S, the centre for
      ' C, the group for G and the teacher for T. P and X hires also name the pupil.
      Select Case Status
        Case "P"
          rh.HirerID = ParentID
          rh.PupilID = PupilID
        Case "X"
          rh.HirerID = SchoolID
          rh.PupilID = PupilID
        Case "S"
          rh.HirerID = SchoolID
        Case "C"
          rh.HirerID = CentreID
        Case "G"
          rh.HirerID = GroupID
        Case "T"
          rh.HirerID = TeacherID
      End Select
      If ActivityRate <> Guid.Empty Then rh.ActivityRate = ActivityRate

      Using rph As New HireProxy
        Dim rch = Await rph.UpdateHireAsync(rh, False)
        If Not rch.Success Then ErrorAction("Commit failed creating Resource Hire " + rch.ErrorContext.Message) : Return False
      End Using

      ' The assignment ties the hire just saved to the resource saved at the start, using the two
      ' local ids.
      Dim rarid As Guid = Guid.NewGuid
      Dim ram As New Tortenix.Models.HireAssignmentModel
      ram.HireAssignment = rarid
      ram.HireID = hrid
      ram.ResourceID = hid
      ram.DateProvided = FromDate

      Using rap As New HireAssignmentProxy
        Dim ra1 = Await rap.UpdateHireAssignmentAsync(ram, False)
        If Not ra1.Success Then ErrorAction("Commit failed creating Resource Hire Assignment " + ra1.ErrorContext.Message) : Return False
      End Using

      ' Only pupil and school hires are billed. Centre, group and teacher hires stop after the
      ' assignment.
      If Status = "P" Or Status = "X" Or Status = "S" Then

        Dim rbid As Guid = Guid.NewGuid
        Dim hb As New Tortenix.Models.HireBillingModel
        hb.HireBilling = rbid
        hb.HireID = hrid
        hb.AcademicYear = Parent.AcademicYearViewModel.AcademicYear
        hb.Cost = OutstandingBalance
        hb.GoodsValue = OutstandingBalance
        ' The remission is recorded with a zero amount.
        If Remission <> Guid.Empty Then
          hb.Remission = Remission
          hb.RemissionAmt = 0
        End If
        ' Only P rows resolve a package in CrossRef, so X and S billing is saved without one.
        If Package <> Guid.Empty Then hb.Package = Package
        Using ru As New Tortenix.DataProxy.HireBillingProxy
          Dim rb = Await ru.UpdateHireBillingAsync(hb, False)
          If Not rb.Success Then ErrorAction("Commit failed creating Resource Hire Billing " + rb.ErrorContext.Message) : Return False
        End Using
        ' Only P rows have an invoice queued in CrossRef, so only they get an invoice line, and
        ' that line goes on InvoiceTransID.
        If Status = "P" Then
          Dim rblid As Guid = Guid.NewGuid
          Dim hbl As New Models.DLInvoiceLineModel
          hbl.TransLineID = rblid
          hbl.TransID = InvoiceTransID
          ' Rows of one pupil can share an invoice, so the lines are numbered per invoice.
          hbl.TransLineNo = NextInvoiceLineNo(Parent, InvoiceTransID)
          hbl.VATCode = Parent.VatCode
          hbl.VATRate = 0
          hbl.Cost = OutstandingBalance
          hbl.GoodsValue = OutstandingBalance
          hbl.VATValue = 0
          ' For example, group Violin and RefID V012 give the narrative "Hire of Violin V012".
          hbl.Narrative = "Hire of " + InstrumentGroup + " " + RefID
          hbl.LedgerCode = Parent.LedgerCode
          ' SourceID links the line back to the billing record saved just above.
          hbl.SourceID = rbid
          hbl.SourceType = 3
          hbl.CreatedBy = EnsembleViewModel.CurrentUser.UserID
          If Remission <> Guid.Empty Then hbl.Remission = Remission

          Using rui As New DLInvoiceLineProxy
            Dim rbi = Await rui.UpdateDLInvoiceLineAsync(hbl, False)
            If Not rbi.Success Then ErrorAction("Commit failed creating Invoice Line " + rbi.ErrorContext.Message) : Return False
          End Using
        End If
      End If
    End If

    Return True
  End Function
End Class
