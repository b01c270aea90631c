' Resolves the references of one imported pupil-activity row to record IDs: centre, activity,
' activity plan, rate, remission, relationship type, parent, debtor, pupil and, in some cases, an
' invoice. Each reference is searched first in a pending list shared by all rows through
' Parent.LinkModels, then in the database through its proxy. If neither has it, a new Guid is made
' and a new import record is appended to that pending list, so later rows reuse it. Gender and
' service-type defaults are looked up once and cached on Parent. The order of steps matters: the
' centre fixes the venue, the activity feeds the plan, and the ParentID feeds the debtor, the
' invoice and, for self-paying pupils, the pupil.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityWB
    Inherits ImportModelBase

#Region "Cross Ref"

    ''' <summary>
    ''' Returns True once every reference on the row holds an ID, whether found or newly queued.
    ''' Returns False after passing one message to ErrorAction. Parent is shared by the whole
    ''' import, so its cached Guids and LinkModels lists carry state between calls. The in-memory
    ''' searches only see records queued by earlier calls.
    ''' </summary>
    Public Overrides Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
        ' Each of these locals is the pending list for one record kind, fetched from or registered
        ' in Parent.LinkModels below. The dictionary holds the same list object, so an Add on a
        ' local queues the record where later rows will search.
        Dim CentresToSave As List(Of IImportLinkedList)
        Dim ActivitysToSave As List(Of IImportLinkedList)
        Dim ActivityPlansToSave As List(Of IImportLinkedList)
        Dim ActivityRatesToSave As List(Of IImportLinkedList)
        Dim RemissionsToSave As List(Of IImportLinkedList)
        Dim PupilsToSave As List(Of IImportLinkedList)
        Dim ParentsToSave As List(Of IImportLinkedList)
        Dim DebtorsToSave As List(Of IImportLinkedList)
        Dim RelationshipTypesToSave As List(Of IImportLinkedList)
        Dim PackagesToSave As List(Of IImportLinkedList)
        Dim InvoicesToSave As List(Of IImportLinkedList)
        ' Set from ContactCategoryEnum further down: Centre when a centre was resolved, School
        ' otherwise. It is copied onto any new activity plan.
        Dim ContactCategory As Integer

        ' The defaults shared by every import come first; the school was resolved in ValidateAsync,
        ' since SchoolID becomes the venue when the row names no centre.
        If Not Await MyBase.CrossRefAsync(Parent, ErrorAction) Then
            ' No message is added here when the shared defaults fail; the row simply stops.
            Return False
        End If

        ' Each gender lookup runs only while the matching Guid on Parent is still empty, so once
        ' one row finds it, later rows skip the query. The description in the filter must match
        ' the stored GenderDsc exactly. A failed query or no match stops the row.
        If Parent.MaleGender = Guid.Empty Then
            Dim GenderDP = New GenderProxy
            Dim GendersRR = Await GenderDP.GenderLookupAsync("GenderDsc='Male'")
            If Not GendersRR.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + GendersRR.ErrorContext.Message)
                Return False
            Else
                ' When several genders share the description, the first one returned is taken.
                If GendersRR.ModelList.Count > 0 Then
                    Parent.MaleGender = GendersRR.ModelList(0).Gender
                Else
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " - " + XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender 'Male'"))
                    Return False
                End If
            End If
        End If
        ' Same pattern for Female. If this step fails, MaleGender stays cached on Parent from the
        ' step above.
        If Parent.FemaleGender = Guid.Empty Then
            Dim GenderDP = New GenderProxy
            Dim GendersRR = Await GenderDP.GenderLookupAsync("GenderDsc='Female'")
            If Not GendersRR.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + GendersRR.ErrorContext.Message)
                Return False
            Else
                If GendersRR.ModelList.Count > 0 Then
                    Parent.FemaleGender = GendersRR.ModelList(0).Gender
                Else
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " - " + XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender 'Female'"))
                    Return False
                End If
            End If
        End If
        ' Same pattern for the third gender description; only the filter text and the message
        ' differ.
        If Parent.RatherNotSayGender = Guid.Empty Then
            Dim GenderDP = New GenderProxy
            Dim GendersRR = Await GenderDP.GenderLookupAsync("GenderDsc='Rather not Say'")
            If Not GendersRR.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + GendersRR.ErrorContext.Message)
                Return False
            Else
                If GendersRR.ModelList.Count > 0 Then
                    Parent.RatherNotSayGender = GendersRR.ModelList(0).Gender
                Else
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " - " + XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender 'Rather not Say'"))
                    Return False
                End If
            End If
        End If
        ' Same pattern again; a missing Transgender entry fails the row even when the row's own
        ' gender is different.
        If Parent.Transgender = Guid.Empty Then
            Dim GenderDP = New GenderProxy
            Dim GendersRR = Await GenderDP.GenderLookupAsync("GenderDsc='Transgender'")
            If Not GendersRR.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + GendersRR.ErrorContext.Message)
                Return False
            Else
                If GendersRR.ModelList.Count > 0 Then
                    Parent.Transgender = GendersRR.ModelList(0).Gender
                Else
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " - " + XperiosLanguage.GetLanguageString("GenderError_Label", "Could Not Find Gender 'Transgender'"))
                    Return False
                End If
            End If
        End If

        ' The empty filter loads every service type. The first one in list order whose
        ' ContactCategory is Activity and whose AllowForCentre is set becomes the ServiceType of
        ' new plans held at a centre. If two activity types allow centres, whichever the lookup
        ' returns first wins.
        If Parent.CentreDirectServiceType = Guid.Empty Then
            Dim ServiceTypeDP = New ServiceTypeProxy
            Dim ServiceTypesRR = Await ServiceTypeDP.ServiceTypeLookupAsync("")
            If Not ServiceTypesRR.Success Then
                ErrorAction("Cross Ref failed " + ServiceTypesRR.ErrorContext.Message)
                Return False
            Else
                ' No qualifying service type means no centre plan could be typed, so the row fails
                ' with an instruction to define one first.
                Dim ServiceTypeMod = ServiceTypesRR.ModelList.Where(Function(s) s.ContactCategory = ContactCategories.Activity AndAlso s.AllowForCentre).FirstOrDefault
                If ServiceTypeMod IsNot Nothing Then
                    Parent.CentreDirectServiceType = ServiceTypeMod.ServiceType
                Else
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " - " + XperiosLanguage.GetLanguageString("DefineCentreSTError_Label", "You must first define a Centre Activity Service Type before importing Activities"))
                    Return False
                End If
            End If
        End If

        If Parent.SchoolDirectServiceType = Guid.Empty Then
            ' For the customer number compared here no lookup runs, and SchoolDirectServiceType
            ' keeps its current value, which new school-venue plans then carry. Every other
            ' customer needs an Activity service type with AllowForSchool, or the row fails.
            If XperiosViewModel.CurrentCustomerModel.CustomerNo <> 112326 Then
                Dim ServiceTypeDP = New ServiceTypeProxy
                Dim ServiceTypesRR = Await ServiceTypeDP.ServiceTypeLookupAsync("")
                If Not ServiceTypesRR.Success Then
                    ErrorAction("Cross Ref failed " + ServiceTypesRR.ErrorContext.Message)
                    Return False
                Else
                    Dim ServiceTypeMod = ServiceTypesRR.ModelList.Where(Function(s) s.ContactCategory = ContactCategories.Activity AndAlso s.AllowForSchool).FirstOrDefault
                    If ServiceTypeMod IsNot Nothing Then
                        Parent.SchoolDirectServiceType = ServiceTypeMod.ServiceType
                    Else
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " - " + XperiosLanguage.GetLanguageString("DefineSchoolSTError_Label", "You must first define a School Direct Activity Service Type before importing Activities"))
                        Return False
                    End If
                End If
            End If
        End If

        ' Each block below is a get-or-create on Parent.LinkModels. An existing list is reused, so
        ' a record queued by an earlier row, such as a new centre, is found by this row's
        ' in-memory search rather than queued twice.
        ActivityPlansToSave = Nothing
        If Parent.LinkModels.ContainsKey("ActivityPlan") Then
            ActivityPlansToSave = Parent.LinkModels("ActivityPlan")
        Else
            ActivityPlansToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityPlan", ActivityPlansToSave)
        End If
        CentresToSave = Nothing
        If Parent.LinkModels.ContainsKey("Centre") Then
            CentresToSave = Parent.LinkModels("Centre")
        Else
            CentresToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Centre", CentresToSave)
        End If
        ActivityRatesToSave = Nothing
        If Parent.LinkModels.ContainsKey("ActivityRate") Then
            ActivityRatesToSave = Parent.LinkModels("ActivityRate")
        Else
            ActivityRatesToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("ActivityRate", ActivityRatesToSave)
        End If
        RemissionsToSave = Nothing
        If Parent.LinkModels.ContainsKey("Remission") Then
            RemissionsToSave = Parent.LinkModels("Remission")
        Else
            RemissionsToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Remission", RemissionsToSave)
        End If
        PupilsToSave = Nothing
        If Parent.LinkModels.ContainsKey("Pupil") Then
            PupilsToSave = Parent.LinkModels("Pupil")
        Else
            PupilsToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Pupil", PupilsToSave)
        End If
        ParentsToSave = Nothing
        If Parent.LinkModels.ContainsKey("Parent") Then
            ParentsToSave = Parent.LinkModels("Parent")
        Else
            ParentsToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Parent", ParentsToSave)
        End If
        DebtorsToSave = Nothing
        If Parent.LinkModels.ContainsKey("Debtor") Then
            DebtorsToSave = Parent.LinkModels("Debtor")
        Else
            DebtorsToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Debtor", DebtorsToSave)
        End If
        RelationshipTypesToSave = Nothing
        If Parent.LinkModels.ContainsKey("RelationshipType") Then
            RelationshipTypesToSave = Parent.LinkModels("RelationshipType")
        Else
            RelationshipTypesToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("RelationshipType", RelationshipTypesToSave)
        End If
        ActivitysToSave = Nothing
        If Parent.LinkModels.ContainsKey("Activity") Then
            ActivitysToSave = Parent.LinkModels("Activity")
        Else
            ActivitysToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Activity", ActivitysToSave)
        End If
        PackagesToSave = Nothing
        If Parent.LinkModels.ContainsKey("Package") Then
            PackagesToSave = Parent.LinkModels("Package")
        Else
            PackagesToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Package", PackagesToSave)
        End If
        InvoicesToSave = Nothing
        If Parent.LinkModels.ContainsKey("Invoice") Then
            InvoicesToSave = Parent.LinkModels("Invoice")
        Else
            InvoicesToSave = New List(Of IImportLinkedList)
            Parent.LinkModels.Add("Invoice", InvoicesToSave)
        End If

        ' The outer Try reports any exception not caught by the staged inner blocks with the
        ' generic message. Records already appended to the pending lists stay there when a later
        ' step returns False.
        Try
            ' cross ref Centre
            If CentreName <> "" Then
                ' A named centre also becomes the VenueName of any new plan. When CentreName is
                ' empty this block is skipped and CentreID keeps its value; if that value is
                ' empty, the venue choice below uses the school.
                VenueName = CentreName
                ' Matching is on exact name equality against centres queued by earlier rows. The
                ' database is queried only when none is pending.
                Dim ThisCentre = CentresToSave?.Where(Function(c) CType(c, ImportCentre).CentreName = CentreName).FirstOrDefault
                If ThisCentre IsNot Nothing Then
                    CentreID = CType(ThisCentre, ImportCentre).CentreID
                Else
                    ' lookup
                    Dim CentreDP = New CentreProxy
                    ' Single quotes are doubled so the name stays inside the quoted filter
                    ' literal, so St John's Hall becomes St John''s Hall. The filter compares
                    ' ContactName, and the first centre returned is used.
                    Dim CentreRR = Await CentreDP.CentreLookupAsync($"ContactName='{CentreName?.Replace("'", "''")}'")
                    If Not CentreRR.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + CentreRR.ErrorContext.Message)
                        Return False
                    Else
                        ' No match leaves CentreID unchanged, so the empty check below decides
                        ' whether a new centre is queued.
                        If CentreRR.ModelList.Count > 0 Then
                            CentreID = CentreRR.ModelList(0).CentreID
                        End If
                    End If
                End If
                ' A centre found nowhere gets a fresh Guid and is queued with only its ID and
                ' name. The next row naming the same centre picks up this ID from CentresToSave.
                If CentreID = Guid.Empty Then
                    CentreID = Guid.NewGuid
                    Dim NewCentre = New ImportCentre With {
                        .CentreID = CentreID,
                        .CentreName = CentreName
                    }
                    CentresToSave.Add(NewCentre)
                End If
            End If

            ' cross ref Activity
            Dim ThisActivity = ActivitysToSave?.Where(Function(a) CType(a, ImportActivity).ActivityDsc = ActivityName).FirstOrDefault
            ' The activity is resolved on every row, with no check for an empty ActivityName. An
            ' empty name still goes through the pending search and the database lookup, and if
            ' nothing matches it queues an activity with an empty description.
            If ThisActivity IsNot Nothing Then
                ActivityID = CType(ThisActivity, ImportActivity).Activity
            Else
                ' lookup
                Dim ActivityDP = New ActivityProxy
                Dim ActivityRR = Await ActivityDP.ActivityLookupAsync($"ActivityDsc='{ActivityName?.Replace("'", "''")}'")
                If Not ActivityRR.Success Then
                    ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ActivityRR.ErrorContext.Message)
                    Return False
                Else
                    If ActivityRR.ModelList.Count > 0 Then
                        ' As with the centre, an unmatched lookup leaves ActivityID as it was for
                        ' the empty check below.
                        ActivityID = ActivityRR.ModelList(0).Activity
                    End If
                End If
            End If
            ' A new activity is queued with only ID and description. Its ID is passed to any new
            ' plan below through the Activity field.
            If ActivityID = Guid.Empty Then
                ActivityID = Guid.NewGuid
                Dim NewActivity = New ImportActivity With {
                    .Activity = ActivityID,
                    .ActivityDsc = ActivityName
                }
                ActivitysToSave.Add(NewActivity)
            End If

            ' Any non-empty CentreID, whether found, pending or just created, makes the centre the
            ' venue. The centre also supplies the service type and the Centre category. Otherwise
            ' the school's service type and category are used alongside SchoolID.
            If CentreID <> Guid.Empty Then
                VenueID = CentreID
                ContactCategory = ContactCategoryEnum.Centre
                ServiceType = Parent.CentreDirectServiceType
            Else
                VenueID = SchoolID
                ContactCategory = ContactCategoryEnum.School
                ServiceType = Parent.SchoolDirectServiceType
            End If
            'cross ref ActivityPlan
            If Not OnWaitingList Then
                ' Waiting-list rows skip plan resolution, so ActivityPlan keeps its current value.
                ' Pending plans match on description plus VenueID, so the same description at two
                ' venues gives two separate plans.
                Dim ThisActivityPlan = ActivityPlansToSave?.Where(Function(ap) CType(ap, ImportActivityPlan).ActivityPlanDsc = ActivityPlanDsc AndAlso CType(ap, ImportActivityPlan).VenueID = VenueID).FirstOrDefault
                If ThisActivityPlan IsNot Nothing Then
                    ActivityPlan = CType(ThisActivityPlan, ImportActivityPlan).ActivityPlan
                Else
                    ' lookup
                    Using ActivityPlanDP = New ActivityPlanProxy
                        ' The database lookup also filters on VenueID. The Using disposes the
                        ' proxy when the block ends, including on the early Return.
                        Dim ActivityPlanRR = Await ActivityPlanDP.ActivityPlanLookupAsync($"VenueID='{VenueID.ToString}' and ActivityPlanDsc='{ActivityPlanDsc?.Replace("'", "''")}'")
                        If Not ActivityPlanRR.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ActivityPlanRR.ErrorContext.Message)
                            Return False
                        Else
                            If ActivityPlanRR.ModelList.Count > 0 Then
                                ActivityPlan = ActivityPlanRR.ModelList(0).ActivityPlan
                                ' A plan that exists but has no ActivityPlanYear for the import's
                                ' academic year counts as unmatched. For example, if the plan is
                                ' found but the year lookup returns zero rows, ActivityPlan is
                                ' reset to Guid.Empty and a new plan with the same description and
                                ' venue is queued.
                                Using ActivityPlanYearDP = New ActivityPlanYearProxy
                                    Dim ActivityPlanYearRR = Await ActivityPlanYearDP.ActivityPlanYearLookupByActivityPlanActivityPlanYearAsync(ActivityPlan, Parent.AcademicYearViewModel.AcademicYear)
                                    If Not ActivityPlanYearRR.Success Then
                                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ActivityPlanYearRR.ErrorContext.Message)
                                        Return False
                                    Else
                                        If ActivityPlanYearRR.ModelList.Count = 0 Then
                                            ActivityPlan = Guid.Empty
                                        End If
                                    End If
                                End Using
                            End If
                        End If
                    End Using
                End If
                ' A new plan copies the row's day, term weeks, teacher and duration, plus the
                ' venue, category and service type chosen above; ChargeBasis is fixed at "P".
                ' Later rows with the same description and venue reuse this plan, so their own
                ' DayNo, Time or term weeks are not applied.
                If ActivityPlan = Guid.Empty Then
                    ActivityPlan = Guid.NewGuid
                    Dim NewActivityPlan = New ImportActivityPlan With {
                        .ActivityPlan = ActivityPlan,
                        .ActivityPlanDsc = ActivityPlanDsc,
                        .VenueID = VenueID,
                        .Activity = ActivityID,
                        .DayNo = DayNo,
                        .ChargeBasis = "P",
                        .Term1Weeks = Term1Weeks,
                        .Term2Weeks = Term2Weeks,
                        .Term3Weeks = Term3Weeks,
                        .Term4Weeks = Term4Weeks,
                        .Term5Weeks = Term5Weeks,
                        .Term6Weeks = Term6Weeks,
                        .TeacherID = TeacherID,
                        .Duration = Duration,
                        .ContactCategory = ContactCategory,
                        .ServiceType = ServiceType,
                        .VenueName = VenueName
                    }
                    ' StartTime is set only when Time differs from its default value; otherwise
                    ' the plan keeps its own initial StartTime.
                    If Time <> Nothing Then
                        NewActivityPlan.StartTime = Time
                    End If
                    ActivityPlansToSave.Add(NewActivityPlan)
                End If
            End If
            ' cross ref ActivityRate
            If ChargeName <> "" Then
                ' Rates are keyed only on their description and follow the same order: pending
                ' list, then database, then a new Guid. An empty ChargeName skips the whole step,
                ' leaving ActivityRate unchanged.
                Dim ThisActivityRate = ActivityRatesToSave?.Where(Function(ar) CType(ar, ImportActivityRate).ActivityRateDsc = ChargeName).FirstOrDefault
                If ThisActivityRate IsNot Nothing Then
                    ActivityRate = CType(ThisActivityRate, ImportActivityRate).ActivityRate
                Else
                    ' lookup
                    Dim ActivityRateDP = New ActivityRateProxy
                    Dim ActivityRateRR = Await ActivityRateDP.ActivityRateLookupAsync($"ActivityRateDsc='{ChargeName?.Replace("'", "''")}'")
                    If Not ActivityRateRR.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ActivityRateRR.ErrorContext.Message)
                        Return False
                    Else
                        If ActivityRateRR.ModelList.Count > 0 Then
                            ActivityRate = ActivityRateRR.ModelList(0).ActivityRate
                        End If
                    End If
                End If
                ' A new rate carries only its ID and description.
                If ActivityRate = Guid.Empty Then
                    ActivityRate = Guid.NewGuid
                    Dim NewActivityRate = New ImportActivityRate With {
                        .ActivityRate = ActivityRate,
                        .ActivityRateDsc = ChargeName
                    }
                    ActivityRatesToSave.Add(NewActivityRate)
                End If
            End If

            If RemissionName <> "" Then
                ' Remissions follow the same order as rates, keyed on RemissionDsc. An empty
                ' RemissionName skips the step and leaves Remission as it was.
                Dim ThisRemission = RemissionsToSave?.Where(Function(r) CType(r, ImportRemission).RemissionDsc = RemissionName).FirstOrDefault
                If ThisRemission IsNot Nothing Then
                    Remission = CType(ThisRemission, ImportRemission).Remission
                Else
                    ' lookup
                    Dim RemissionDP = New RemissionProxy
                    Dim RemissionRR = Await RemissionDP.RemissionLookupAsync($"RemissionDsc='{RemissionName?.Replace("'", "''")}'")
                    If Not RemissionRR.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + RemissionRR.ErrorContext.Message)
                        Return False
                    Else
                        If RemissionRR.ModelList.Count > 0 Then
                            Remission = RemissionRR.ModelList(0).Remission
                        End If
                    End If
                End If
                If Remission = Guid.Empty Then
                    Remission = Guid.NewGuid
                    Dim NewRemission = New ImportRemission With {
                        .Remission = Remission,
                        .RemissionDsc = RemissionName
                    }
                    RemissionsToSave.Add(NewRemission)
                End If
            End If

            ' Pupil, Parent, Debtor, RelationShip Type and export matching
            Try
                ' The relationship type is resolved only when the pupil is not their own debtor
                ' and a relationship is named; otherwise RelationshipType keeps its value. It is a
                ' nullable Guid, which is why the new record reads .Value.
                If Not Me.PupilIsDebtor AndAlso Relationship <> "" Then
                    Dim ThisRelationshipType = RelationshipTypesToSave?.Where(Function(rt) CType(rt, ImportRelationshipType).RelationshipTypeDsc = Relationship).FirstOrDefault
                    If ThisRelationshipType IsNot Nothing Then
                        Me.RelationshipType = CType(ThisRelationshipType, ImportRelationshipType).RelationshipType
                    Else
                        ' lookup
                        Dim ImportRelationshipTypeDP = New RelationshipTypeProxy
                        ' A failure here uses its own relationship-specific message label rather
                        ' than the generic one.
                        Dim ImportRelationshipTypeRR = Await ImportRelationshipTypeDP.RelationshipTypeLookupAsync($"RelationshipTypeDsc='{Relationship?.Replace("'", "''")}'")
                        If Not ImportRelationshipTypeRR.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CRFailedRelationship_Label", "Cross Ref failed on Relationship lookup") + " " + ImportRelationshipTypeRR.ErrorContext.Message)
                            Return False
                        Else
                            If ImportRelationshipTypeRR.ModelList.Count > 0 Then
                                Me.RelationshipType = ImportRelationshipTypeRR.ModelList(0).RelationshipType
                            End If
                        End If
                    End If
                    If Me.RelationshipType = Guid.Empty Then
                        Me.RelationshipType = Guid.NewGuid
                        Dim NewRelationshipType = New ImportRelationshipType With {
                            .RelationshipType = Me.RelationshipType.Value,
                            .RelationshipTypeDsc = Relationship
                        }
                        RelationshipTypesToSave.Add(NewRelationshipType)
                    End If
                End If
                ' find a match on the parent. If PupilIsDebtor Then Save Parent details under pupil details
                Dim UseFirstName = ParentFirstName
                ' When the pupil is the debtor, the pupil's names replace the parent names, so the
                ' contact matched or created below stands for the pupil. Title, email, address and
                ' phones still come from the parent columns.
                Dim UseLastName = ParentLastName
                If Me.PupilIsDebtor Then
                    UseFirstName = FirstName
                    UseLastName = LastName
                End If
                ' A pending parent matches only when all seven compared fields are equal, so a
                ' single differing mobile number gives a separate parent. AddressLine2, Town,
                ' County and PostCode are not compared.
                Dim ThisParent = ParentsToSave?.Where(Function(p)
                                                          Return CType(p, ImportParent).Title = ParentTitle AndAlso
                                                                        CType(p, ImportParent).FirstName = UseFirstName AndAlso
                                                                        CType(p, ImportParent).LastName = UseLastName AndAlso
                                                                        CType(p, ImportParent).PrivateEmail = PrivateEmail AndAlso
                                                                        CType(p, ImportParent).AddressLine1 = AddressLine1 AndAlso
                                                                        CType(p, ImportParent).LandLine = LandLine AndAlso
                                                                        CType(p, ImportParent).Mobile = Mobile
                                                      End Function).FirstOrDefault
                If ThisParent IsNot Nothing Then
                    ParentID = CType(ThisParent, ImportParent).ParentID
                Else
                    ' lookup
                    Dim ImportParentDP = New ContactProxy
                    ' The database match receives the same title, names, first address line, email
                    ' and phones. The first ID in ObjectList becomes ParentID.
                    Dim ImportParentRR = Await ImportParentDP.SelectLookupMatchingIndividualAsync(ParentTitle, UseFirstName, UseLastName, 258, AddressLine1, PrivateEmail, LandLine, Mobile)
                    If Not ImportParentRR.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ImportParentRR.ErrorContext.Message)
                        Return False
                    Else
                        If ImportParentRR.ObjectList.Count > 0 Then
                            ParentID = ImportParentRR.ObjectList(0)
                        End If
                    End If
                End If
                ' A new parent is queued with the full address and the Relationship text. Its
                ' ParentID then serves as the debtor ID and, for self-paying pupils, as the
                ' PupilID too.
                If ParentID = Guid.Empty Then
                    ParentID = Guid.NewGuid
                    Dim NewParent = New ImportParent With {
                        .ParentID = ParentID,
                        .Relationship = Relationship,
                        .Title = ParentTitle,
                        .FirstName = UseFirstName,
                        .LastName = UseLastName,
                        .PrivateEmail = PrivateEmail,
                        .AddressLine1 = AddressLine1,
                        .AddressLine2 = AddressLine2,
                        .Town = Town,
                        .County = County,
                        .PostCode = PostCode,
                        .LandLine = LandLine,
                        .Mobile = Mobile
                    }
                    ParentsToSave.Add(NewParent)
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CRFailedParent_Label", "Cross Ref failed at Parent") + " " + ex.Message)
                Return False
            End Try

            ' find a match on the Debtor
            Try
                ' Debtors share their ID with the parent contact, since both the pending search
                ' and DebtorLookupByDebtorAsync key on ParentID. For example, a new parent G with
                ' no debtor leads to a queued ImportDebtor whose Debtor is G, carrying the row's
                ' AccountNo.
                Dim ThisDebtor = DebtorsToSave?.Where(Function(d) CType(d, ImportDebtor).Debtor = ParentID).FirstOrDefault
                If ThisDebtor IsNot Nothing Then
                    Debtor = CType(ThisDebtor, ImportDebtor).Debtor
                Else
                    ' lookup
                    Dim ImportDebtorDP = New DebtorProxy
                    Dim ImportDebtorRR = Await ImportDebtorDP.DebtorLookupByDebtorAsync(ParentID)
                    If Not ImportDebtorRR.Success Then
                        ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ImportDebtorRR.ErrorContext.Message)
                        Return False
                    Else
                        If ImportDebtorRR.ModelList.Count > 0 Then
                            Debtor = ImportDebtorRR.ModelList(0).Debtor
                        End If
                    End If
                End If
                If Debtor = Guid.Empty Then
                    Debtor = ParentID
                    Dim NewDebtor = New ImportDebtor With {
                        .Debtor = Me.Debtor,
                        .AccountNo = AccountNo
                    }
                    DebtorsToSave.Add(NewDebtor)
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CRFailedDebtor_Label", "Cross Ref failed at Debtor") + " " + ex.Message)
                Return False
            End Try

            ' find a match on the Pupil
            Try
                ' A pupil is matched by PupilNo when it is positive, otherwise by UPID. For
                ' example, PupilNo 0 with UPID A123 searches pending pupils and then the database
                ' on UPID only.
                If PupilNo > 0 Then
                    Dim ThisPupil = PupilsToSave?.Where(Function(p) CType(p, ImportPupil).PupilNo = PupilNo).FirstOrDefault
                    If ThisPupil IsNot Nothing Then
                        PupilID = CType(ThisPupil, ImportPupil).PupilID
                    Else
                        ' lookup
                        Dim ImportPupilDP = New PupilProxy
                        Dim ImportPupilRR = Await ImportPupilDP.PupilLookupByPupilNoAsync(PupilNo)
                        If Not ImportPupilRR.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ImportPupilRR.ErrorContext.Message)
                            Return False
                        Else
                            If ImportPupilRR.ModelList.Count > 0 Then
                                PupilID = ImportPupilRR.ModelList(0).PupilID
                            End If
                        End If
                    End If
                Else
                    Dim ThisPupil = PupilsToSave?.Where(Function(p) CType(p, ImportPupil).UPID = UPID).FirstOrDefault
                    If ThisPupil IsNot Nothing Then
                        PupilID = CType(ThisPupil, ImportPupil).PupilID
                    Else
                        ' lookup
                        Dim ImportPupilDP = New PupilProxy
                        Dim ImportPupilRR = Await ImportPupilDP.PupilLookupAsync($"UPID='{UPID?.Replace("'", "''")}'")
                        If Not ImportPupilRR.Success Then
                            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ImportPupilRR.ErrorContext.Message)
                            Return False
                        Else
                            If ImportPupilRR.ModelList.Count > 0 Then
                                PupilID = ImportPupilRR.ModelList(0).PupilID
                            End If
                        End If
                    End If
                End If
                ' An unmatched pupil normally gets a fresh Guid. A pupil who is their own debtor
                ' takes ParentID instead, so pupil, contact and debtor share one ID, and
                ' RelationshipType is cleared because there is no separate parent.
                If PupilID = Guid.Empty Then
                    PupilID = Guid.NewGuid
                    If PupilIsDebtor Then
                        PupilID = ParentID
                        RelationshipType = Nothing
                    End If
                    ' FSM is converted with CStr before storing. The new pupil is linked to
                    ' SchoolID as PupilSchoolID and to the resolved ParentID.
                    Dim NewPupil = New ImportPupil With {
                        .PupilID = PupilID,
                        .PupilNo = PupilNo,
                        .FirstName = FirstName,
                        .LastName = LastName,
                        .Gender = Gender,
                        .FSM = CStr(FSM),
                        .SEND = SEN,
                        .Adult = Adult,
                        .Mature = Mature,
                        .DOB = DOB,
                        .DietaryNeeds = DietaryNeeds,
                        .MedicalNotes = MedicalNotes,
                        .SchoolDFENumber = SchoolDFENumber,
                        .PupilSchoolID = SchoolID,
                        .ParentID = ParentID,
                        .RelationshipType = RelationshipType,
                        .UPID = UPID,
                        .PupilIsDebtor = PupilIsDebtor
                    }
                    PupilsToSave.Add(NewPupil)
                End If
            Catch ex As Exception
                ErrorAction(XperiosLanguage.GetLanguageString("CRFailedPupil_Label", "Cross Ref failed at Pupil") + " " + ex.Message)
                Return False
            End Try

            ' An invoice is considered only for rows with a positive PupilNo and a named charge.
            ' Whether one is created depends only on the row's own InvoiceTransID being empty; the
            ' pending invoice list is not searched.
            If PupilNo > 0 AndAlso ChargeName <> "" Then
                ' InvoiceTransID
                Try
                    If InvoiceTransID = Guid.Empty Then
                        InvoiceTransID = Guid.NewGuid
                        ' The invoice bills ParentID for the import's academic year. TransDate is
                        ' the start of that year, computed by AcademicYearStarts from the year
                        ' number and the configured start month.
                        Dim NewInvoice = New ImportInvoice With {
                            .TransID = InvoiceTransID,
                            .InvoiceHeading = "Annual Fees",
                            .AcademicYear = Parent.AcademicYearViewModel.AcademicYear,
                            .Debtor = ParentID,
                            .InvoiceType = DLInvoiceModel.InvoiceTypeEnum.YearlyInvoice,
                            .Status = "N",
                            .TransDate = CoreFunctions.AcademicYearStarts(Parent.AcademicYearViewModel.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth)
                        }
                        InvoicesToSave.Add(NewInvoice)
                    End If
                Catch ex As Exception
                    ErrorAction(XperiosLanguage.GetLanguageString("CRFailedPupilInvoice_Label", "Cross Ref failed at Pupil Invoice") + " " + ex.Message)
                    Return False
                End Try
            End If
            ' Reaching here means every stage completed, and each reference on the row holds a
            ' found or newly queued ID.
            Return True
        Catch ex As Exception
            ' This catches anything thrown outside the inner stage blocks, including the centre,
            ' activity, plan, rate and remission steps.
            ErrorAction(XperiosLanguage.GetLanguageString("CrossRefFailed_Label", "Cross Ref failed") + " " + ex.Message)
            Return False
        End Try
    End Function
#End Region

End Class
