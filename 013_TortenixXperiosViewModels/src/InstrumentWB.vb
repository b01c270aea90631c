' Maps one imported instrument row onto resource, hire, pupil, parent and billing records, holding
' both the file's columns and the GUIDs resolved for them. ValidateAsync checks the row against
' the database and stores the school IDs it finds. CrossRefAsync resolves or invents an ID for
' every linked record, reusing entries that earlier rows already queued in the shared
' Parent.LinkModels lists. CommitDependencyRecordsAsync writes those queued linked records in
' dependency order. CommitAsync then saves this row's resource and, for statuses P and S, its hire
' and resource assignment, reading IDs the other methods set on the row, so it depends on them
' having run first. Problems are reported through the ErrorAction callbacks together with a False
' result.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Import model for one row. The Import attributes on its properties carry per-column rules, and
''' most of the InternalColumn GUIDs are assigned by ValidateAsync and CrossRefAsync.
''' </summary>
Public Class InstrumentWB
    Inherits ImportModelBase

    ''' <summary>
    ''' Parameterless constructor; every property starts at its default, so each GUID column starts
    ''' at Guid.Empty.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "Instrument Record"
    ''' <summary>
    ''' Marked both mandatory and unique. ValidateAsync also rejects the row when any resource
    ''' already in the database has this RefID.
    ''' </summary>
    <Import(Mandatory:=True, Unique:=True)>
    Public Property RefID As String
    ''' <summary>
    ''' CommitAsync stores this as the resource's ResourceDsc.
    ''' </summary>
    Public Property SerialNo As String
    ''' <summary>
    ''' Matched by exact description against resource groups. A new group takes this text as its
    ''' description, and it also prefixes InstrumentType whenever the type text does not already
    ''' start with it.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property InstrumentGroup As String
    ''' <summary>
    ''' Only used when the matched group carries no category, which includes any group created by
    ''' this import; otherwise the group's own category wins.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property InstrumentCategory As String
    ''' <summary>
    ''' Optional. When blank, ResourceType stays Guid.Empty and CommitAsync saves the resource
    ''' without a type.
    ''' </summary>
    Public Property InstrumentType As String
    Public Property Make As String
    Public Property Model As String
    ''' <summary>
    ''' Written to the resource's CurrentValue.
    ''' </summary>
    Public Property Value As Decimal
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="I|P|S")>
    Public Property Status As String
    ''' <summary>
    ''' Mandatory only when Status is S. ValidateAsync looks it up as a school DFE number, falls
    ''' back to the school contact name, and stores the result in SchoolID.
    ''' </summary>
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="S")>
    Public Property DFENumber As String
    ''' <summary>
    ''' Conditioned on Status with the value !I. CommitAsync reads FromDate.Value for P and S rows
    ''' to pick the academic year and set every hire date, so it must hold a value for them.
    ''' </summary>
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="!I")>
    Public Property FromDate As Date?
    ''' <summary>
    ''' Matched by description to a charge (activity rate). When blank, the hire and any new group
    ''' are saved without a charge.
    ''' </summary>
    Public Property ChargeName As String

#End Region
#Region "ParentPupil"
    ''' <summary>
    ''' Shares MandatoryGroupNo 2 with UPID for P rows. CrossRefAsync matches pupils by PupilNo when
    ''' it is non-zero and only falls back to UPID when it is 0.
    ''' </summary>
    <Import(MandatoryGroupNo:=2, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")>
    Public Property PupilNo As Integer
    <Import(MandatoryGroupNo:=2, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")>
    Public Property UPID As String
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")>
    Public Property FirstName As String
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")>
    Public Property LastName As String

    ''' <summary>
    ''' Limited to M, F, T, R and U. The pupil commit maps each letter to a gender ID held on the
    ''' Parent view model.
    ''' </summary>
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MustBe:=True, MustBeValues:="M|F|T|R|U")>
    Public Property Gender As String
    ''' <summary>
    ''' MapValues turns the column's Y and N into True and False before the value lands in this
    ''' Boolean.
    ''' </summary>
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean
    Public Property SEN As String
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean
    ''' <summary>
    ''' Optional, with the same Y/N mapping; copied to the pupil's MatureStudent flag at commit.
    ''' </summary>
    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property Mature As Boolean
    Public Property DOB As Date?
    Public Property DietaryNeeds As String
    Public Property MedicalNotes As String
    ''' <summary>
    ''' For P rows a non-blank value must resolve to a school by DFE number. The result lands in
    ''' PupilSchoolID and later produces a pupil-school link whose start date is the commit day.
    ''' </summary>
    Public Property SchoolDFENumber As String
    ''' <summary>
    ''' Only used when a new debtor is queued for the parent; a parent already queued or on file
    ''' keeps its existing debtor.
    ''' </summary>
    Public Property AccountNo As String
    ''' <summary>
    ''' Resolved to a relationship type for P rows. Unmatched text creates a new type with that
    ''' description, and a blank value is looked up like any other text.
    ''' </summary>
    Public Property Relationship As String
    Public Property ParentTitle As String
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")>
    Public Property ParentFirstName As String
    <Import(Mandatory:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P")>
    Public Property ParentLastName As String
    <Import(MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)>
    Public Property PrivateEmail As String
    <Import(MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)>
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    <Import(MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)>
    Public Property PostCode As String
    ''' <summary>
    ''' TelNo flags this column as a telephone number for the import rules.
    ''' </summary>
    <Import(TelNo:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)>
    Public Property LandLine As String
    <Import(TelNo:=True, MandatoryConditionColumn:="Status", MandatoryConditionValues:="P", MandatoryGroupNo:=1)>
    Public Property Mobile As String
#End Region
#Region "Instrument Details"
    ''' <summary>
    ''' Matched by description to a remission. An unmatched name creates a new remission, which the
    ''' commit saves with value 0 and type P.
    ''' </summary>
    Public Property RemissionName As String
    Public Property InvoicedThisYear As Decimal
    Public Property OutstandingBalance As Decimal
    ''' <summary>
    ''' Copied straight onto the resource by CommitAsync, as are Supplier and DateOfLastStockCheck.
    ''' </summary>
    Public Property LocationSection As String
    Public Property DateOfLastStockCheck As Date?
    Public Property Supplier As String
#End Region

#Region "Internal Columns"
    ''' <summary>
    ''' Internal GUID columns start at Guid.Empty, and the lookup code below treats Guid.Empty as
    ''' not yet resolved.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ResourceID As Guid
    <Import(InternalColumn:=True)>
    Public Property ResourceType As Guid
    <Import(InternalColumn:=True)>
    Public Property ResourceGroup As Guid
    <Import(InternalColumn:=True)>
    Public Property ResourceCategory As Guid
    <Import(InternalColumn:=True)>
    Public Property TeacherID As Guid
    ''' <summary>
    ''' Set by ValidateAsync for S rows and used by CommitAsync as the hire's debtor.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property SchoolID As Guid
    <Import(InternalColumn:=True)>
    Public Property ParentID As Guid
    ''' <summary>
    ''' Also used as the pupil's contact ID when the pupil is committed, so both records share one
    ''' GUID.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property PupilID As Guid
    <Import(InternalColumn:=True)>
    Public Property CentreID As Guid
    <Import(InternalColumn:=True)>
    Public Property GroupID As Guid
    <Import(InternalColumn:=True)>
    Public Property ActivityRate As Guid
    <Import(InternalColumn:=True)>
    Public Property Remission As Guid
    ''' <summary>
    ''' Set by ValidateAsync from SchoolDFENumber. When it stays Guid.Empty, no pupil-school link is
    ''' written.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property PupilSchoolID As Guid
    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid
    <Import(InternalColumn:=True)>
    Public Property Package As Guid
    ''' <summary>
    ''' Guid.Empty means no invoice has been queued for this row yet. CrossRefAsync fills it the
    ''' first time a P row passes through.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid

#End Region

    ''' <summary>
    ''' Splits List into consecutive chunks of Size items plus a final chunk holding the remainder,
    ''' so batch saves send at most Size records per call. The final chunk is always added, even
    ''' when empty. For example, 250 items at size 100 give 100, 100 and 50; 200 items give 100, 100
    ''' and an empty chunk; and an empty list gives one empty chunk. Size must be above zero,
    ''' because Mod by zero throws.
    ''' </summary>
    Private Function CreateSubLists(Of T)(List As List(Of T), Size As Integer) As List(Of List(Of T))
        Dim result As New List(Of List(Of T))
        Dim total = List.Count
        Dim remainder As Integer = total Mod Size

        Dim i As Integer = 0
        ' Only whole chunks are taken here. Stopping at total - remainder keeps every GetRange(i,
        ' Size) inside the list.
        While i < total - remainder
            Dim subList As New List(Of T)
            subList.AddRange(List.GetRange(i, Size))
            result.Add(subList)
            i += Size
        End While
        Dim finalSubList As New List(Of T)
        ' After the loop, i equals total - remainder, so this takes exactly the leftover items.
        finalSubList.AddRange(List.GetRange(i, remainder))
        result.Add(finalSubList)

        Return result
    End Function


    ''' <summary>
    ''' Runs the database checks that the attribute rules cannot make: the RefID must be new, and
    ''' any school reference must resolve. It stores SchoolID and PupilSchoolID for CrossRefAsync
    ''' and CommitAsync to use. ErrorAction gets 1 when a proxy call fails and 0 when the data finds
    ''' no match or a duplicate, and the method stops at the first problem with False.
    ''' </summary>
    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)


        Dim Message As String = XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation failed") & " "

        Dim cls As New ResourceProxy
        Dim rp = Await cls.ResourceLookupByRefIDAsync(Me.RefID)
        If Not rp.Success Then
            ErrorAction.Invoke(1, Message & rp.ErrorContext.Message)
            Return False
        End If
        ' Any existing resource with the same RefID rejects the row, so importing the same rows a
        ' second time fails here instead of creating duplicate resources.
        If rp.ModelList.Count > 0 Then
            ErrorAction.Invoke(0, XperiosLanguage.GetLanguageString("RefIDValidationError_Label", "RefID already allocated to existing Resource"))
            Return False
        End If

        If Me.Status = "S" Then

            Dim DFENumber = Me.DFENumber
            ' Only the text after the first slash is used for the DFE lookup. For example,
            ' 123/4567 is looked up as 4567, and a/b/c as b.
            If DFENumber.Contains("/") Then
                DFENumber = DFENumber.Split("/")(1)
            End If
            Dim sp As New SchoolProxy
            Dim results = Await sp.SchoolLookupByDFENumberAsync(DFENumber)

            If Not results.Success Then
                ErrorAction.Invoke(1, Message & results.ErrorContext.Message)
                Return False
            End If

            ' With no match on the DFE number, the school is looked up by ContactName using the
            ' full, unsplit DFENumber text. Single quotes are doubled so the name fits inside the
            ' quoted filter.
            If results.ModelList.Count = 0 Then
                Dim cr = Await sp.SchoolLookupAsync($"ContactName='{Replace(Me.DFENumber, "'", "''")}'")

                If Not cr.Success Then
                    ErrorAction.Invoke(1, Message & cr.ErrorContext.Message)
                    Return False
                End If
                If cr.ModelList.Count = 0 Then
                    ErrorAction.Invoke(0, XperiosLanguage.GetLanguageString("SchoolRefNotFound_Label", "Record not found for School Ref") & " " & Me.DFENumber)
                    Return False
                Else
                    ' When several schools match, the first one returned is used.
                    Me.SchoolID = cr.ModelList(0).SchoolID
                End If


            Else
                Me.SchoolID = results.ModelList(0).SchoolID
            End If
        End If

        ' For P rows the pupil's school is optional, but a given value must resolve, and there is
        ' no contact-name fallback as in the S branch. VB compares Nothing as equal to an empty
        ' string, so a missing value also counts as blank.
        If Me.Status = "P" And Me.SchoolDFENumber <> "" Then
            Dim DFENumber = Me.SchoolDFENumber
            If DFENumber.Contains("/") Then
                DFENumber = DFENumber.Split("/")(1)
            End If
            Dim sp As New SchoolProxy
            Dim results = Await sp.SchoolLookupByDFENumberAsync(DFENumber)

            If Not results.Success Then
                ErrorAction.Invoke(1, Message & results.ErrorContext.Message)
                Return False
            End If

            If results.ModelList.Count = 0 Then
                ErrorAction.Invoke(0, XperiosLanguage.GetLanguageString("PupilSchoolNotFound_Label", "Record not found for Pupil School Ref") & " " & Me.SchoolDFENumber)
                Return False
            Else
                Me.PupilSchoolID = results.ModelList(0).SchoolID
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resolves every linked record the row needs to a GUID in a fixed order: charge, resource
    ''' group and category, resource type, remission, then for P rows relationship type, parent,
    ''' debtor, booker, pupil and invoice. Each step checks the records earlier rows queued in
    ''' Parent.LinkModels, then the database, and only then invents a GUID and queues a new record,
    ''' so rows that share a description share one record. Later steps read IDs set by earlier ones,
    ''' which is why the order matters.
    ''' </summary>
    Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' The base checks run first. If they fail, the method returns before anything on Parent is
        ' changed.
        Dim res = Await MyBase.CrossRefAsync(Parent, ErrorAction)
        If Not res Then
            Return False
        End If

        Dim Message As String = XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Reference Failed") & " "

        ' Gender IDs are cached on the Parent view model, so only the first row to get here runs
        ' these queries. Transgender and RatherNotSayGender are not looked up in this method, and
        ' the pupil commit reads them from Parent as they stand.
        If Parent.MaleGender = Guid.Empty Then
            Dim gp As New GenderProxy
            Dim gm = Await gp.GenderLookupAsync("GenderDsc='Male'")
            If Not gm.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & gm.ErrorContext.Message)
                Return False
            End If
            If gm.ModelList.Count > 0 Then
                Parent.MaleGender = gm.ModelList(0).Gender
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender") & "Male")
                Return False
            End If
        End If

        If Parent.FemaleGender = Guid.Empty Then
            Dim gp As New GenderProxy
            Dim gm = Await gp.GenderLookupAsync("GenderDsc='Female'")
            If Not gm.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & gm.ErrorContext.Message)
                Return False
            End If

            If gm.ModelList.Count > 0 Then
                Parent.FemaleGender = gm.ModelList(0).Gender
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender") & "Female")
                Return False
            End If
        End If
        If Parent.UnknownGender = Guid.Empty Then
            Dim gp As New GenderProxy
            Dim gm = Await gp.GenderLookupAsync("GenderDsc='Unknown'")
            If Not gm.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & gm.ErrorContext.Message)
                Return False
            End If
            If gm.ModelList.Count > 0 Then
                Parent.UnknownGender = gm.ModelList(0).Gender
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender") & "Unknown")
                Return False
            End If
        End If


        ' The hire service type is the first type whose ServiceTypeCategory is 6. The empty filter
        ' fetches every type, and the choice is made in memory. Without such a type the row fails,
        ' because CommitAsync gives every hire Parent.HireServiceType.
        If Parent.HireServiceType = Guid.Empty Then
            Dim sp As New ServiceTypeProxy
            Dim rp = Await sp.ServiceTypeLookupAsync("")
            If Not rp.Success Then
                ErrorAction.Invoke(Message & rp.ErrorContext.Message)
                Return False
            End If

            Dim st = rp.ModelList.Where(Function(x) x.ServiceTypeCategory = 6).FirstOrDefault
            If Not st Is Nothing Then
                Parent.HireServiceType = st.ServiceType
            Else
                ErrorAction.Invoke(Message & "- " & XperiosLanguage.GetLanguageString("DefineHireSTError_Label", "You must first define a Hire Service Type before importing Hires"))
                Return False
            End If
        End If


        ' The outer Try turns any unexpected exception into an ErrorAction message and a False
        ' result.
        Try

            ' Each named list in Parent.LinkModels is created on first use and shared by every row
            ' of the import. Entries added here are saved later by CommitDependencyRecordsAsync
            ' under the same key.
            Dim ResourceCategories As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("ResourceCategory") Then
                ResourceCategories = Parent.LinkModels("ResourceCategory")
            Else
                ResourceCategories = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("ResourceCategory", ResourceCategories)
            End If

            Dim ResourceGroups As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("ResourceGroup") Then
                ResourceGroups = Parent.LinkModels("ResourceGroup")
            Else
                ResourceGroups = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("ResourceGroup", ResourceGroups)
            End If

            Dim ResourceTypes As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("ResourceType") Then
                ResourceTypes = Parent.LinkModels("ResourceType")
            Else
                ResourceTypes = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("ResourceType", ResourceTypes)
            End If

            Dim ActivityRates As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("ActivityRate") Then
                ActivityRates = Parent.LinkModels("ActivityRate")
            Else
                ActivityRates = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("ActivityRate", ActivityRates)
            End If

            Dim Remissions As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Remission") Then
                Remissions = Parent.LinkModels("Remission")
            Else
                Remissions = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Remission", Remissions)
            End If

            Dim Pupils As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Pupil") Then
                Pupils = Parent.LinkModels("Pupil")
            Else
                Pupils = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Pupil", Pupils)
            End If

            Dim Parents As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Parent") Then
                Parents = Parent.LinkModels("Parent")
            Else
                Parents = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Parent", Parents)
            End If

            Dim Debtors As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Debtor") Then
                Debtors = Parent.LinkModels("Debtor")
            Else
                Debtors = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Debtor", Debtors)
            End If

            Dim Bookers As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Booker") Then
                Bookers = Parent.LinkModels("Booker")
            Else
                Bookers = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Booker", Bookers)
            End If

            Dim Relationships As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("RelationshipType") Then
                Relationships = Parent.LinkModels("RelationshipType")
            Else
                Relationships = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("RelationshipType", Relationships)
            End If

            Dim Packages As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Package") Then
                Packages = Parent.LinkModels("Package")
            Else
                Packages = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Package", Packages)
            End If

            Dim Invoices As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Invoice") Then
                Invoices = Parent.LinkModels("Invoice")
            Else
                Invoices = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Invoice", Invoices)
            End If


            Me.ResourceID = Guid.NewGuid

            'Charge
            '=======================

            If Me.ChargeName <> "" Then

                ' The queued list is searched before the database so that several rows naming a
                ' charge that is not yet saved all reuse the one GUID created for the first of
                ' them. Matching is plain string equality, which is case-sensitive under the
                ' default Option Compare Binary.
                Dim Match = ActivityRates.Where(Function(x) DirectCast(x, ImportActivityRate).ActivityRateDsc = Me.ChargeName).FirstOrDefault

                If Not Match Is Nothing Then
                    Me.ActivityRate = DirectCast(Match, ImportActivityRate).ActivityRate
                Else
                    Dim cls As New ActivityRateProxy
                    Dim rp = Await cls.ActivityRateLookupAsync($"ActivityRateDsc='{Replace(Me.ChargeName, "'", "''")}'")
                    If Not rp.Success Then
                        ErrorAction.Invoke("Cross Ref failed " & rp.ErrorContext.Message)
                        Return False
                    End If
                    If rp.ModelList.Count > 0 Then
                        Me.ActivityRate = rp.ModelList(0).ActivityRate
                    End If
                End If


                ' Guid.Empty here means neither the queued list nor the database knew the name.
                ' For example, if rows 1 and 2 both name a new charge, row 1 creates and queues
                ' it, and row 2 then finds it in the list search above.
                If Me.ActivityRate = Guid.Empty Then
                    Me.ActivityRate = Guid.NewGuid
                    Dim NewActivityRate As New ImportActivityRate With {.ActivityRate = Me.ActivityRate, .ActivityRateDsc = Me.ChargeName}
                    ActivityRates.Add(NewActivityRate)
                End If
            End If

            'Resource Group and Category
            '===========================
            Dim res1 = ResourceGroups.Where(Function(x) DirectCast(x, ImportResourceGroup).ResourceGroupDsc = Me.InstrumentGroup).FirstOrDefault

            ' A matched group supplies both the group and its category, so for a group that
            ' already exists the row's InstrumentCategory text is not consulted unless that group
            ' has no category.
            If Not res1 Is Nothing Then
                Me.ResourceGroup = DirectCast(res1, ImportResourceGroup).ResourceGroup
                Me.ResourceCategory = DirectCast(res1, ImportResourceGroup).ResourceCategory
            Else
                Dim cls As New ResourceGroupProxy
                Dim rp = Await cls.ResourceGroupLookupAsync($"ResourceGroupDsc='{Replace(Me.InstrumentGroup, "'", "''")}'")
                If Not rp.Success Then
                    ErrorAction.Invoke(Message & rp.ErrorContext.Message)
                    Return False
                End If
                If rp.ModelList.Count > 0 Then
                    Me.ResourceGroup = rp.ModelList(0).ResourceGroup
                    Me.ResourceCategory = rp.ModelList(0).ResourceCategory
                End If
            End If

            ' Reached for groups that are not yet known, and for found groups whose category is
            ' Guid.Empty.
            If Me.ResourceCategory = Guid.Empty Then
                Dim res2 = ResourceCategories.Where(Function(x) DirectCast(x, ImportResourceCategory).ResourceCategoryDsc = Me.InstrumentCategory).FirstOrDefault
                If Not res2 Is Nothing Then
                    Me.ResourceCategory = DirectCast(res2, ImportResourceCategory).ResourceCategory
                Else
                    Dim cls As New ResourceCategoryProxy
                    Dim rp = Await cls.ResourceCategoryLookupAsync($"ResourceCategoryDsc='{Replace(Me.InstrumentCategory, "'", "''")}'")
                    If Not rp.Success Then
                        ErrorAction.Invoke(Message & rp.ErrorContext.Message)
                        Return False
                    End If
                    If rp.ModelList.Count > 0 Then
                        Me.ResourceCategory = rp.ModelList(0).ResourceCategory
                    End If
                End If
            End If

            ' The category must be non-empty before a new group is built below, because the group
            ' stores it.
            If Me.ResourceCategory = Guid.Empty Then
                Me.ResourceCategory = Guid.NewGuid
                Dim NewResourceCategory As New ImportResourceCategory With {.ResourceCategory = Me.ResourceCategory, .ResourceCategoryDsc = Me.InstrumentCategory}
                ResourceCategories.Add(NewResourceCategory)
            End If

            ' A new group takes its ledger code and VAT code from the Parent view model, not from
            ' the row.
            If Me.ResourceGroup = Guid.Empty Then
                Me.ResourceGroup = Guid.NewGuid
                ' A new group stores ActivityRate and ResourceCategory from the steps above, so
                ' the charge and category must be resolved before this point. With no ChargeName,
                ' the group's ActivityRate is Guid.Empty and the group is saved without a charge.
                Dim NewResourceGroup As New ImportResourceGroup With {.ResourceGroup = Me.ResourceGroup, .LedgerCode = Parent.LedgerCode,
                                                                      .ActivityRate = Me.ActivityRate, .ResourceCategory = Me.ResourceCategory,
                                                                      .ResourceGroupDsc = Me.InstrumentGroup, .VATCode = Parent.VatCode}
                ResourceGroups.Add(NewResourceGroup)
            End If

            'Resource Type
            If Me.InstrumentType <> "" Then

                ' The stored type description always starts with the group name. For example,
                ' group Violin with type 3/4 becomes Violin 3/4, while a type already starting
                ' with Violin is kept as it is.
                Dim InstrumentType = Me.InstrumentType
                If Not InstrumentType.StartsWith(Me.InstrumentGroup) Then
                    InstrumentType = Me.InstrumentGroup & " " & InstrumentType
                End If

                ' The queued list is matched on description alone, but the database query also
                ' filters on ResourceGroup, so an existing type under another group is not reused
                ' from the database.
                Dim rt = ResourceTypes.Where(Function(x) DirectCast(x, ImportResourceType).ResourceTypeDsc = InstrumentType).FirstOrDefault
                If Not rt Is Nothing Then
                    Me.ResourceType = DirectCast(rt, ImportResourceType).ResourceType
                Else

                    Dim cls As New ResourceTypeProxy
                    Dim rp = Await cls.ResourceTypeLookupAsync($"ResourceTypeDsc='{Replace(InstrumentType, "'", "''")}' and ResourceGroup='{Me.ResourceGroup.ToString}'")
                    If Not rp.Success Then
                        ErrorAction.Invoke(Message & rp.ErrorContext.Message)
                        Return False
                    End If
                    If rp.ModelList.Count > 0 Then
                        Me.ResourceType = rp.ModelList(0).ResourceType
                    End If
                End If


                If Me.ResourceType = Guid.Empty Then
                    Me.ResourceType = Guid.NewGuid
                    Dim NewResourceType As New ImportResourceType With {.ResourceType = Me.ResourceType, .ResourceGroup = Me.ResourceGroup, .ResourceTypeDsc = InstrumentType}
                    ResourceTypes.Add(NewResourceType)
                End If
            End If

            'Remission
            If Me.RemissionName <> "" Then

                ' Remissions follow the same queued-list, database, then new-GUID order as
                ' charges.
                Dim rm = Remissions.Where(Function(x) DirectCast(x, ImportRemission).RemissionDsc = Me.RemissionName).FirstOrDefault
                If Not rm Is Nothing Then
                    Me.Remission = DirectCast(rm, ImportRemission).Remission
                Else
                    Dim rp = Await New RemissionProxy().RemissionLookupAsync($"RemissionDsc='{Replace(Me.RemissionName, "'", "''")}'")
                    If Not rp.Success Then
                        ErrorAction.Invoke(Message & rp.ErrorContext.Message)
                        Return False
                    End If
                    If rp.ModelList.Count > 0 Then
                        Me.Remission = rp.ModelList(0).Remission
                    End If
                End If

                If Me.Remission = Guid.Empty Then
                    Me.Remission = Guid.NewGuid
                    Dim NewRemission As New ImportRemission With {.Remission = Me.Remission, .RemissionDsc = Me.RemissionName}
                    Remissions.Add(NewRemission)
                End If

            End If

            '==========================
            'Pupil

            Try

                If Me.Status = "P" Then

                    ' There is no blank check here, so an empty Relationship is looked up and, if
                    ' unmatched, queued as a type with an empty description.
                    Dim rm = Relationships.Where(Function(x) DirectCast(x, ImportRelationshipType).RelationshipTypeDsc = Me.Relationship).FirstOrDefault

                    If Not rm Is Nothing Then
                        Me.RelationshipType = DirectCast(rm, ImportRelationshipType).RelationshipType
                    Else

                        Dim cls As New RelationshipTypeProxy
                        Dim rt = Await cls.RelationshipTypeLookupAsync($"RelationshipTypeDsc='{Replace(Me.Relationship, "'", "''")}'")
                        If Not rt.Success Then
                            ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedRelationship_Label", "Cross Ref failed on Relationship lookup") & " " & rt.ErrorContext.Message)
                            Return False
                        End If
                        If rt.ModelList.Count > 0 Then
                            Me.RelationshipType = rt.ModelList(0).RelationshipType
                        End If
                    End If

                    If Me.RelationshipType = Guid.Empty Then
                        Me.RelationshipType = Guid.NewGuid
                        Dim NewRelationShipType As New ImportRelationshipType With {.RelationshipType = Me.RelationshipType, .RelationshipTypeDsc = Me.Relationship}
                        Relationships.Add(NewRelationShipType)
                    End If

                    Dim tt = Parents.Where(Function(x) DirectCast(x, ImportParent).FindMatch(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)).FirstOrDefault

                    If Not tt Is Nothing Then
                        Me.ParentID = DirectCast(tt, ImportParent).ParentID
                    Else

                        Dim cp = Await New ContactProxy().SelectLookupMatchingIndividualAsync(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, ContactModel.ContactCategoryEnum.Parent,
                                                                                              Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)
                        If Not cp.Success Then
                            ErrorAction.Invoke(Message & cp.ErrorContext.Message)
                            Return False
                        End If
                        If cp.ObjectList.Count > 0 Then
                            ' The proxy returns matching contact IDs in ObjectList, and the first
                            ' one is taken.
                            Me.ParentID = cp.ObjectList(0)
                        End If
                    End If


                    ' A new parent keeps the row's relationship and full address. Its ID is also
                    ' reused as the ID of the debtor and booker queued below.
                    If Me.ParentID = Guid.Empty Then
                        Me.ParentID = Guid.NewGuid
                        Dim NewParent As New ImportParent With {.ParentID = Me.ParentID, .Relationship = Me.Relationship, .Title = Me.ParentTitle, .FirstName = Me.ParentFirstName, .LastName = Me.ParentLastName,
                            .PrivateEmail = Me.PrivateEmail, .AddressLine1 = Me.AddressLine1, .AddressLine2 = Me.AddressLine2, .Town = Me.Town, .County = Me.County, .PostCode = Me.PostCode, .LandLine = Me.LandLine, .Mobile = Me.Mobile}
                        Parents.Add(NewParent)
                    End If

                End If

            Catch ex As Exception
                ' Failures inside this block are labelled as parent errors, so the message shows
                ' which step broke.
                ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtParent_Label", "at Parent") & " " & ex.Message)
                Return False
            End Try

            Try
                If Me.Status = "P" Then

                    'Debtor
                    Dim td = Debtors.Where(Function(x) DirectCast(x, ImportDebtor).Debtor = Me.ParentID).FirstOrDefault
                    ' The debtor is looked up by ParentID, so a parent's contact ID doubles as its
                    ' debtor ID. Later rows for the same parent find the queued debtor first and
                    ' keep its account number.
                    Dim DebtorID As Guid = Guid.Empty
                    If Not td Is Nothing Then
                        DebtorID = DirectCast(td, ImportDebtor).Debtor
                    Else
                        Dim cls As New DebtorProxy
                        Dim ss = Await cls.DebtorLookupByDebtorAsync(Me.ParentID)
                        If Not ss.Success Then
                            ErrorAction.Invoke("Cross Ref failed " & ss.ErrorContext.Message)
                            Return False
                        End If
                        If ss.ModelList.Count > 0 Then
                            DebtorID = ss.ModelList(0).Debtor
                        End If
                    End If
                    ' With no debtor on file or queued, the ParentID itself becomes the debtor ID
                    ' and a debtor carrying the row's AccountNo is queued.
                    If DebtorID = Guid.Empty Then
                        DebtorID = Me.ParentID
                        Dim NewDebtor As New ImportDebtor With {.Debtor = DebtorID, .AccountNo = Me.AccountNo}
                        Debtors.Add(NewDebtor)
                    End If

                    'Booker
                    Dim tb = Bookers.Where(Function(x) DirectCast(x, ImportBooker).Booker = Me.ParentID).FirstOrDefault
                    ' Bookers follow the same pattern as debtors, keyed on ParentID and queued
                    ' with no other data.
                    Dim BookerID As Guid = Guid.Empty
                    If Not tb Is Nothing Then
                        BookerID = DirectCast(tb, ImportBooker).Booker
                    Else
                        Dim cls As New BookerProxy
                        Dim ss = Await cls.BookerLookupByBookerAsync(Me.ParentID)
                        If Not ss.Success Then
                            ErrorAction.Invoke("Cross Ref failed at booker" & ss.ErrorContext.Message)
                            Return False
                        End If
                        If ss.ModelList.Count > 0 Then
                            BookerID = ss.ModelList(0).Booker
                        End If
                    End If
                    If BookerID = Guid.Empty Then
                        BookerID = Me.ParentID
                        Dim NewBooker As New ImportBooker With {.Booker = Me.ParentID}
                        Bookers.Add(NewBooker)
                    End If
                End If
            Catch ex As Exception
                ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtDebtor_Label", "at Debtor") & " " & ex.Message)
                Return False
            End Try


            Try
                If Me.Status = "P" Then
                    ' A PupilNo of 0 switches the match to UPID. The import rules place the two
                    ' columns in MandatoryGroupNo 2.
                    If Me.PupilNo <> 0 Then
                        Dim pp = Pupils.Where(Function(x) DirectCast(x, ImportPupil).PupilNo = Me.PupilNo).FirstOrDefault
                        If Not pp Is Nothing Then
                            Me.PupilID = DirectCast(pp, ImportPupil).PupilID
                        Else
                            Dim cls As New PupilProxy
                            Dim pl = Await cls.PupilLookupByPupilNoAsync(Me.PupilNo)
                            If Not pl.Success Then
                                ErrorAction.Invoke(Message & pl.ErrorContext.Message)
                                Return False
                            End If
                            If pl.ModelList.Count > 0 Then
                                Me.PupilID = pl.ModelList(0).PupilID
                            End If
                        End If
                    Else

                        Dim pp = Pupils.Where(Function(x) DirectCast(x, ImportPupil).UPID = Me.UPID).FirstOrDefault
                        If Not pp Is Nothing Then
                            Me.PupilID = DirectCast(pp, ImportPupil).PupilID
                        Else
                            Dim cls As New PupilProxy
                            Dim pl = Await cls.PupilLookupAsync($"UPID='{Replace(Me.UPID, "'", "''")}'")
                            If Not pl.Success Then
                                ErrorAction.Invoke(Message & pl.ErrorContext.Message)
                                Return False
                            End If
                            If pl.ModelList.Count > 0 Then
                                Me.PupilID = pl.ModelList(0).PupilID
                            End If
                        End If
                    End If

                    ' A new pupil carries every pupil column plus the parent, relationship and
                    ' school IDs resolved above, because CommitDependencyRecordsAsync builds the
                    ' pupil only from this queued record.
                    If Me.PupilID = Guid.Empty Then
                        Me.PupilID = Guid.NewGuid
                        Dim NewPupil As New ImportPupil With {.PupilID = Me.PupilID, .PupilNo = Me.PupilNo, .FirstName = Me.FirstName, .LastName = Me.LastName,
                            .Gender = Me.Gender, .FSM = Me.FSM, .SEND = Me.SEN, .Adult = Me.Adult, .Mature = Me.Mature, .DOB = Me.DOB, .DietaryNeeds = Me.DietaryNeeds, .MedicalNotes = Me.MedicalNotes,
                            .SchoolDFENumber = Me.SchoolDFENumber, .PupilSchoolID = Me.PupilSchoolID,
                            .ParentID = Me.ParentID, .RelationshipType = Me.RelationshipType, .UPID = Me.UPID}
                        Pupils.Add(NewPupil)
                    End If
                End If

            Catch ex As Exception
                ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtPupil_Label", "at Pupil") & " " & ex.Message)
                Return False
            End Try

            'Billing
            If Me.Status = "P" Then
                ' Each P row that has not been through here queues one invoice headed Annual Fees
                ' against the parent as debtor. It uses the academic year of the Parent view model
                ' and is dated at that year's configured start.
                Try

                    'Invoice
                    If Me.InvoiceTransID = Guid.Empty Then
                        ' InvoiceType 1 and Status N are fixed values that the commit copies
                        ' unchanged into the invoice model.
                        Me.InvoiceTransID = Guid.NewGuid
                        Dim NewInvoice As New ImportInvoice With {.TransID = Me.InvoiceTransID, .InvoiceHeading = "Annual Fees", .AcademicYear = Parent.AcademicYearViewModel.AcademicYear,
            .Debtor = Me.ParentID, .InvoiceType = 1, .Status = "N", .TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth)}
                        Invoices.Add(NewInvoice)
                    End If

                Catch ex As Exception
                    ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtPupilInvoice_Label", "at Pupil Invoice") & " " & ex.Message)
                    Return False
                End Try

            End If

            ' Reaching here means every needed ID is set on the row and every new linked record is
            ' queued.
            Return True
        Catch ex As Exception
            ErrorAction.Invoke(Message & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Saves the records CrossRefAsync queued in Parent.LinkModels one kind at a time, in the order
    ''' the comment below gives, and returns False at the first failed save. Keys that were never
    ''' created are skipped. Each section reports progress with a first call carrying the item count
    ''' and a label, then one call with 0 and -1 per item. Resource types and invoices go in batches
    ''' of 100 through CreateSubLists, and everything else is saved one record per call.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)

        Dim Message As String = XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " "

        ' Records are written in dependency order. Categories and charges go before the groups
        ' that carry their IDs, and groups before types. Parent contacts go before the debtors,
        ' bookers and pupils that reuse or point at their IDs, and debtors go before invoices.
        Dim ResourceCategories As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ResourceCategory") Then
            ResourceCategories = Parent.LinkModels("ResourceCategory")
            Using pp As New ResourceCategoryProxy
                ProgressAction.Invoke(ResourceCategories.Count, 0, "Resource Category")
                For Each en As ImportResourceCategory In ResourceCategories
                    ProgressAction.Invoke(0, -1, "")
                    ' Every imported category is saved with ResourceCategoryType I.
                    Dim item As New ResourceCategoryModel With {.ResourceCategory = en.ResourceCategory, .ResourceCategoryDsc = en.ResourceCategoryDsc, .ResourceCategoryType = "I"}
                    Dim l = Await pp.UpdateResourceCategoryModelAsync(item)
                    If Not l.Success Then
                        ErrorAction.Invoke(Message & l.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Dim ActivityRates As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            ActivityRates = Parent.LinkModels("ActivityRate")
            Using pp As New ActivityRateProxy
                ProgressAction.Invoke(ActivityRates.Count, 0, "Charges")
                For Each en As ImportActivityRate In ActivityRates
                    ProgressAction.Invoke(0, -1, "")
                    ' Imported charges are created with charge basis P and type H.
                    Dim item As New ActivityRateModel With {.ActivityRate = en.ActivityRate, .ActivityRateDsc = en.ActivityRateDsc, .ActivityRateChargeBasis = "P", .ActivityRateType = "H"}
                    Dim l = Await pp.UpdateActivityRateModelAsync(item)
                    If Not l.Success Then
                        ErrorAction.Invoke(Message & l.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Dim ResourceGroups As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ResourceGroup") Then
            ResourceGroups = Parent.LinkModels("ResourceGroup")
            Using pp As New ResourceGroupProxy
                ProgressAction.Invoke(ResourceGroups.Count, 0, "Resource Group")
                For Each en As ImportResourceGroup In ResourceGroups
                    ProgressAction.Invoke(0, -1, "")
                    ' Ledger and VAT codes are taken from Parent again at commit. The charge is
                    ' set only when one was resolved, so a group queued without a ChargeName
                    ' leaves ActivityRate unset.
                    Dim item As New ResourceGroupModel With {.ResourceGroup = en.ResourceGroup, .ResourceCategory = en.ResourceCategory, .ResourceGroupDsc = en.ResourceGroupDsc, .LedgerCode = Parent.LedgerCode, .VATCode = Parent.VatCode}
                    If en.ActivityRate <> Guid.Empty Then item.ActivityRate = en.ActivityRate
                    Dim l = Await pp.UpdateResourceGroupModelAsync(item)
                    If Not l.Success Then
                        ErrorAction.Invoke(Message & l.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Dim ResourceTypes As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("ResourceType") Then
            ResourceTypes = Parent.LinkModels("ResourceType")
            Using pp As New ResourceTypeProxy
                ProgressAction.Invoke(ResourceTypes.Count, 0, "Resource Type")
                ' Types are saved 100 at a time. The progress total is the full count, and each
                ' item still ticks once.
                Dim ss = CreateSubLists(ResourceTypes, 100)
                For Each ItemList In ss
                    Dim sList As New List(Of ResourceTypeModel)
                    For Each en As ImportResourceType In ItemList
                        ProgressAction.Invoke(0, -1, "")
                        Dim item As New ResourceTypeModel With {.ResourceType = en.ResourceType, .ResourceGroup = en.ResourceGroup, .ResourceTypeDsc = en.ResourceTypeDsc}
                        sList.Add(item)
                    Next
                    Dim l = Await pp.UpdateResourceTypeModelListAsync(sList)
                    If Not l.Success Then
                        ErrorAction.Invoke(Message & l.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Dim Remissions As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Remission") Then
            Remissions = Parent.LinkModels("Remission")
            Using pp As New RemissionProxy
                ProgressAction.Invoke(Remissions.Count, 0, "Remissions")
                For Each en As ImportRemission In Remissions
                    ProgressAction.Invoke(0, -1, "")
                    ' New remissions start at value 0 with type P.
                    Dim item As New RemissionModel With {.Remission = en.Remission, .RemissionDsc = en.RemissionDsc, .RemissionValue = 0, .RemissionType = "P"}
                    Dim l = Await pp.UpdateRemissionModelAsync(item)
                    If Not l.Success Then
                        ErrorAction.Invoke(Message & l.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Dim RelationshipTypes As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            RelationshipTypes = Parent.LinkModels("RelationshipType")
            Using pp As New RelationshipTypeProxy
                ProgressAction.Invoke(RelationshipTypes.Count, 0, "RelationshipTypes")
                For Each en As ImportRelationshipType In RelationshipTypes
                    ProgressAction.Invoke(0, -1, "")
                    ' Every imported relationship type is flagged ParentGuardianCarer.
                    Dim item As New RelationshipTypeModel With {.RelationshipType = en.RelationshipType, .RelationshipTypeDsc = en.RelationshipTypeDsc, .ParentGuardianCarer = True}
                    Dim l = Await pp.UpdateRelationshipTypeModelAsync(item)
                    If Not l.Success Then
                        ErrorAction.Invoke(Message & l.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Try
            Dim Parents As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Parent") Then
                Parents = Parent.LinkModels("Parent")
                Using pp As New ContactProxy
                    ProgressAction.Invoke(Parents.Count, 0, "Contacts")
                    For Each en As ImportParent In Parents
                        ProgressAction.Invoke(0, -1, "")
                        ' Parents are saved as individual contacts whose ContactID is the
                        ' ParentID, the same ID that the debtor and booker records reuse.
                        Dim item As New ContactModel With {.ContactID = en.ParentID, .Individual = True, .Title = en.Title, .FirstName = en.FirstName,
                            .LastName = en.LastName, .Email = en.PrivateEmail, .AddressLine1 = en.AddressLine1, .AddressLine2 = en.AddressLine2,
                            .Town = en.Town, .County = en.County, .PostCode = en.PostCode, .LandLine1 = en.LandLine, .Mobile1 = en.Mobile}
                        Dim l = Await pp.UpdateContactModelAsync(item)
                        If Not l.Success Then
                            ErrorAction.Invoke(Message & l.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtParent_Label", "at Parent") & " " & ex.Message)
            Return False
        End Try


        Try
            Dim Debtors As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Debtor") Then
                Debtors = Parent.LinkModels("Debtor")
                Using pp As New DebtorProxy, cp As New BookerProxy, zp As New ContactProxy
                    ProgressAction.Invoke(Debtors.Count, 0, "Debtors")
                    For Each en As ImportDebtor In Debtors
                        ProgressAction.Invoke(0, -1, "")
                        ' Debtors carry only their ID and AccountNo. The ID is the parent contact
                        ' written in the step above.
                        Dim item As New DebtorModel With {.Debtor = en.Debtor, .AccountNo = en.AccountNo}
                        Dim ld = Await pp.UpdateDebtorModelAsync(item)
                        If Not ld.Success Then
                            ErrorAction.Invoke(Message & ld.ErrorContext.Message)
                            Return False
                        End If
                    Next

                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtDebtor_Label", "At Debtor") & " " & ex.Message)
            Return False
        End Try

        Try
            Dim Bookers As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Booker") Then
                Bookers = Parent.LinkModels("Booker")

                Using cc As New BookerProxy, zp As New ContactProxy
                    ProgressAction.Invoke(Bookers.Count, 0, "Bookers")
                    For Each en As ImportBooker In Bookers
                        ProgressAction.Invoke(0, -1, "")
                        Dim item2 As New BookerModel With {.Booker = en.Booker}
                        Dim lb = Await cc.UpdateBookerModelAsync(item2)
                        If Not lb.Success Then
                            ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtBooker_Label", "at Booker") & " " & lb.ErrorContext.Message)
                            Return False
                        End If
                    Next

                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtBooker_Label", "at Booker") & " " & ex.Message)
            Return False
        End Try

        Try
            Dim Pupils As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Pupil") Then
                Pupils = Parent.LinkModels("Pupil")

                Using pp As New PupilProxy, pz As New PupilSchoolProxy, zp As New ContactProxy
                    ProgressAction.Invoke(Pupils.Count, 0, "Pupils")
                    For Each en As ImportPupil In Pupils
                        ProgressAction.Invoke(0, -1, "")

                        ' Each pupil first gets a contact record under its PupilID, holding only
                        ' the names and an empty title. The pupil record below is saved under that
                        ' same ID.
                        Dim cp = zp.UpdateContactModelAsync(New ContactModel With {.ContactID = en.PupilID, .Individual = True, .Title = "",
                    .FirstName = en.FirstName, .LastName = en.LastName})
                        Dim cr = Await cp
                        If Not cr.Success Then
                            ErrorAction.Invoke(Message & cr.ErrorContext.Message)
                            Return False
                        End If

                        Dim item As New PupilModel With {.PupilID = en.PupilID, .Adult = en.Adult, .PupilNo = en.PupilNo, .SEND = en.SEND, .DOB = en.DOB,
                    .DietaryNeeds = en.DietaryNeeds, .MedicalNotes = en.MedicalNotes, .FSM = en.FSM, .MatureStudent = en.Mature}
                        ' ContactModel on the pupil is set to Nothing, so the pupil save carries
                        ' no nested contact. The contact was written separately just above.
                        DirectCast(item, ContactBaseModel).ContactModel = Nothing
                        item.UPID = en.UPID
                        ' Only pupils with a resolved parent get Contact1, linked with the row's
                        ' relationship type.
                        If en.ParentID <> Guid.Empty Then
                            item.Contact1ID = en.ParentID
                            item.Contact1RelationshipType = en.RelationshipType
                        End If

                        ' Gender letters map to IDs cached on Parent. Any other letter leaves
                        ' Gender unset, though the import rule for P rows limits the column to
                        ' these five.
                        Select Case en.Gender
                            Case "M"
                                item.Gender = Parent.MaleGender
                            Case "F"
                                item.Gender = Parent.FemaleGender
                            Case "T"
                                item.Gender = Parent.Transgender
                            Case "R"
                                item.Gender = Parent.RatherNotSayGender
                            Case "U"
                                item.Gender = Parent.UnknownGender
                        End Select

                        Dim r = Await pp.UpdatePupilModelAsync(item)
                        If Not r.Success Then
                            ErrorAction.Invoke(Message & r.ErrorContext.Message)
                            Return False
                        End If
                        ' A school link is written only when ValidateAsync resolved
                        ' SchoolDFENumber. Its StartDate is the commit day, not a date from the
                        ' file.
                        If en.PupilSchoolID <> Guid.Empty Then
                            Dim PS As New PupilSchoolModel With {.StartDate = Date.Now.Date, .PupilID = en.PupilID, .SchoolID = en.PupilSchoolID}
                            Dim s = Await pz.UpdatePupilSchoolModelAsync(PS)
                            If Not s.Success Then
                                ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtPupilSchool_Label", "at Pupil School") & " " & s.ErrorContext.Message)
                                Return False
                            End If
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke(Message & XperiosLanguage.GetLanguageString("AtPupil_Label", "At Pupil") & " " & ex.Message)
            Return False
        End Try


        Dim Invoices As List(Of IImportLinkedList) = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            Invoices = Parent.LinkModels("Invoice")
            Using rp As New DLInvoiceProxy
                ' The invoice total is reported once, before the first batch. CreateSubLists
                ' always returns at least one list, so ss(0) exists even when there are no
                ' invoices.
                Dim ss = CreateSubLists(Invoices, 100)
                For Each ItemList In ss
                    Dim sList As New List(Of DLInvoiceModel)
                    If ItemList Is ss(0) Then ProgressAction.Invoke(Invoices.Count, 0, "Invoices")
                    For Each en As ImportInvoice In ItemList
                        ProgressAction.Invoke(0, -1, "")
                        ' Invoice fields are copied as queued, so the debtor is the parent's ID.
                        Dim item As New DLInvoiceModel With {.TransID = en.TransID, .TransDate = en.TransDate, .Debtor = en.Debtor, .Status = en.Status, .InvoiceHeading = en.InvoiceHeading,
                            .AcademicYear = en.AcademicYear, .InvoiceType = en.InvoiceType}
                        sList.Add(item)
                    Next
                    Dim l = Await rp.UpdateDLInvoiceModelListAsync(sList)
                    If Not l.Success Then
                        ErrorAction.Invoke(Message & l.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Return True
    End Function


    ''' <summary>
    ''' Saves this row's resource and, when its status maps to ResourceStatus 3, a hire of that
    ''' resource plus the assignment linking the two. It reads ResourceGroup, ResourceType,
    ''' ActivityRate, PupilID, ParentID and SchoolID as ValidateAsync and CrossRefAsync set them. It
    ''' also relies on CommitDependencyRecordsAsync having written the records those IDs point to.
    ''' Each failed save ends the method with False, and records saved before that point are not
    ''' undone here.
    ''' </summary>
    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        ' A fresh GUID is used for the saved resource, and the assignment further down reuses the
        ' same value.
        Dim ResourceID = Guid.NewGuid

        Dim im As New ResourceModel
        im.ResourceID = ResourceID
        im.RefID = Me.RefID
        im.ResourceDsc = Me.SerialNo
        im.Make = Me.Make
        im.Model = Me.Model
        im.CurrentValue = Me.Value
        ' Quantity is fixed at 1 on the resource, and the hire below also takes 1.
        im.ResourceStatus = 0
        im.ResourceGroup = Me.ResourceGroup
        im.Quantity = 1
        im.Supplier = Me.Supplier
        im.DateLastStockTake = Me.DateOfLastStockCheck
        im.LocationSection = Me.LocationSection

        ' P and S rows both get status 3, and every other status gets 0. The value 3 is what
        ' triggers the hire below.
        Select Case Me.Status
            Case "P"
                im.ResourceStatus = 3
            Case "S"
                im.ResourceStatus = 3
            Case Else
                im.ResourceStatus = 0
        End Select
        ' A blank InstrumentType leaves ResourceType unset on the model.
        If Me.ResourceType <> Guid.Empty Then
            im.ResourceType = Me.ResourceType
        End If
        Using rp As New ResourceProxy

            Dim l = Await rp.UpdateResourceModelAsync(im)
            If Not l.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailedResource_Label", "Commit failed creating Resource") & " " &
                   l.ErrorContext.Message)
                Return False
            End If

        End Using

        If im.ResourceStatus >= 3 Then

            Dim AcademicYear As New Guid

            Using ap As New AcademicYearProxy
                ' The academic year number is the calendar year of FromDate, less one when its
                ' month falls before the configured start month. With start month 9, a FromDate in
                ' month 3 of year Y gives Y - 1, and one in month 10 gives Y. FromDate.Value
                ' throws when FromDate is empty.
                Dim ay As Integer = Me.FromDate.Value.Year
                If Me.FromDate.Value.Month < XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth Then
                    ay -= 1
                End If
                Dim r = Await ap.AcademicYearLookupByAcademicYearNoAsync(ay)
                ' A failed lookup and a missing year give the same message, without the proxy's
                ' error text.
                If Not r.Success OrElse r.ModelList.Count = 0 Then
                    ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailedResource_Label", "Commit failed creating Resource") & " " &
                                       "Can't get Academic Year")
                    Return False
                End If
                AcademicYear = r.ModelList(0).AcademicYear
            End Using

            Dim HireID = Guid.NewGuid

            ' The application, offer, acceptance and start dates all equal FromDate, and the hire
            ' is created with status A.
            Dim hm As New HireModel With {.HireID = HireID,
                                          .ServiceType = Parent.HireServiceType, .ApplicationDateTime = Me.FromDate, .OfferDate = Me.FromDate,
                .AcceptedDate = Me.FromDate, .StartDate = Me.FromDate, .ResourceGroup = Me.ResourceGroup, .Quantity = 1, .Status = "A",
                .AcademicYear = AcademicYear, .VATCode = Parent.VatCode}

            Select Case Me.Status
                Case "P"
                    hm.PupilID = Me.PupilID
                    hm.Booker = Me.ParentID
                    hm.Debtor = Me.ParentID
                Case "S"
                    hm.Debtor = Me.SchoolID
                    hm.Booker = Nothing
                    hm.PupilID = Nothing
            End Select

            ' The hire carries the charge only when ChargeName resolved one.
            If Me.ActivityRate <> Guid.Empty Then
                hm.ActivityRate = Me.ActivityRate
            End If

            Using hp As New HireProxy

                Dim h = Await hp.UpdateHireModelAsync(hm)
                If Not h.Success Then
                    ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailedResourceHire_Label", "Commit failed creating Resource Hire") & " " &
                   h.ErrorContext.Message)
                    Return False
                End If

            End Using

            Dim RAID = Guid.NewGuid
            ' The assignment ties the new hire to the resource saved above, with DateProvided
            ' taken from FromDate.
            Dim ra As New ResourceAssignmentModel With {.ResourceAssignment = RAID, .HireID = HireID, .ResourceID = ResourceID, .DateProvided = Me.FromDate}

            Using rs As New ResourceAssignmentProxy

                Dim rp = Await rs.UpdateResourceAssignmentModelAsync(ra)
                If Not rp.Success Then
                    ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailedResourceHireAssignment_Label", "Commit failed creating Resource Hire Assignment") & " " &
                   rp.ErrorContext.Message)
                    Return False
                End If

            End Using

        End If


        Return True

    End Function

End Class
