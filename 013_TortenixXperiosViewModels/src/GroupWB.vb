' Imports one spreadsheet row at a time and maps it to a pupil, a parent contact, an optional
' charge and a group membership. ValidateAsync resolves the row's school reference to a school ID.
' CrossRefAsync then matches each referenced record: first against lists shared by the whole
' session in Parent.LinkModels, then against the server. Anything not found gets a new GUID and is
' queued in those lists. CommitDependencyRecordsAsync writes the queued records once per session,
' in dependency order. CommitAsync then writes one group member per row using the IDs the earlier
' phases stored on the instance and on the session object.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Each instance holds one imported row. The session-level DataImportViewModel passed as Parent
''' carries cached lookup IDs and the shared LinkModels lists. Those lists are how rows processed
''' earlier reuse records that later rows also reference.
''' </summary>
Public Class GroupWB : Inherits ImportModelBase

#Region "Using Model ------------------------------------------------------------------------------"
    ''' <summary>
    ''' Rows are matched to pupils by this number, both in the session pupil list and through
    ''' PupilLookupByPupilNoAsync. Two rows with the same number therefore resolve to one pupil.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property PupilNo As Integer

    Public Property UPID As String

    <Import(Mandatory:=True)>
    Public Property FirstName As String

    <Import(Mandatory:=True)>
    Public Property LastName As String

    ''' <summary>
    ''' Pipe-separated list of accepted codes. At commit, M, F, T and R are mapped to the session's
    ''' cached gender IDs. Any other code, U included, leaves the pupil model's Gender as
    ''' constructed.
    ''' </summary>
    <Import(Mandatory:=True, MustBe:=True, MustBeValues:="M|F|T|R|U")>
    Public Property Gender As String

    ''' <summary>
    ''' Maps the Y and N input text onto the Boolean property. The same mapping is used for Adult
    ''' and Mature.
    ''' </summary>
    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property FSM As Boolean

    Public Property SEN As String

    <Import(Mandatory:=True, MapValues:="Y=True|N=False")>
    Public Property Adult As Boolean

    ''' <summary>
    ''' Optional, unlike Adult, but mapped the same way. The value is copied into a newly created
    ''' ImportPupil and not used elsewhere in this class.
    ''' </summary>
    <Import(Mandatory:=False, MapValues:="Y=True|N=False")>
    Public Property Mature As Boolean

    ''' <summary>
    ''' Nullable, so a blank date can pass through to the new ImportPupil and then to PupilModel.DOB
    ''' unchanged.
    ''' </summary>
    Public Property DOB As Date?

    Public Property DietaryNeeds As String

    Public Property MedicalNotes As String

    ''' <summary>
    ''' May hold a prefix and a slash. ValidateAsync looks the school up by the text after the first
    ''' slash, while error messages quote the full original value.
    ''' </summary>
    Public Property SchoolDFENumber As String

    ''' <summary>
    ''' Used only when a new debtor is queued for this row's parent. An existing debtor keeps its
    ''' account number.
    ''' </summary>
    Public Property AccountNo As String

    ''' <summary>
    ''' Relationship description. CrossRefAsync always resolves it to a RelationshipType ID, even
    ''' when blank, and stores it on the new parent and pupil.
    ''' </summary>
    Public Property Relationship As String

    Public Property ParentTitle As String

    <Import(Mandatory:=True)>
    Public Property ParentFirstName As String

    <Import(Mandatory:=True)>
    Public Property ParentLastName As String

    ''' <summary>
    ''' The five contact fields here share mandatory group number 1. Together with the title and
    ''' names they are what the parent is matched on in CrossRefAsync.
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

    ''' <summary>
    ''' Flagged as a telephone number for the import layer. It is also one of the parent-matching
    ''' fields.
    ''' </summary>
    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property LandLine As String

    <Import(TelNo:=True, MandatoryGroupNo:=1)>
    Public Property Mobile As String

    ''' <summary>
    ''' Match key for groups. CrossRefAsync may temporarily double any single quotes in this
    ''' property while building a server filter.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property GroupName As String

    ''' <summary>
    ''' Copied by CommitAsync into both the member's StartDate and ApplicationDateTime.
    ''' </summary>
    <Import(Mandatory:=True)>
    Public Property FromDate As Date?

    ''' <summary>
    ''' Passed through unchanged to GroupMemberModel.Part.
    ''' </summary>
    Public Property Part As String

    ''' <summary>
    ''' A non-blank charge name switches on three extra steps in CrossRefAsync: activity-rate
    ''' resolution, debtor resolution and invoice creation.
    ''' </summary>
    Public Property ChargeName As String

    ''' <summary>
    ''' Resolved like ChargeName, but it only produces a Remission ID. It does not trigger debtor or
    ''' invoice work.
    ''' </summary>
    Public Property RemissionName As String

    Public Property InvoicedThisYear As Decimal

    Public Property OutstandingBalance As Decimal
#End Region

#Region "Not Using Model -------------------------------------------------------------------------"
    ' Internal Column Definitions
    <Import(InternalColumn:=True)>
    Public Property ParentID As Guid

    ''' <summary>
    ''' Internal columns like this one are not read from the input here. CrossRefAsync or
    ''' ValidateAsync fills them with either existing server IDs or new GUIDs.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property PupilID As Guid

    <Import(InternalColumn:=True)>
    Public Property GroupID As Guid

    ''' <summary>
    ''' Despite the name, this holds the GUID of the activity rate matched or created from
    ''' ChargeName.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ActivityRate As Guid

    <Import(InternalColumn:=True)>
    Public Property Remission As Guid

    ''' <summary>
    ''' Set only by ValidateAsync when the school reference is found. CrossRefAsync copies it into a
    ''' new ImportPupil, so validation has to run before cross-referencing for the school to be
    ''' carried.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property PupilSchoolID As Guid

    <Import(InternalColumn:=True)>
    Public Property RelationshipType As Guid

    <Import(InternalColumn:=True)>
    Public Property [Package] As Guid

    ''' <summary>
    ''' Guid.Empty until CrossRefAsync queues an invoice for this row. The check on that value keeps
    ''' a repeated cross-reference of the same instance from queueing a second invoice.
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property InvoiceTransID As Guid
#End Region

    ''' <summary>
    ''' Splits List into consecutive chunks of Size items and appends one final chunk holding the
    ''' remainder. For 7 items and Size 3 the result is [0-2], [3-5], [6]. For 6 items and Size 3
    ''' the last chunk is empty. A Size of 0 throws DivideByZeroException at the Mod.
    ''' </summary>
    Private Function CreateSubLists(Of T)(List As List(Of T), Size As Integer) As List(Of List(Of T))
        Dim SubLists As New List(Of List(Of T))
        Dim ItemCount As Integer = List.Count
        ' The items that do not fill a whole chunk are counted up front, so the loop below stops
        ' exactly at the last full chunk.
        Dim Remainder As Integer = ItemCount Mod Size
        Dim Index As Integer = 0
        Dim LastList As List(Of T)

        Do While Index < ItemCount - Remainder
            Dim Chunk As New List(Of T)
            Chunk.AddRange(List.GetRange(Index, Size))
            SubLists.Add(Chunk)
            Index += Size
        Loop

        ' This final chunk is always added, even when Remainder is 0. Callers therefore always get
        ' at least one list, possibly an empty one.
        LastList = New List(Of T)
        LastList.AddRange(List.GetRange(Index, Remainder))
        SubLists.Add(LastList)

        Return SubLists
    End Function

    ''' <summary>
    ''' Validate the data at hand
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
        ' Validate Dependencies if required
        Dim SchoolDFE As String = Me.SchoolDFENumber
        ' In Visual Basic a Nothing string compares equal to "", so a missing or blank reference
        ' jumps straight to SkipDFE. PupilSchoolID is left unchanged and the method returns True.
        If SchoolDFE = "" Then GoTo SkipDFE
        ' Keeps only the second slash-separated segment. For example, "ABC/12345" becomes "12345".
        ' Text after a second slash is dropped.
        If SchoolDFE.Contains("/") Then
            SchoolDFE = SchoolDFE.Split("/")(1)
        End If

        ' Lookup School Based on DFE Reference
        Dim oSchoolProxy As New SchoolProxy
        ' Looks the school up by DFE number alone. The first model returned supplies the
        ' PupilSchoolID.
        Dim oReply As ServerLKModelListReplyContext(Of LKSchoolModel) = Await oSchoolProxy.SchoolLookupByDFENumberAsync(SchoolDFE)
        ' Error code 1 marks a failed server call. Code 0 below marks a successful call that found
        ' no school. Either case fails validation.
        If Not oReply.Success Then
            ErrorAction.Invoke(1, XperiosLanguage.GetLanguageString("ValidationFailed_Label", "Validation failed") & " " & oReply.ErrorContext.Message)
            Return False
        End If

        If oReply.ModelList.Count = 0 Then
            ErrorAction.Invoke(0, XperiosLanguage.GetLanguageString("SchoolRefNotFound_Label", "Record not found for Pupil School Ref") & " " & Me.SchoolDFENumber)
            Return False
        End If

        ' School Found, assign to Pupil 
        Me.PupilSchoolID = oReply.ModelList(0).SchoolID

' Reached directly when there is no school reference, or by falling through after PupilSchoolID
' has been assigned.
SkipDFE:
        Return True
    End Function

#Region "Cross Referencing"
    ''' <summary>
    ''' Cross Reference Values against DB via proxies
    ''' </summary>
    ''' <param name="Parent">Parent Session Object</param>
    ''' <returns></returns>
    Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' The base class cross-reference runs first. Its failure stops this row before any lookups
        ' are made or records queued.
        If Await MyBase.CrossRefAsync(Parent, ErrorAction) = False Then Return False

        ' Shared prefix for most failure messages below. Nested Try blocks add an "at Parent", "at
        ' Debtor" or "at Pupil" label to tell the sections apart.
        Dim ErrorPreAppend As String = XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Reference Failed") & " "
        ' Step 1 - Defaults / Empty values Return All Genders
        '  - Gender
        If Parent.MaleGender = Guid.Empty Then
            ' Each gender ID is cached on the session object, so only the first row pays for these
            ' server lookups. Later rows see non-empty GUIDs and skip them. Commit later maps
            ' pupils' gender codes through the same four cached values.
            Dim oGenderProxy As New GenderProxy
            ' The filter is passed as text and must match the stored description exactly. The
            ' first matching model's Gender GUID is taken.
            Dim oReply As ServerLKModelListReplyContext(Of LKGenderModel) = Await oGenderProxy.GenderLookupAsync("GenderDsc='Male'")
            If Not oReply.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & oReply.ErrorContext.Message)
                Return False
            End If

            ' A successful call that returns no rows is also fatal. The import cannot map this
            ' gender code without the ID.
            If oReply.ModelList.Count > 0 Then
                Parent.MaleGender = oReply.ModelList(0).Gender
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        If Parent.FemaleGender = Guid.Empty Then
            Dim oGenderProxy As New GenderProxy
            Dim oReply As ServerLKModelListReplyContext(Of LKGenderModel) = Await oGenderProxy.GenderLookupAsync("GenderDsc='Female'")
            If Not oReply.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & oReply.ErrorContext.Message)
                Return False
            End If

            If oReply.ModelList.Count > 0 Then
                Parent.FemaleGender = oReply.ModelList(0).Gender
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        If Parent.RatherNotSayGender = Guid.Empty Then
            Dim oGenderProxy As New GenderProxy
            ' This description has to match the stored text exactly, including its capitalisation,
            ' or the row fails with the gender error.
            Dim oReply As ServerLKModelListReplyContext(Of LKGenderModel) = Await oGenderProxy.GenderLookupAsync("GenderDsc='Rather not Say'")
            If Not oReply.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & oReply.ErrorContext.Message)
                Return False
            End If

            If oReply.ModelList.Count > 0 Then
                Parent.RatherNotSayGender = oReply.ModelList(0).Gender
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        If Parent.Transgender = Guid.Empty Then
            Dim oGenderProxy As New GenderProxy
            Dim oReply As ServerLKModelListReplyContext(Of LKGenderModel) = Await oGenderProxy.GenderLookupAsync("GenderDsc='Transgender'")
            If Not oReply.Success Then
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " " & oReply.ErrorContext.Message)
                Return False
            End If

            If oReply.ModelList.Count > 0 Then
                Parent.Transgender = oReply.ModelList(0).Gender
            Else
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") & " - " & XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender"))
                Return False
            End If
        End If
        ' With no default centre yet, the first centre returned by an unfiltered lookup becomes
        ' the session default. CommitDependencyRecordsAsync assigns it to every new group.
        If Parent.DefaultCentreID = Guid.Empty Then
            Dim oCentreProxy As New CentreProxy
            Dim oReply As ServerLKModelListReplyContext(Of LKCentreModel) = Await oCentreProxy.CentreLookupAsync("")
            If Not oReply.Success Then
                ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                Return False
            End If

            If oReply.ModelList.Count > 0 Then
                Parent.DefaultCentreID = oReply.ModelList(0).CentreID
            Else
                ErrorAction.Invoke(ErrorPreAppend & "- " & XperiosLanguage.GetLanguageString("GroupDefineCentreError_Label", "You must first define a Centre before importing Groups"))
                Return False
            End If

        End If
        ' The session's group service type is the first service type whose ServiceTypeCategory
        ' equals 4. It is cached on Parent and later used for new groups and for every group
        ' member.
        If Parent.GroupServiceType = Guid.Empty Then
            Dim oSTProxy As New ServiceTypeProxy
            Dim oReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await oSTProxy.ServiceTypeLookupAsync("")
            If Not oReply.Success Then
                ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                Return False
            End If
            Dim oSTModel As LKServiceTypeModel = (From c In oReply.ModelList Where c.ServiceTypeCategory = 4).FirstOrDefault
            If oSTModel IsNot Nothing Then
                Parent.GroupServiceType = oSTModel.ServiceType
            Else
                ErrorAction.Invoke(ErrorPreAppend & "- " & XperiosLanguage.GetLanguageString("GroupDefineSTError_Label", "You must first define a Group Service Type before importing Groups"))
                Return False
            End If
        End If

        ' This outer handler catches exceptions from the sections without their own Try. It
        ' reports the exception message after the generic prefix.
        Try
            ' Cross Ref Link Lists
            Dim lstActivityRate As List(Of IImportLinkedList) = Nothing
            ' Each keyed list is created and registered in Parent.LinkModels the first time any
            ' row needs it. Rows processed later then append to and search the same list. Apart
            ' from Invoice, the lists end up holding only records that matched neither an earlier
            ' row nor the server.
            If Parent.LinkModels.ContainsKey("ActivityRate") Then
                lstActivityRate = Parent.LinkModels("ActivityRate")
            Else
                lstActivityRate = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("ActivityRate", lstActivityRate)
            End If

            Dim lstRemission As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Remission") Then
                lstRemission = Parent.LinkModels("Remission")
            Else
                lstRemission = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Remission", lstRemission)
            End If

            Dim lstPupil As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Pupil") Then
                lstPupil = Parent.LinkModels("Pupil")
            Else
                lstPupil = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Pupil", lstPupil)
            End If

            Dim lstParent As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Parent") Then
                lstParent = Parent.LinkModels("Parent")
            Else
                lstParent = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Parent", lstParent)
            End If

            Dim lstDebtor As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Debtor") Then
                lstDebtor = Parent.LinkModels("Debtor")
            Else
                lstDebtor = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Debtor", lstDebtor)
            End If

            Dim lstRelationshipType As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("RelationshipType") Then
                lstRelationshipType = Parent.LinkModels("RelationshipType")
            Else
                lstRelationshipType = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("RelationshipType", lstRelationshipType)
            End If

            Dim lstGroup As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Group") Then
                lstGroup = Parent.LinkModels("Group")
            Else
                lstGroup = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Group", lstGroup)
            End If

            Dim lstPackage As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Package") Then
                lstPackage = Parent.LinkModels("Package")
            Else
                lstPackage = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Package", lstPackage)
            End If

            Dim lstInvoice As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Invoice") Then
                lstInvoice = Parent.LinkModels("Invoice")
            Else
                lstInvoice = New List(Of IImportLinkedList)
                Parent.LinkModels.Add("Invoice", lstInvoice)
            End If

            ' Pupil Level Info
            ' Group 
            If Me.GroupName <> "" Then
                ' The in-session match compares the name before any quote escaping. This works
                ' because queued groups are stored with single quotes restored.
                Dim oGroup As ImportGroup = (From x As ImportGroup In lstGroup Where x.GroupDsc = Me.GroupName).FirstOrDefault
                If oGroup IsNot Nothing Then
                    Me.GroupID = oGroup.GroupID
                Else
                    Dim oGP As New GroupProxy

                    ' Some Groups have an '. Need to add another '
                    If Me.GroupName.Contains("'") Then
                        ' Doubles single quotes so the name can sit inside the quoted filter. For
                        ' example, "St Mary's" becomes "St Mary''s". The change is written back
                        ' into GroupName itself.
                        Me.GroupName = Me.GroupName.Replace("'", "''")
                    End If

                    ' If the server has no such group, GroupID stays Guid.Empty, which sends
                    ' control into the creation branch below.
                    Dim oReply As ServerLKModelListReplyContext(Of LKGroupModel) = Await oGP.GroupLookupAsync($"GroupDsc='{Me.GroupName}'")
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                    If oReply.ModelList.Count > 0 Then
                        Me.GroupID = oReply.ModelList(0).GroupID
                    End If

                End If
                If Me.GroupID = Guid.Empty Then
                    Me.GroupID = Guid.NewGuid
                    ' Restores single quotes before the name is queued. Without this, the new
                    ' group and later in-session matches would use the doubled form.
                    If Me.GroupName IsNot Nothing AndAlso InStr(Me.GroupName, "''") <> 0 Then
                        Me.GroupName = Me.GroupName.Replace("''", "'")
                    End If
                    Dim oNew As New ImportGroup With {.GroupID = Me.GroupID, .GroupDsc = Me.GroupName}
                    lstGroup.Add(oNew)
                End If
            End If

            ' Charge - Yes Activity Rates
            If Me.ChargeName <> "" Then
                ' Resolved the same way as the group: first the session list, then the server,
                ' otherwise a new GUID. Here the quote escaping is done inline with Replace, so
                ' ChargeName itself is not modified.
                Dim oActivityRate As ImportActivityRate = (From ar As ImportActivityRate In lstActivityRate Where ar.ActivityRateDsc = Me.ChargeName).FirstOrDefault
                If oActivityRate IsNot Nothing Then
                    Me.ActivityRate = oActivityRate.ActivityRate
                Else
                    Dim oARP As New ActivityRateProxy
                    Dim oReply As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await oARP.ActivityRateLookupAsync($"ActivityRateDsc='{Replace(Me.ChargeName, "'", "''")}'")
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                    If oReply.ModelList.Count > 0 Then
                        Me.ActivityRate = oReply.ModelList(0).ActivityRate
                    End If
                End If
                ' A charge name unknown to both the session and the server is queued as a new
                ' activity rate. CommitDependencyRecordsAsync later saves it with type "G".
                If Me.ActivityRate = Guid.Empty Then
                    Me.ActivityRate = Guid.NewGuid
                    Dim oNew As New ImportActivityRate With {.ActivityRate = Me.ActivityRate, .ActivityRateDsc = Me.ChargeName}
                    lstActivityRate.Add(oNew)
                End If
            End If

            ' Remission
            If Me.RemissionName <> "" Then
                ' Same list-then-server-then-create resolution as the charge. New remissions are
                ' later saved with value 0 and type "P".
                Dim oRemission As ImportRemission = (From r As ImportRemission In lstRemission Where r.RemissionDsc = Me.RemissionName).FirstOrDefault
                If oRemission IsNot Nothing Then
                    Me.Remission = oRemission.Remission
                Else
                    Dim oRP As New RemissionProxy
                    Dim oReply As ServerLKModelListReplyContext(Of LKRemissionModel) = Await oRP.RemissionLookupAsync($"RemissionDsc='{Replace(Me.RemissionName, "'", "''")}'")
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                    If oReply.ModelList.Count > 0 Then
                        Me.Remission = oReply.ModelList(0).Remission
                    End If
                End If
                If Me.Remission = Guid.Empty Then
                    Me.Remission = Guid.NewGuid
                    Dim oNew As New ImportRemission With {.Remission = Me.Remission, .RemissionDsc = Me.RemissionName}
                    lstRemission.Add(oNew)
                End If
            End If

            ' Parent Info
            Try
                ' Relationship Type
                Dim oRelationshipType As ImportRelationshipType = (From x As ImportRelationshipType In lstRelationshipType Where x.RelationshipTypeDsc = Me.Relationship).FirstOrDefault
                ' Unlike group, charge and remission, this has no blank check. Every row resolves
                ' a relationship type, and an empty description is looked up and queued like any
                ' other.
                If oRelationshipType IsNot Nothing Then
                    Me.RelationshipType = oRelationshipType.RelationshipType
                Else
                    Dim oRTP As New RelationshipTypeProxy
                    Dim oReply As ServerLKModelListReplyContext(Of LKRelationshipTypeModel) = Await oRTP.RelationshipTypeLookupAsync($"RelationshipTypeDsc='{Replace(Me.Relationship, "'", "''")}'")
                    If Not oReply.Success Then
                        ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CRFailedRelationship_Label", "Cross Ref failed on Relationship lookup") & " " & oReply.ErrorContext.Message)
                        Return False
                    End If
                    If oReply.ModelList.Count > 0 Then
                        Me.RelationshipType = oReply.ModelList(0).RelationshipType
                    End If
                End If
                If Me.RelationshipType = Guid.Empty Then
                    Me.RelationshipType = Guid.NewGuid
                    Dim oNew As New ImportRelationshipType With {.RelationshipType = Me.RelationshipType, .RelationshipTypeDsc = Me.Relationship}
                    lstRelationshipType.Add(oNew)
                End If

                ' The in-session match is decided by ImportParent.FindMatch. It receives the same
                ' title, names, address line, email and phone numbers that the server match below
                ' uses.
                Dim oParent As ImportParent = (From x As ImportParent In lstParent Where x.FindMatch(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)).FirstOrDefault
                If oParent IsNot Nothing Then
                    Me.ParentID = oParent.ParentID
                Else
                    Dim oCP As New ContactProxy
                    ' Server-side matching of an individual contact on the same fields. The
                    ' numeric argument is passed through unchanged. The first returned ID becomes
                    ' this row's ParentID.
                    Dim oRIDs As ServerObjectListReplyContext(Of Guid) = Await oCP.SelectLookupMatchingIndividualAsync(Me.ParentTitle, Me.ParentFirstName, Me.ParentLastName, 258, Me.AddressLine1, Me.PrivateEmail, Me.LandLine, Me.Mobile)
                    If Not oRIDs.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oRIDs.ErrorContext.Message)
                        Return False
                    End If
                    If oRIDs.ObjectList.Count > 0 Then
                        Me.ParentID = oRIDs.ObjectList(0)
                    End If
                End If

                ' An unmatched parent gets a new GUID and is queued with the full contact details.
                ' CommitDependencyRecordsAsync saves it as a contact under this same ID.
                If Me.ParentID = Guid.Empty Then
                    Me.ParentID = Guid.NewGuid
                    Dim oNew As New ImportParent With {.ParentID = Me.ParentID, .Relationship = Me.Relationship, .Title = Me.ParentTitle, .FirstName = Me.ParentFirstName, .LastName = Me.ParentLastName, .PrivateEmail = Me.PrivateEmail, .AddressLine1 = Me.AddressLine1, .AddressLine2 = Me.AddressLine2, .Town = Me.Town, .County = Me.County, .PostCode = Me.PostCode, .LandLine = Me.LandLine, .Mobile = Me.Mobile}
                    lstParent.Add(oNew)

                End If
            Catch ex As Exception
                ErrorAction.Invoke(ErrorPreAppend & XperiosLanguage.GetLanguageString("AtParent_Label", "at Parent") & " " & ex.Message)
                Return False
            End Try

            ' Debtor
            Try
                ' Local only. The debtor's ID is never stored on the row, because a new debtor
                ' reuses ParentID and CommitAsync uses ParentID as the member's debtor.
                Dim DebtorID As Guid
                If Me.ChargeName <> "" Then
                    ' Debtors are keyed by the parent contact's ID. Rows sharing a parent
                    ' therefore share one debtor, and the queued AccountNo comes from the first
                    ' such row.
                    Dim oDebtor As ImportDebtor = (From x As ImportDebtor In lstDebtor Where x.Debtor = Me.ParentID).FirstOrDefault
                    If oDebtor IsNot Nothing Then
                        DebtorID = oDebtor.Debtor
                    Else
                        Dim oDP As New DebtorProxy
                        Dim oReply As ServerLKModelListReplyContext(Of LKDebtorModel) = Await oDP.DebtorLookupByDebtorAsync(Me.ParentID)
                        If Not oReply.Success Then
                            ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                            Return False
                        End If
                        If oReply.ModelList.Count > 0 Then
                            DebtorID = oReply.ModelList(0).Debtor
                        End If
                    End If
                    ' A new debtor takes the parent's ID. This is why contacts are committed
                    ' before debtors in CommitDependencyRecordsAsync.
                    If DebtorID = Guid.Empty Then
                        DebtorID = Me.ParentID
                        Dim oNew As New ImportDebtor With {.Debtor = DebtorID, .AccountNo = Me.AccountNo}
                        lstDebtor.Add(oNew)
                    End If
                End If
            Catch ex As Exception
                ErrorAction.Invoke(ErrorPreAppend & XperiosLanguage.GetLanguageString("AtDebtor_Label", "at Debtor") & " " & ex.Message)
                Return False
            End Try

            ' Pupil 
            Try
                ' Must run after the parent and relationship sections. A new ImportPupil copies
                ' ParentID, RelationshipType and PupilSchoolID as they stand at this point.
                Dim oPupil As ImportPupil = (From x As ImportPupil In lstPupil Where x.PupilNo = Me.PupilNo).FirstOrDefault
                If oPupil IsNot Nothing Then
                    Me.PupilID = oPupil.PupilID
                Else
                    Dim oPP As New PupilProxy
                    Dim oReply As ServerLKModelListReplyContext(Of LKPupilModel) = Await oPP.PupilLookupByPupilNoAsync(Me.PupilNo)
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                    If oReply.ModelList.Count > 0 Then
                        Me.PupilID = oReply.ModelList(0).PupilID
                    End If
                End If
                If Me.PupilID = Guid.Empty Then
                    Me.PupilID = Guid.NewGuid
                    ' Snapshot of the row's pupil fields. A later row with the same PupilNo reuses
                    ' this pupil and its parent link rather than updating them.
                    Dim oNew As New ImportPupil With {.PupilID = Me.PupilID, .PupilNo = Me.PupilNo, .FirstName = Me.FirstName, .LastName = Me.LastName, .Gender = Me.Gender, .FSM = Me.FSM, .SEND = Me.SEN, .Adult = Me.Adult, .Mature = Me.Mature, .DOB = Me.DOB, .DietaryNeeds = Me.DietaryNeeds, .MedicalNotes = Me.MedicalNotes, .SchoolDFENumber = Me.SchoolDFENumber, .PupilSchoolID = Me.PupilSchoolID, .ParentID = Me.ParentID, .RelationshipType = Me.RelationshipType}
                    lstPupil.Add(oNew)
                End If
            Catch ex As Exception
                ErrorAction.Invoke(ErrorPreAppend & XperiosLanguage.GetLanguageString("AtPupil_Label", "at Pupil") & " " & ex.Message)
                Return False
            End Try

            ' Invoices if this Charge Name not Blank
            If Me.ChargeName <> "" Then
                Try
                    ' One invoice header is queued per charged row. Its debtor is the parent's ID
                    ' and its date is the academic-year start from the session's year number and
                    ' the configured start month.
                    If Me.InvoiceTransID = Guid.Empty Then
                        Me.InvoiceTransID = Guid.NewGuid
                        Dim oNew As New ImportInvoice With {.TransID = Me.InvoiceTransID, .InvoiceHeading = "Annual Fees", .AcademicYear = Parent.AcademicYearViewModel.AcademicYear, .Debtor = Me.ParentID, .InvoiceType = DLInvoiceModel.InvoiceTypeEnum.YearlyInvoice, .Status = "N", .TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth)}
                        lstInvoice.Add(oNew)
                    End If
                Catch ex As Exception
                    ErrorAction.Invoke(ErrorPreAppend & XperiosLanguage.GetLanguageString("AtPupilInvoice_Label", "at Pupil Invoice") & " " & ex.Message)
                    Return False
                End Try
            End If

            ' Chosen once per session. The first queued new activity rate wins. Only if this
            ' session has queued none is the first server rate of type "G" taken. If neither
            ' exists the value stays empty and the check repeats on later rows.
            If Parent.GroupActivityRate = Guid.Empty Then
                ' Find First Group Activity Rate, Use that for all
                If lstActivityRate.Count > 0 Then
                    ' The cast relies on the "ActivityRate" list holding only ImportActivityRate
                    ' items, which is all this class adds to it.
                    Parent.GroupActivityRate = CType(lstActivityRate(0), ImportActivityRate).ActivityRate
                Else
                    ' Find any Activity Rate of Type Group
                    Dim oARP As New ActivityRateProxy
                    Dim oReply As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await oARP.ActivityRateLookupAsync("")
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                    ' Type "G" matches the type given to activity rates created by
                    ' CommitDependencyRecordsAsync, so rates from earlier imports also qualify.
                    Dim oARModel As LKActivityRateModel = (From c In oReply.ModelList Where c.ActivityRateType = "G").FirstOrDefault
                    If oARModel IsNot Nothing Then
                        Parent.GroupActivityRate = oARModel.ActivityRate
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            ErrorAction.Invoke(ErrorPreAppend & ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region "Committing"
    ''' <summary>
    ''' Writes the queued session records once, in this order: activity rates, remissions,
    ''' relationship types, parent contacts, debtors, pupils and groups. Each section stops the
    ''' whole method at the first failed save. Records already saved stay saved. Depends on
    ''' CrossRefAsync having filled the session caches that pupils and groups read.
    ''' </summary>
    Public Overrides Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)
        Dim ErrorPreAppend As String = XperiosLanguage.GetLanguageString("CommitFailed_Label", "Commit failed") & " "

        ' Save New Activity Rates
        If Parent.LinkModels.ContainsKey("ActivityRate") = True Then
            Dim lstActivityRate As List(Of IImportLinkedList) = Nothing
            lstActivityRate = Parent.LinkModels("ActivityRate")

            Using oARP As New ActivityRateProxy
                ' Each section first reports its item count and a caption. Each item then reports
                ' with the arguments (0, -1, "").
                ProgressAction.Invoke(lstActivityRate.Count, 0, "Charges")
                For Each import As ImportActivityRate In lstActivityRate
                    ProgressAction.Invoke(0, -1, "")
                    ' Every new charge is saved as charge basis "P", type "G". Later sessions can
                    ' pick it up through the type "G" lookup in CrossRefAsync.
                    Dim oNew As New ActivityRateModel With {.ActivityRate = import.ActivityRate, .ActivityRateDsc = import.ActivityRateDsc, .ActivityRateChargeBasis = "P", .ActivityRateType = "G"}
                    Dim oReply As ServerReplyContext = Await oARP.UpdateActivityRateModelAsync(oNew)
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        ' Save New Remissions
        If Parent.LinkModels.ContainsKey("Remission") = True Then
            Dim lstRemission As List(Of IImportLinkedList) = Nothing
            lstRemission = Parent.LinkModels("Remission")

            Using oRP As New RemissionProxy
                ProgressAction.Invoke(lstRemission.Count, 0, "Remissions")
                For Each import As ImportRemission In lstRemission
                    ProgressAction.Invoke(0, -1, "")
                    Dim oNew As New RemissionModel With {.Remission = import.Remission, .RemissionDsc = import.RemissionDsc, .RemissionValue = 0, .RemissionType = "P"}
                    Dim oReply As ServerReplyContext = Await oRP.UpdateRemissionModelAsync(oNew)
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        ' Save New Relationship Types
        If Parent.LinkModels.ContainsKey("RelationshipType") = True Then
            Dim lstRelationshipType As List(Of IImportLinkedList) = Nothing
            lstRelationshipType = Parent.LinkModels("RelationshipType")

            Using oRTP As New RelationshipTypeProxy
                ProgressAction.Invoke(lstRelationshipType.Count, 0, "RelationshipTypes")
                For Each import As ImportRelationshipType In lstRelationshipType
                    ProgressAction.Invoke(0, -1, "")
                    ' New relationship types are always flagged as parent/guardian/carer.
                    Dim oNew As New RelationshipTypeModel With {.RelationshipType = import.RelationshipType, .RelationshipTypeDsc = import.RelationshipTypeDsc, .ParentGuardianCarer = True}
                    Dim oReply As ServerReplyContext = Await oRTP.UpdateRelationshipTypeModelAsync(oNew)
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        ' Save New Parents
        Try
            Dim lst As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Parent") = True Then
                lst = Parent.LinkModels("Parent")

                Using oProxy As New ContactProxy
                    ProgressAction.Invoke(lst.Count, 0, "Contacts")
                    For Each p In lst
                        ProgressAction.Invoke(0, -1, "")
                        Dim oP As ImportParent = p
                        ' The queued parent becomes an individual contact under the same GUID the
                        ' rows already reference. The landline and mobile go into the first phone
                        ' slots.
                        Dim oNew As New ContactModel With {.ContactID = oP.ParentID, .Individual = True, .Title = oP.Title, .FirstName = oP.FirstName, .LastName = oP.LastName, .Email = oP.PrivateEmail, .AddressLine1 = oP.AddressLine1, .AddressLine2 = oP.AddressLine2, .Town = oP.Town, .County = oP.County, .PostCode = oP.PostCode, .LandLine1 = oP.LandLine, .Mobile1 = oP.Mobile}
                        Dim oReply As ServerReplyContext = Await oProxy.UpdateContactModelAsync(oNew)
                        If Not oReply.Success Then
                            ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke(ErrorPreAppend & XperiosLanguage.GetLanguageString("AtParent_Label", "at Parent") & " " & ex.Message)
            Return False
        End Try

        ' Save New Debtors 
        Try
            Dim lst As List(Of IImportLinkedList) = Nothing
            If Parent.LinkModels.ContainsKey("Debtor") = True Then
                lst = Parent.LinkModels("Debtor")

                Using oProxy As New DebtorProxy
                    ProgressAction.Invoke(lst.Count, 0, "Debtors")
                    For Each d In lst
                        ProgressAction.Invoke(0, -1, "")
                        Dim oD As ImportDebtor = d
                        Dim oNew As New DebtorModel With {.Debtor = oD.Debtor, .AccountNo = oD.AccountNo}
                        ' Only the debtor ID and account number are sent. The ID is the parent
                        ' contact's ID, which the Contacts section has already written.
                        oNew.ContactModel = Nothing
                        Dim oReply As ServerReplyContext = Await oProxy.UpdateDebtorModelAsync(oNew)
                        If Not oReply.Success Then
                            ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                            Return False
                        End If
                    Next
                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke(ErrorPreAppend & XperiosLanguage.GetLanguageString("AtDebtor_Label", "At Debtor") & " " & ex.Message)
            Return False
        End Try

        ' Save New Pupils
        Try
            Dim lst As List(Of IImportLinkedList) = Nothing
            Dim oP As ImportPupil
            If Parent.LinkModels.ContainsKey("Pupil") = True Then
                lst = Parent.LinkModels("Pupil")

                Using oProxy As New PupilProxy
                    Using oPC As New ContactProxy
                        ProgressAction.Invoke(lst.Count, 0, "Pupils")
                        For Each p In lst
                            ProgressAction.Invoke(0, -1, "")

                            oP = p
                            ' Pupil is always Individual
                            Dim oPCM As New ContactModel With {.ContactID = oP.PupilID, .Individual = True, .Title = "", .FirstName = oP.FirstName, .LastName = oP.LastName}
                            Dim oPCReply As ServerReplyContext = Await oPC.UpdateContactModelAsync(oPCM)
                            If Not oPCReply.Success Then
                                ErrorAction.Invoke(ErrorPreAppend & oPCReply.ErrorContext.Message)
                                Return False
                            End If

                            Dim oNew As New PupilModel With {.PupilID = oP.PupilID, .Adult = oP.Adult, .PupilNo = oP.PupilNo, .SEND = oP.SEND, .DOB = oP.DOB, .DietaryNeeds = oP.DietaryNeeds, .MedicalNotes = oP.MedicalNotes}
                            oNew.ContactModel = Nothing
                            ' Need to add Parent Linkage
                            oNew.Contact1ID = oP.ParentID
                            oNew.Contact1RelationshipType = oP.RelationshipType

                            ' Converts the imported code into the gender GUIDs cached on the
                            ' session during CrossRefAsync. This step depends on that phase having
                            ' run in the same session.
                            Select Case oP.Gender
                                Case "M"
                                    oNew.Gender = Parent.MaleGender
                                Case "F"
                                    oNew.Gender = Parent.FemaleGender
                                Case "T"
                                    oNew.Gender = Parent.Transgender
                                Case "R"
                                    oNew.Gender = Parent.RatherNotSayGender
                            End Select

                            Dim oReply As ServerReplyContext = Await oProxy.UpdatePupilModelAsync(oNew)
                            If Not oReply.Success Then
                                ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                                Return False
                            End If

                            ' Update Start School
                            If oP.PupilSchoolID <> Guid.Empty Then
                                Dim oNewPSM As New PupilSchoolModel
                                oNewPSM.StartDate = Date.Now.Date
                                oNewPSM.PupilID = oP.PupilID
                                oNewPSM.SchoolID = oP.PupilSchoolID

                            End If

                        Next
                    End Using
                End Using
            End If
        Catch ex As Exception
            ErrorAction.Invoke(ErrorPreAppend & XperiosLanguage.GetLanguageString("AtPupil_Label", "At Pupil") & " " & ex.Message)
            Return False
        End Try

        ' Save New Groups
        If Parent.LinkModels.ContainsKey("Group") = True Then
            Dim lstGroup As List(Of IImportLinkedList) = Nothing
            lstGroup = Parent.LinkModels("Group")

            Using oGP As New GroupProxy
                ProgressAction.Invoke(lstGroup.Count, 0, "Groups")
                For Each import As ImportGroup In lstGroup
                    ProgressAction.Invoke(0, -1, "")
                    ' New groups take the session's VAT code, ledger code, default centre and
                    ' group service type. The activity rate is set only once a session rate has
                    ' been found.
                    Dim oNew As New GroupModel With {.GroupID = import.GroupID, .GroupDsc = import.GroupDsc, .VATCode = Parent.VatCode, .LedgerCode = Parent.LedgerCode, .CentreID = Parent.DefaultCentreID, .ServiceType = Parent.GroupServiceType}
                    If Parent.GroupActivityRate <> Guid.Empty Then
                        oNew.ActivityRate = Parent.GroupActivityRate
                    End If

                    Dim oReply As ServerReplyContext = Await oGP.UpdateGroupModelAsync(oNew)
                    If Not oReply.Success Then
                        ErrorAction.Invoke(ErrorPreAppend & oReply.ErrorContext.Message)
                        Return False
                    End If
                Next
            End Using
        End If

        Return True
    End Function

    ''' <summary>
    ''' Commit to DB via proxies
    ''' </summary>
    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' You can create more than one final record on a single import record

        ' Group Member Record
        Dim oGroupMember As New GroupMemberModel With {.GroupMemberID = Guid.NewGuid}
        ' Builds this row's final record, one new group member per call with a fresh GUID. Calling
        ' it twice for the same row creates two memberships. The group, pupil and parent IDs come
        ' from CrossRefAsync, and the referenced records must already exist from
        ' CommitDependencyRecordsAsync.
        oGroupMember.GroupID = Me.GroupID
        oGroupMember.PupilID = Me.PupilID
        oGroupMember.Booker = Nothing
        ' The member's debtor is always the parent's ID, whether or not a debtor was queued for
        ' this row.
        oGroupMember.Debtor = Me.ParentID
        oGroupMember.Status = "A"
        ' The offer and acceptance dates are the commit day, while StartDate and
        ' ApplicationDateTime below both come from the row's FromDate.
        oGroupMember.OfferDate = Now.Date
        oGroupMember.AcceptedDate = Now.Date
        oGroupMember.StartDate = Me.FromDate
        oGroupMember.Part = Me.Part
        oGroupMember.ApplicationDateTime = Me.FromDate
        oGroupMember.VATCode = Parent.VatCode
        ' The activity rate, service type, VAT code and academic year come from the session, not
        ' the row, so every member in one import shares them. The activity rate may still be
        ' Guid.Empty if no rate was found.
        oGroupMember.ActivityRate = Parent.GroupActivityRate
        oGroupMember.ServiceType = Parent.GroupServiceType
        oGroupMember.AcademicYear = Parent.AcademicYearViewModel.AcademicYear

        Using oProxy As New GroupMemberProxy
            Dim oReply As ServerReplyContext = Await oProxy.UpdateGroupMemberModelAsync(oGroupMember)
            If Not oReply.Success Then
                ' Failure reports the server's message with its own label and returns False.
                ' Nothing is retried here.
                ErrorAction.Invoke(XperiosLanguage.GetLanguageString("CommitFailedGroupMember_Label", "Commit failed creating Group Member") & " " & oReply.ErrorContext.Message)
                Return False
            End If
        End Using

        Return True
    End Function
#End Region

End Class
