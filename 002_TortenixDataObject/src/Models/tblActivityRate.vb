' Holds an activity rate record as a self-tracking entity. Each scalar setter other than
' ActivityRate compares the values, records the prior value in ChangeTracker, writes the field and
' calls OnPropertyChanged. tblLedgerCode and its key LedgerCodeID are kept in agreement, and each
' child collection's CollectionChanged handler points the collection's items back at this rate
' and, while tracking is on, records the change. New rates come from the constructor. Serialized
' rates pass through OnDeserializingMethod, member assignment with the handlers muted, and
' OnDeserializedMethod, which turns tracking on. Delete leads through the tracker's
' ObjectStateChanging event into ClearNavigationProperties, and whole collections can be swapped
' only while tracking is off.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
''' <summary>
''' Entity for one activity rate, carried by DataContractSerializer. IsReference:=True writes each
''' object once and refers back to it after that. This is required because every child in the
''' navigation collections points back at this rate; without it the cycles in the graph could not be
''' written. The KnownType list names each related type the serializer may meet while walking the
''' navigation properties. A new navigation type has to be added to this list too, or serializing a
''' graph that contains it fails.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblActivityPlan))> _
<KnownType(GetType(tblLedgerCode))> _
<KnownType(GetType(tblActivityRateCharge))> _
<KnownType(GetType(tblActivityRateRuleResult))> _
<KnownType(GetType(tblCoachRoute))> _
<KnownType(GetType(tblCourseModule))> _
<KnownType(GetType(tblDiaryEventActivity))> _
<KnownType(GetType(tblDiaryPupil))> _
<KnownType(GetType(tblGroupMemberBillingPeriod))> _
<KnownType(GetType(tblLiveProspectusActivity))> _
<KnownType(GetType(tblOnlineTuitionLine))> _
<KnownType(GetType(tblProspectu))> _
<KnownType(GetType(tblPupilApplication))> _
<KnownType(GetType(tblPupilTuition))> _
<KnownType(GetType(tblPupilTuitionCredit))> _
<KnownType(GetType(tblResourceApplication))> _
<KnownType(GetType(tblResourceGroup))> _
<KnownType(GetType(tblResourceHireLoanRequirement))> _
<KnownType(GetType(tblSubscription))> _
<KnownType(GetType(tblSubscriptionApplication))> _
<KnownType(GetType(tblSubscriptionMemberBillingPeriod))> _
<KnownType(GetType(tblGroup))> _
<KnownType(GetType(tblGroupWaitingList))> _
<KnownType(GetType(tblPupilWaitingList))> _
<KnownType(GetType(tblPupilBillingPeriod))> _
<KnownType(GetType(tblOnlineApplicationLine))> _
<KnownType(GetType(tblDebtorBillingAdjustment))> _
<KnownType(GetType(tblDLInvoiceLine))> _
Public Class tblActivityRate
    Implements IRecordCard
    Implements INotifyPropertyChanged
    Implements IObjectWithChangeTracker

    ''' <summary>
    ''' Runs only for objects built in code. DataContractSerializer does not call constructors, so
    ''' deserialized and cloned rates keep the serialized key and values instead of these defaults.
    ''' Each assignment here goes through its property setter, so it creates the change tracker on
    ''' first use and raises PropertyChanged.
    ''' </summary>
    Public Sub New()
        ' A fresh key for each new instance. It is set here, before tracking can be on. Once the
        ' object is tracked in any state other than Added, the ActivityRate setter throws on a new
        ' key.
        ActivityRate = System.Guid.NewGuid()
        ' String fields start as Nothing, so each "" assigned here differs from its field. Each
        ' such assignment goes through RecordOriginalValue and OnPropertyChanged, unlike the False
        ' and zero assignments further down, which match the defaults the fields already hold.
        ActivityRateDsc = ""
        ' These single-letter codes are stored as they stand. The setters do not check them
        ' against any list, so later assignments accept any string, including Nothing.
        ActivityRateType = "P"
        ' No listener can subscribe to PropertyChanged before the constructor returns, so the
        ' events these assignments raise reach nobody. A caller that wants to see the initial
        ' values has to read the properties after construction.
        LessonType = "G"
        BandType = "N"
        ' False is already the field's default, so Object.Equals finds no change: nothing is
        ' recorded and no PropertyChanged is raised. The same holds for 0.0F below. The
        ' LedgerCodeID assignment is the same case, because Nothing converts to the same default
        ' the field already holds.
        UseProgressiveBanding = False
        ChargeType = "H"
        ' MultiActivityDiscount is a Single, so it holds about seven significant digits.
        MultiActivityDiscount = 0.0F
        MultiActivityDiscountType = "N"
        ' The constant 10 is in range for Short, so it converts at compile time with no runtime
        ' check. The field starts at 0, so this is a real change: the setter passes 0 to
        ' RecordOriginalValue and then stores 10.
        PupilDuration = 10
        ChargeScheduleOrActual = "S"
        ' Like UseProgressiveBanding, this line and the next two False assignments equal the field
        ' defaults. They leave the tracker and any listeners untouched and could be removed
        ' without changing what a new rate holds.
        PreviousChargeAdjustment = False
        NoPayerRemission = False
        NoEnrolmentFee = False
        ' ActivityRateShortDsc starts as Nothing, so "" here counts as a change and is recorded.
        ' RecordCardDsc reads ActivityRateDsc only, so this short form never appears as the
        ' record-card description.
        ActivityRateShortDsc = ""
        ' LedgerCodeID is a non-nullable Guid, so Nothing converts to the type's default value.
        ' Only the key field is written here; tblLedgerCode stays Nothing and FixuptblLedgerCode
        ' does not run.
        LedgerCodeID = Nothing
        CreditBased = False
        SuppressAllDiscount = False
        ' Archive, NoSiblingDiscount, NoMultiDiscount, NoActivityRemission and the two GroupFree
        ' flags get no assignment in this constructor. A new rate therefore holds them False
        ' without any of their setters having run and without any entry in the tracker.
        ActivityRateNotes = ""
    End Sub

    #Region "Primitive Properties"

    ''' <summary>
    ''' Returns ActivityRateDsc unchanged. It is "" for a new rate and Nothing if the description
    ''' has been set to Nothing.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.ActivityRateDsc
        End Get
    End Property

    ''' <summary>
    ''' The same value as ActivityRate and EntityKey.
    ''' </summary>
    Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Keep this string equal to the name of the key property ActivityRate. The compiler does not
    ''' tie the two together, so renaming the property leaves this string behind.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ActivityRate"
        End Get
    End Property

    ''' <summary>
    ''' Goes through the Archive setter, so archiving is tracked like any other edit: the prior
    ''' value is recorded and the state becomes Modified unless it is Added or Deleted. Setting the
    ''' value it already has does nothing.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' Inside this method the parameter Archive hides the property of the same name, and VB
        ' names are not case-sensitive. The Me qualifier is what makes the left side the property
        ' rather than the parameter, so removing it would turn this line into a self-assignment of
        ' the parameter.
        Me.Archive = Archive
    End Sub

    ''' <summary>
    ''' Reads through the Archive getter, which returns the field and has no side effects, so
    ''' calling this never creates a tracker, changes the state or raises an event.
    ''' </summary>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    ''' <summary>
    ''' Marks this rate through MarkAllAsDeleted. If that moves the tracker to Deleted,
    ''' HandleObjectStateChanging empties every navigation property and clears the children's
    ''' back-references.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAllAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so it matches ActivityRate without raising any event.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _activityRate
    End Function

    ''' <summary>
    ''' A fixed label for the entity type. It is the same for every rate and does not identify a
    ''' single record.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Activity Rate"

    End Function

    ''' <summary>
    ''' Names of the scalar properties offered for data binding. Each string must match a property
    ''' name exactly, because no compiler check links them. The key ActivityRate is left out, so
    ''' binding never offers it for editing. A new list is built on each call, so a caller may
    ''' change it freely.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim DataboundProperties As New List(Of String)

        ' Names come out in the order they are added here. Nothing sorts the list or removes a
        ' repeated name, so a name added twice would be offered twice to whatever consumes the
        ' list.
        DataboundProperties.Add("ActivityRateDsc")
        DataboundProperties.Add("ActivityRateType")
        DataboundProperties.Add("LessonType")
        DataboundProperties.Add("ChargeType")
        DataboundProperties.Add("BandType")
        DataboundProperties.Add("UseProgressiveBanding")
        DataboundProperties.Add("MultiActivityDiscountType")
        DataboundProperties.Add("MultiActivityDiscount")
        DataboundProperties.Add("PupilDuration")
        DataboundProperties.Add("ChargeScheduleOrActual")
        DataboundProperties.Add("PreviousChargeAdjustment")
        DataboundProperties.Add("NoPayerRemission")
        DataboundProperties.Add("NoEnrolmentFee")
        ' A bound edit of Archive and a SetArchive call end in the same setter and record under
        ' the same "Archive" key. Afterwards the tracker cannot tell which route made the change.
        DataboundProperties.Add("Archive")
        ' LedgerCodeID is bound as a raw key. A bound edit runs its setter, which drops a loaded
        ' tblLedgerCode whose key differs from the new value and takes this rate out of that
        ' ledger code's tblActivityRates.
        DataboundProperties.Add("LedgerCodeID")
        DataboundProperties.Add("CreditBased")
        DataboundProperties.Add("ActivityRateShortDsc")
        DataboundProperties.Add("SuppressAllDiscount")
        DataboundProperties.Add("ActivityRateNotes")
        ' This name and the four after it are never assigned by the constructor, so binding shows
        ' them False on a new rate without any recorded edit behind that value.
        DataboundProperties.Add("NoSiblingDiscount")
        DataboundProperties.Add("NoMultiDiscount")
        DataboundProperties.Add("NoActivityRemission")
        DataboundProperties.Add("GroupFreeIfInCentreLesson")
        DataboundProperties.Add("GroupFreeIfInSchoolLesson")
        ' The list holds 24 names, which covers every scalar property except the key ActivityRate.
        ' LedgerCodeID is the only one of them that GetParentEntityType maps to a type.
        Return DataboundProperties

    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the entity type it refers to. Matching ignores case
    ''' through ToLower. LedgerCodeID is the only foreign key here, so every other name returns
    ''' Nothing. A Nothing argument throws NullReferenceException at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower

            Case "ledgercodeid"
                ' Example: "LedgerCodeID", "ledgercodeid" and "LedgerCodeId" all lowercase to
                ' "ledgercodeid" under an English culture, so each returns the tblLedgerCode type.
                Return GetType(tblLedgerCode)

        End Select
        ' Reached for "", for scalar names such as "Archive", and for navigation names such as
        ' "tblLedgerCode", which names the reference rather than its key. Callers must treat
        ' Nothing as "not a foreign key".
        Return Nothing

    End Function

    ''' <summary>
    ''' A fixed plural name, not derived from the class name, so renaming the class needs this
    ''' string changed by hand.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblActivityRates"
    End Function

    ''' <summary>
    ''' Adds a related entity to the collection that holds its type. The test is exact type
    ''' equality, so a subclass of a listed type is not matched and gets False. Adding raises the
    ''' collection's CollectionChanged event, so the matching handler points the child back at this
    ''' rate and, when tracking is on, records the addition. False means no collection takes this
    ''' type, and nothing is changed. A Nothing Entity throws at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        ' GetType returns the runtime type of the object, so the declared type of the caller's
        ' variable plays no part in which branch matches. An object typed as the interface but
        ' built as tblPupilTuition matches the tblPupilTuition test.
        Dim Type = Entity.GetType

        ' The tests run from the top and the first match returns, so the order of the branches
        ' decides which collection receives an entity of a given type.
        If Type = GetType(tblActivityPlan) Then
            ' Add raises CollectionChanged, and FixuptblActivityPlanByActivityRate1 runs inside
            ' that call, so the plan's tblActivityRateByActivityRate1 already names this rate when
            ' True is returned.
            tblActivityPlanByActivityRate1.Add(Entity)
            Return True
        ElseIf Type = GetType(tblActivityPlan) Then
            tblActivityPlanByActivityRate2.Add(Entity)
            Return True
        ElseIf Type = GetType(tblActivityPlan) Then
            tblActivityPlanByActivityRate3.Add(Entity)
            Return True
        ElseIf Type = GetType(tblActivityPlan) Then
            tblActivityPlanByActivityRate4.Add(Entity)
            Return True
        ElseIf Type = GetType(tblActivityRateCharge) Then
            ' Entity is typed as the interface while Add takes the element type, so this call
            ' relies on an implicit narrowing conversion. The type test just above is what makes
            ' that conversion succeed at run time, and each branch pairs its test with the
            ' matching collection for the same reason.
            tblActivityRateCharges.Add(Entity)
            Return True
        ElseIf Type = GetType(tblActivityRateRuleResult) Then
            tblActivityRateRuleResults.Add(Entity)
            Return True
        ElseIf Type = GetType(tblCoachRoute) Then
            tblCoachRoutes.Add(Entity)
            Return True
        ElseIf Type = GetType(tblCourseModule) Then
            tblCourseModules.Add(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            ' A tblDiaryEventActivity lands here. FixuptblDiaryEventActivityByActivityRate1 then
            ' points the child's tblActivityRateByActivityRate1 at this rate and, while this rate
            ' is tracked, records the addition under that collection's name.
            tblDiaryEventActivityByActivityRate1.Add(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            tblDiaryEventActivityByActivityRate2.Add(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            tblDiaryEventActivityByActivityRate3.Add(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            tblDiaryEventActivityByActivityRate4.Add(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryPupil) Then
            tblDiaryPupils.Add(Entity)
            Return True
        ElseIf Type = GetType(tblGroupMemberBillingPeriod) Then
            tblGroupMemberBillingPeriods.Add(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            ' A tblLiveProspectusActivity lands here. Its first link,
            ' tblActivityRateByActivityRate1, is the back-reference the collection's handler
            ' writes; the activity's other three links are left alone.
            tblLiveProspectusActivityByActivityRate1.Add(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            tblLiveProspectusActivityByActivityRate2.Add(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            tblLiveProspectusActivityByActivityRate3.Add(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            tblLiveProspectusActivityByActivityRate4.Add(Entity)
            Return True
        ElseIf Type = GetType(tblOnlineTuitionLine) Then
            tblOnlineTuitionLines.Add(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            ' A tblProspectu lands here and is linked back through tblActivityRateByActivityRate1
            ' by FixuptblProspectuByActivityRate1.
            tblProspectuByActivityRate1.Add(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            tblProspectuByActivityRate2.Add(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            tblProspectuByActivityRate3.Add(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            tblProspectuByActivityRate4.Add(Entity)
            Return True
        ElseIf Type = GetType(tblPupilApplication) Then
            tblPupilApplications.Add(Entity)
            Return True
        ElseIf Type = GetType(tblPupilTuition) Then
            ' Single-link types such as tblPupilTuition have one collection each. After this
            ' branch returns True, the tuition's tblActivityRate names this rate, and a tracked
            ' rate has recorded the addition under "tblPupilTuitions".
            tblPupilTuitions.Add(Entity)
            Return True
        ElseIf Type = GetType(tblPupilTuitionCredit) Then
            tblPupilTuitionCredits.Add(Entity)
            Return True
        ElseIf Type = GetType(tblResourceApplication) Then
            tblResourceApplications.Add(Entity)
            Return True
        ElseIf Type = GetType(tblResourceGroup) Then
            tblResourceGroups.Add(Entity)
            Return True
        ElseIf Type = GetType(tblResourceHireLoanRequirement) Then
            tblResourceHireLoanRequirements.Add(Entity)
            Return True
        ElseIf Type = GetType(tblSubscription) Then
            tblSubscriptions.Add(Entity)
            Return True
        ElseIf Type = GetType(tblSubscriptionApplication) Then
            tblSubscriptionApplications.Add(Entity)
            Return True
        ElseIf Type = GetType(tblSubscriptionMemberBillingPeriod) Then
            tblSubscriptionMemberBillingPeriods.Add(Entity)
            Return True
        ElseIf Type = GetType(tblGroup) Then
            ' Groups are matched by exact type like the rest. A tblGroupWaitingList is a separate
            ' type, so it falls through to its own branch below and never lands in tblGroups.
            tblGroups.Add(Entity)
            Return True
        ElseIf Type = GetType(tblGroupWaitingList) Then
            tblGroupWaitingLists.Add(Entity)
            Return True
        ElseIf Type = GetType(tblPupilWaitingList) Then
            tblPupilWaitingLists.Add(Entity)
            Return True
        ElseIf Type = GetType(tblPupilBillingPeriod) Then
            tblPupilBillingPeriods.Add(Entity)
            Return True
        ElseIf Type = GetType(tblOnlineApplicationLine) Then
            tblOnlineApplicationLines.Add(Entity)
            Return True
        ElseIf Type = GetType(tblDebtorBillingAdjustment) Then
            tblDebtorBillingAdjustments.Add(Entity)
            Return True
        ElseIf Type = GetType(tblDLInvoiceLine) Then
            ' Example: a tblLedgerCode reaches past this last branch and returns False. It is the
            ' parent on the ledger code link and is held in tblLedgerCode, not in a collection, so
            ' it has to be attached by assigning that property.
            tblDLInvoiceLines.Add(Entity)
            Return True
        End If
        ' The type has no collection on tblActivityRate, so nothing was added.
        Return False

    End Function

    ''' <summary>
    ''' Uses the same exact-type dispatch as AddEntityToCollection. True means the type was
    ''' recognised, not that an item was removed: the result of Remove is not checked, so removing
    ''' an entity that is not in the collection still returns True. When the item was present, the
    ''' collection's handler clears its back-reference, but only if that reference still points to
    ''' this rate, and records the removal while tracking is on. A Nothing Entity throws at GetType.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        ' Example: a tblLedgerCode returns False here too. That link is broken by setting
        ' tblLedgerCode to Nothing, which FixuptblLedgerCode follows up by taking this rate out of
        ' the ledger code's tblActivityRates.
        Dim Type = Entity.GetType

        If Type = GetType(tblActivityPlan) Then
            ' Remove raises CollectionChanged with the plan in OldItems.
            ' FixuptblActivityPlanByActivityRate1 then looks only at the plan's
            ' tblActivityRateByActivityRate1 when deciding whether to clear a back-reference.
            tblActivityPlanByActivityRate1.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblActivityPlan) Then
            tblActivityPlanByActivityRate2.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblActivityPlan) Then
            tblActivityPlanByActivityRate3.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblActivityPlan) Then
            tblActivityPlanByActivityRate4.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblActivityRateCharge) Then
            tblActivityRateCharges.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblActivityRateRuleResult) Then
            tblActivityRateRuleResults.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblCoachRoute) Then
            tblCoachRoutes.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblCourseModule) Then
            tblCourseModules.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            ' The diary event activity leaves the first diary link here. Only its
            ' tblActivityRateByActivityRate1 is examined by the handler, so a reference this rate
            ' holds through another link is unaffected.
            tblDiaryEventActivityByActivityRate1.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            tblDiaryEventActivityByActivityRate2.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            tblDiaryEventActivityByActivityRate3.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryEventActivity) Then
            tblDiaryEventActivityByActivityRate4.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblDiaryPupil) Then
            tblDiaryPupils.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblGroupMemberBillingPeriod) Then
            tblGroupMemberBillingPeriods.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            tblLiveProspectusActivityByActivityRate1.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            tblLiveProspectusActivityByActivityRate2.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            tblLiveProspectusActivityByActivityRate3.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblLiveProspectusActivity) Then
            tblLiveProspectusActivityByActivityRate4.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblOnlineTuitionLine) Then
            tblOnlineTuitionLines.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            ' The prospectus leaves tblProspectuByActivityRate1. If the same prospectus also sits
            ' in another of the four prospectus collections, it stays there.
            tblProspectuByActivityRate1.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            tblProspectuByActivityRate2.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            tblProspectuByActivityRate3.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblProspectu) Then
            tblProspectuByActivityRate4.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblPupilApplication) Then
            tblPupilApplications.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblPupilTuition) Then
            tblPupilTuitions.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblPupilTuitionCredit) Then
            tblPupilTuitionCredits.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblResourceApplication) Then
            tblResourceApplications.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblResourceGroup) Then
            tblResourceGroups.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblResourceHireLoanRequirement) Then
            tblResourceHireLoanRequirements.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblSubscription) Then
            tblSubscriptions.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblSubscriptionApplication) Then
            tblSubscriptionApplications.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblSubscriptionMemberBillingPeriod) Then
            tblSubscriptionMemberBillingPeriods.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblGroup) Then
            ' A group leaves tblGroups here. Its tblActivityRate is cleared by the handler only
            ' when it still holds this exact rate instance.
            tblGroups.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblGroupWaitingList) Then
            tblGroupWaitingLists.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblPupilWaitingList) Then
            tblPupilWaitingLists.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblPupilBillingPeriod) Then
            tblPupilBillingPeriods.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblOnlineApplicationLine) Then
            tblOnlineApplicationLines.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblDebtorBillingAdjustment) Then
            tblDebtorBillingAdjustments.Remove(Entity)
            Return True
        ElseIf Type = GetType(tblDLInvoiceLine) Then
            tblDLInvoiceLines.Remove(Entity)
            Return True
        End If
        ' The type has no collection on tblActivityRate, so nothing was touched.
        Return False

    End Function

    ''' <summary>
    ''' Deep copy made by a DataContractSerializer round trip. The whole graph reachable through
    ''' DataMember navigation properties is copied, and IsReference keeps objects that are shared in
    ''' the graph shared in the copy. No constructor runs, so the copy keeps this rate's
    ''' ActivityRate key rather than getting a new Guid, and the constructor defaults are not
    ''' reapplied. OnDeserializedMethod then switches tracking on for the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim dcs As New System.Runtime.Serialization.DataContractSerializer(GetType(tblActivityRate))
        ' The stream lives only for this call. Using disposes it when Return leaves the block,
        ' which happens after ReadObject has finished reading from it, and also when either
        ' serializer call throws.
        Using ms As New System.IO.MemoryStream
            ' WriteObject reads every DataMember through its getter. Each navigation getter that
            ' finds its field Nothing creates an empty collection at that moment, with its handler
            ' attached, so after Clone the source rate has all its collections built even if it
            ' never used them.
            dcs.WriteObject(ms, Me)
            ' Rewind before reading. WriteObject leaves the stream positioned at its end, where
            ' ReadObject would find no data.
            ms.Position = 0
            ' ReadObject returns Object, and CType checks that it is a tblActivityRate. Because
            ' ChangeTracker is itself a DataMember, the copy carries whatever of this rate's
            ' tracker was serialized, and the copy's children point at the copy rather than at
            ' this rate.
            Return CType(dcs.ReadObject(ms), tblActivityRate)
        End Using
    End Function


    ''' <summary>
    ''' Primary key. It can change only while tracking is off or the object is in the Added state.
    ''' Unlike the other setters it records no prior value, so a key change is not kept among the
    ''' tracked edits.
    ''' </summary>
    <DataMember()> _
    Public Property ActivityRate As System.Guid
        Get
            Return _activityRate
        End Get
        Set(ByVal value As System.Guid)
            ' Object.Equals on two boxed Guids compares their values, so assigning the same key
            ' again is a no-op and never throws.
            If Not Object.Equals(_activityRate, value) Then
                ' Reading ChangeTracker here creates a tracker if none exists yet. Example: a rate
                ' deserialized in the Unchanged state throws on a new key; a rate in the Added
                ' state, or one whose tracking is off, takes the new key without complaint.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ActivityRate' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                ' The key is written before PropertyChanged is raised, so EntityKey, RecordCardID
                ' and ActivityRate already return the new Guid to any listener that reads them in
                ' its handler.
                _activityRate = value
                ' In the Added state, OnPropertyChanged leaves the state as Added.
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As System.Guid

    <DataMember()> _
    Public Property ActivityRateDsc As String
        Get
            Return _activityRateDsc
        End Get
        Set(ByVal value As String)
            ' Object.Equals compares string content, so assigning an equal string records nothing
            ' and leaves the state alone. Nothing and "" count as different, so changing one to
            ' the other is an edit.
            If Not Object.Equals(_activityRateDsc, value) Then
                ' The prior value is recorded before the field is overwritten. In the other order
                ' the new value would be recorded as the earlier one.
                ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                ' RecordCardDsc reads this field through the property. A listener on
                ' PropertyChanged for ActivityRateDsc therefore sees the record-card description
                ' change at the same moment, although no separate event is raised for
                ' RecordCardDsc.
                _activityRateDsc = value
                ' The name passed has to equal the property name for binding to refresh the right
                ' field. Nothing checks it at compile time, so renaming the property means editing
                ' this string and the RecordOriginalValue key above.
                OnPropertyChanged("ActivityRateDsc")
            End If
        End Set
    End Property
    Private _activityRateDsc As String

    <DataMember()> _
    Public Property ActivityRateType As String
        Get
            Return _activityRateType
        End Get
        Set(ByVal value As String)
            ' Example: changing "P" to "C" passes "P" to RecordOriginalValue, writes "C", and then
            ' OnPropertyChanged moves a rate in the Unchanged state to Modified.
            If Not Object.Equals(_activityRateType, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRateType", _activityRateType)
                _activityRateType = value
                OnPropertyChanged("ActivityRateType")
            End If
        End Set
    End Property
    Private _activityRateType As String

    <DataMember()> _
    Public Property LessonType As String
        Get
            Return _lessonType
        End Get
        Set(ByVal value As String)
            ' Assigning "G" to a rate that already holds "G" fails this test, so neither the
            ' tracker nor any listener is told. Repeated writes of an unchanged value are
            ' therefore cheap and leave the state alone.
            If Not Object.Equals(_lessonType, value) Then
                ChangeTracker.RecordOriginalValue("LessonType", _lessonType)
                _lessonType = value
                OnPropertyChanged("LessonType")
            End If
        End Set
    End Property
    Private _lessonType As String

    <DataMember()> _
    Public Property ChargeType As String
        Get
            Return _chargeType
        End Get
        Set(ByVal value As String)
            ' String equality here is ordinal and case-sensitive. Replacing "H" with "h" is a
            ' change and is recorded, even though the two may mean the same to a reader.
            If Not Object.Equals(_chargeType, value) Then
                ChangeTracker.RecordOriginalValue("ChargeType", _chargeType)
                _chargeType = value
                OnPropertyChanged("ChargeType")
            End If
        End Set
    End Property
    Private _chargeType As String

    <DataMember()> _
    Public Property BandType As String
        Get
            Return _bandType
        End Get
        Set(ByVal value As String)
            ' Nothing and "N" differ, so setting the band code to Nothing is a tracked edit that
            ' records "N" as the prior value and raises PropertyChanged for BandType.
            If Not Object.Equals(_bandType, value) Then
                ChangeTracker.RecordOriginalValue("BandType", _bandType)
                _bandType = value
                OnPropertyChanged("BandType")
            End If
        End Set
    End Property
    Private _bandType As String

    <DataMember()> _
    Public Property UseProgressiveBanding As Boolean
        Get
            Return _useProgressiveBanding
        End Get
        Set(ByVal value As Boolean)
            ' Object.Equals boxes both Booleans and compares their values, so only a real flip
            ' passes this test. For a flag the value recorded is always the opposite of the one
            ' being written.
            If Not Object.Equals(_useProgressiveBanding, value) Then
                ChangeTracker.RecordOriginalValue("UseProgressiveBanding", _useProgressiveBanding)
                _useProgressiveBanding = value
                OnPropertyChanged("UseProgressiveBanding")
            End If
        End Set
    End Property
    Private _useProgressiveBanding As Boolean

    <DataMember()> _
    Public Property MultiActivityDiscountType As String
        Get
            Return _multiActivityDiscountType
        End Get
        Set(ByVal value As String)
            ' MultiActivityDiscountType and MultiActivityDiscount have separate setters and
            ' separate tracker entries. Changing one never touches the other, so code that needs
            ' them to agree has to set both.
            If Not Object.Equals(_multiActivityDiscountType, value) Then
                ChangeTracker.RecordOriginalValue("MultiActivityDiscountType", _multiActivityDiscountType)
                _multiActivityDiscountType = value
                OnPropertyChanged("MultiActivityDiscountType")
            End If
        End Set
    End Property
    Private _multiActivityDiscountType As String

    <DataMember()> _
    Public Property MultiActivityDiscount As Single
        Get
            Return _multiActivityDiscount
        End Get
        Set(ByVal value As Single)
            ' Object.Equals on boxed Singles compares exact values, so 0.1F and a computed
            ' 0.1000001F differ and count as an edit. NaN equals NaN here, so assigning NaN twice
            ' is recorded only once.
            If Not Object.Equals(_multiActivityDiscount, value) Then
                ChangeTracker.RecordOriginalValue("MultiActivityDiscount", _multiActivityDiscount)
                ' -0.0F equals 0.0F under Single.Equals, so assigning -0.0F to a zero discount
                ' fails the test above. The field keeps the zero it already has and nothing is
                ' recorded.
                _multiActivityDiscount = value
                OnPropertyChanged("MultiActivityDiscount")
            End If
        End Set
    End Property
    Private _multiActivityDiscount As Single

    ''' <summary>
    ''' PupilDuration is a Short. A value outside -32768 to 32767 fails in the conversion before it
    ''' reaches the setter.
    ''' </summary>
    <DataMember()> _
    Public Property PupilDuration As Short
        Get
            Return _pupilDuration
        End Get
        Set(ByVal value As Short)
            ' Example: changing 10 to 15 records 10 and raises PropertyChanged for PupilDuration.
            ' Assigning 15 again does nothing, and assigning 10 afterwards is a new edit that
            ' records 15.
            If Not Object.Equals(_pupilDuration, value) Then
                ChangeTracker.RecordOriginalValue("PupilDuration", _pupilDuration)
                _pupilDuration = value
                OnPropertyChanged("PupilDuration")
            End If
        End Set
    End Property
    Private _pupilDuration As Short

    <DataMember()> _
    Public Property ChargeScheduleOrActual As String
        Get
            Return _chargeScheduleOrActual
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_chargeScheduleOrActual, value) Then
                ChangeTracker.RecordOriginalValue("ChargeScheduleOrActual", _chargeScheduleOrActual)
                _chargeScheduleOrActual = value
                ' Raised after the field is written, so a listener that reads
                ' ChargeScheduleOrActual in its handler already sees the new string rather than
                ' the old one.
                OnPropertyChanged("ChargeScheduleOrActual")
            End If
        End Set
    End Property
    Private _chargeScheduleOrActual As String

    <DataMember()> _
    Public Property PreviousChargeAdjustment As Boolean
        Get
            Return _previousChargeAdjustment
        End Get
        Set(ByVal value As Boolean)
            ' The setter does not read ChangeTrackingEnabled itself. RecordOriginalValue is called
            ' on every real change, whether tracking is on or off, and the tracker decides what to
            ' keep.
            If Not Object.Equals(_previousChargeAdjustment, value) Then
                ChangeTracker.RecordOriginalValue("PreviousChargeAdjustment", _previousChargeAdjustment)
                _previousChargeAdjustment = value
                OnPropertyChanged("PreviousChargeAdjustment")
            End If
        End Set
    End Property
    Private _previousChargeAdjustment As Boolean

    <DataMember()> _
    Public Property NoPayerRemission As Boolean
        Get
            Return _noPayerRemission
        End Get
        Set(ByVal value As Boolean)
            ' A Deleted rate still takes the edit: the field changes and the prior value is passed
            ' to the tracker. Only the state is held at Deleted, by the test in OnPropertyChanged.
            If Not Object.Equals(_noPayerRemission, value) Then
                ChangeTracker.RecordOriginalValue("NoPayerRemission", _noPayerRemission)
                _noPayerRemission = value
                OnPropertyChanged("NoPayerRemission")
            End If
        End Set
    End Property
    Private _noPayerRemission As Boolean

    <DataMember()> _
    Public Property NoEnrolmentFee As Boolean
        Get
            Return _noEnrolmentFee
        End Get
        Set(ByVal value As Boolean)
            ' The key "NoEnrolmentFee" passed here is also the name GetDataboundProperties lists,
            ' so a bound edit and a direct one record under the same key.
            If Not Object.Equals(_noEnrolmentFee, value) Then
                ChangeTracker.RecordOriginalValue("NoEnrolmentFee", _noEnrolmentFee)
                _noEnrolmentFee = value
                OnPropertyChanged("NoEnrolmentFee")
            End If
        End Set
    End Property
    Private _noEnrolmentFee As Boolean

    <DataMember()> _
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            ' SetArchive also lands here, so both routes record the prior value the same way.
            If Not Object.Equals(_archive, value) Then
                ' Example: SetArchive(True) on an Unchanged rate passes False to
                ' RecordOriginalValue under "Archive", stores True, and OnPropertyChanged leaves
                ' the rate Modified.
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()> _
    Public Property LedgerCodeID As System.Guid
        Get
            Return _ledgerCodeID
        End Get
        Set(ByVal value As System.Guid)
            ' LedgerCodeID and tblLedgerCode are kept in agreement from both sides. This setter
            ' drops the loaded ledger code when the new key differs from that ledger code's key.
            ' FixuptblLedgerCode works the other way: it copies the loaded ledger code's key into
            ' LedgerCodeID.
            If Not Object.Equals(_ledgerCodeID, value) Then
                ' The prior key is recorded before the navigation reference is dropped. Dropping
                ' it runs FixuptblLedgerCode, which records the prior reference as well, so the
                ' tracker ends up holding both the old key and the old ledger code.
                ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                ' This check is skipped while deserializing. Members arrive one at a time, so the
                ' key and the reference cannot be compared until both are in place. When the key
                ' equals the loaded ledger code's key, nothing is dropped. That is what stops the
                ' two sides from looping: FixuptblLedgerCode assigns the key it has just read,
                ' this test finds it equal, and the reference stays.
                If Not IsDeserializing AndAlso Not Me.tblLedgerCode Is Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                    ' This runs the tblLedgerCode setter and FixuptblLedgerCode with Nothing. That
                    ' takes this rate out of the old ledger code's tblActivityRates and records
                    ' the old reference, but it does not write LedgerCodeID, because the handler
                    ' only copies a key from a reference that is not Nothing. Example: a rate is
                    ' linked to ledger code A with key a, and LedgerCodeID is set to b. Key a is
                    ' recorded, A is dropped and loses this rate from its list, and the field then
                    ' becomes b with no ledger code loaded.
                    Me.tblLedgerCode = Nothing
                End If
                ' Outside deserialization, by the time this field is written either tblLedgerCode
                ' is Nothing or its key equals the new value. Listeners notified just below
                ' therefore never see the key and the reference disagree.
                _ledgerCodeID = value
                ' Raised once for LedgerCodeID. When the reference was dropped above, the
                ' tblLedgerCode setter has already raised its own PropertyChanged, so listeners
                ' hear tblLedgerCode first and LedgerCodeID second.
                OnPropertyChanged("LedgerCodeID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' While deserializing, this field and _tblLedgerCode are restored independently and are never
    ''' compared. They agree afterwards only if the stream held matching values for both.
    ''' </summary>
    Private _ledgerCodeID As System.Guid

    <DataMember()> _
    Public Property CreditBased As Boolean
        Get
            Return _creditBased
        End Get
        Set(ByVal value As Boolean)
            ' True over True, or False over False, fails the test, so repeated identical
            ' assignments record nothing after the first real change.
            If Not Object.Equals(_creditBased, value) Then
                ChangeTracker.RecordOriginalValue("CreditBased", _creditBased)
                _creditBased = value
                OnPropertyChanged("CreditBased")
            End If
        End Set
    End Property
    Private _creditBased As Boolean

    <DataMember()> _
    Public Property ActivityRateShortDsc As String
        Get
            Return _activityRateShortDsc
        End Get
        Set(ByVal value As String)
            ' Nothing and "" differ here, as in ActivityRateDsc. Example: clearing the short text
            ' to Nothing on a new rate records "" as the prior value and raises PropertyChanged.
            If Not Object.Equals(_activityRateShortDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRateShortDsc", _activityRateShortDsc)
                _activityRateShortDsc = value
                OnPropertyChanged("ActivityRateShortDsc")
            End If
        End Set
    End Property
    Private _activityRateShortDsc As String

    <DataMember()> _
    Public Property SuppressAllDiscount As Boolean
        Get
            Return _suppressAllDiscount
        End Get
        Set(ByVal value As Boolean)
            ' Nothing in this class reads this flag. It is only stored, tracked, listed for
            ' binding and serialized, so its effect lies wherever other code reads the property.
            If Not Object.Equals(_suppressAllDiscount, value) Then
                ChangeTracker.RecordOriginalValue("SuppressAllDiscount", _suppressAllDiscount)
                _suppressAllDiscount = value
                OnPropertyChanged("SuppressAllDiscount")
            End If
        End Set
    End Property
    Private _suppressAllDiscount As Boolean

    <DataMember()> _
    Public Property ActivityRateNotes As String
        Get
            Return _activityRateNotes
        End Get
        Set(ByVal value As String)
            ' No length limit is applied. A string of any size is stored, passed to the tracker
            ' and serialized as given, and Nothing is accepted as well.
            If Not Object.Equals(_activityRateNotes, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRateNotes", _activityRateNotes)
                _activityRateNotes = value
                OnPropertyChanged("ActivityRateNotes")
            End If
        End Set
    End Property
    Private _activityRateNotes As String

    <DataMember()> _
    Public Property NoSiblingDiscount As Boolean
        Get
            Return _noSiblingDiscount
        End Get
        Set(ByVal value As Boolean)
            ' The constructor does not set this flag. A deserialized rate takes its value from the
            ' stream; if the stream has no element for it, the field keeps False because no
            ' constructor runs.
            If Not Object.Equals(_noSiblingDiscount, value) Then
                ChangeTracker.RecordOriginalValue("NoSiblingDiscount", _noSiblingDiscount)
                _noSiblingDiscount = value
                OnPropertyChanged("NoSiblingDiscount")
            End If
        End Set
    End Property
    Private _noSiblingDiscount As Boolean

    <DataMember()> _
    Public Property NoMultiDiscount As Boolean
        Get
            Return _noMultiDiscount
        End Get
        Set(ByVal value As Boolean)
            ' Example: setting True and then False on an Unchanged rate passes False and then True
            ' to RecordOriginalValue. The state becomes Modified on the first call and stays
            ' Modified after the second.
            If Not Object.Equals(_noMultiDiscount, value) Then
                ChangeTracker.RecordOriginalValue("NoMultiDiscount", _noMultiDiscount)
                _noMultiDiscount = value
                OnPropertyChanged("NoMultiDiscount")
            End If
        End Set
    End Property
    Private _noMultiDiscount As Boolean

    <DataMember()> _
    Public Property NoActivityRemission As Boolean
        Get
            Return _noActivityRemission
        End Get
        Set(ByVal value As Boolean)
            ' Like the other flags, this one is listed for binding in GetDataboundProperties and
            ' is a DataMember, so it is bound, tracked and serialized without any extra code.
            If Not Object.Equals(_noActivityRemission, value) Then
                ChangeTracker.RecordOriginalValue("NoActivityRemission", _noActivityRemission)
                _noActivityRemission = value
                OnPropertyChanged("NoActivityRemission")
            End If
        End Set
    End Property
    Private _noActivityRemission As Boolean

    <DataMember()> _
    Public Property GroupFreeIfInCentreLesson As Boolean
        Get
            Return _groupFreeIfInCentreLesson
        End Get
        Set(ByVal value As Boolean)
            ' The Centre and School flags are independent Booleans. No setter here stops both from
            ' being True at once, and changing one never changes the other.
            If Not Object.Equals(_groupFreeIfInCentreLesson, value) Then
                ChangeTracker.RecordOriginalValue("GroupFreeIfInCentreLesson", _groupFreeIfInCentreLesson)
                _groupFreeIfInCentreLesson = value
                OnPropertyChanged("GroupFreeIfInCentreLesson")
            End If
        End Set
    End Property
    Private _groupFreeIfInCentreLesson As Boolean

    <DataMember()> _
    Public Property GroupFreeIfInSchoolLesson As Boolean
        Get
            Return _groupFreeIfInSchoolLesson
        End Get
        Set(ByVal value As Boolean)
            ' The last scalar setter. Every setter in this region follows the same compare,
            ' record, write and notify order. A new scalar property needs the same four steps, a
            ' DataMember attribute, and an entry in GetDataboundProperties if it should be bound.
            If Not Object.Equals(_groupFreeIfInSchoolLesson, value) Then
                ChangeTracker.RecordOriginalValue("GroupFreeIfInSchoolLesson", _groupFreeIfInSchoolLesson)
                _groupFreeIfInSchoolLesson = value
                OnPropertyChanged("GroupFreeIfInSchoolLesson")
            End If
        End Set
    End Property
    Private _groupFreeIfInSchoolLesson As Boolean

    #End Region
    #Region "Navigation Properties"

    ''' <summary>
    ''' Four collections hold tblActivityPlan rows, numbered 1 to 4. Each pairs with its own
    ''' back-reference on the child, tblActivityRateByActivityRate1 to 4, so one plan can refer to
    ''' this rate through more than one of them.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityPlanByActivityRate1 As TrackableCollection(Of tblActivityPlan)
        Get
            ' Created on first read with its handler attached. The getter never returns Nothing,
            ' and a collection made here always keeps the children's back-references in step.
            If _tblActivityPlanByActivityRate1 Is Nothing Then
                _tblActivityPlanByActivityRate1 = New TrackableCollection(Of tblActivityPlan)
                AddHandler _tblActivityPlanByActivityRate1.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate1
            End If
            Return _tblActivityPlanByActivityRate1
        End Get
        Set(value As TrackableCollection(Of tblActivityPlan))
            ' Replacing the whole collection is allowed only while tracking is off, which holds
            ' during deserialization until OnDeserializedMethod runs. While the rate is tracked,
            ' change membership through Add and Remove so that each change is recorded.
            If Not Object.ReferenceEquals(_tblActivityPlanByActivityRate1, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler moves from the old collection to the new one, so later edits to a
                ' collection no longer held here do not touch this rate.
                If _tblActivityPlanByActivityRate1 IsNot Nothing Then
                    ' RemoveHandler with AddressOf builds a delegate equal to the one attached,
                    ' the same method on the same instance. That is why the old subscription is
                    ' found and removed even though a new delegate object is created here.
                    RemoveHandler _tblActivityPlanByActivityRate1.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate1
                End If
                ' Assigning does not raise CollectionChanged, so items already in the new
                ' collection neither get their back-reference set nor have their addition
                ' recorded. Assigning Nothing is allowed; the next read makes a fresh empty
                ' collection.
                _tblActivityPlanByActivityRate1 = value
                If _tblActivityPlanByActivityRate1 IsNot Nothing Then
                    AddHandler _tblActivityPlanByActivityRate1.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate1
                End If
                ' Raised only for a real replacement. The getter's first-read creation does not
                ' raise it, and neither do Add or Remove inside the collection, so binding to
                ' membership has to watch the collection's own CollectionChanged.
                OnNavigationPropertyChanged("tblActivityPlanByActivityRate1")
            End If
        End Set
    End Property
    Private _tblActivityPlanByActivityRate1 As TrackableCollection(Of tblActivityPlan)

    ''' <summary>
    ''' The second tblActivityPlan link, paired with tblActivityRateByActivityRate2. It follows the
    ''' same create and replace rules as the first.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityPlanByActivityRate2 As TrackableCollection(Of tblActivityPlan)
        Get
            ' A field that is never read stays Nothing, so until something reads this second link
            ' the rate holds no collection for it. Serialization and ClearNavigationProperties are
            ' both reads.
            If _tblActivityPlanByActivityRate2 Is Nothing Then
                _tblActivityPlanByActivityRate2 = New TrackableCollection(Of tblActivityPlan)
                AddHandler _tblActivityPlanByActivityRate2.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate2
            End If
            Return _tblActivityPlanByActivityRate2
        End Get
        Set(value As TrackableCollection(Of tblActivityPlan))
            ' The test is ReferenceEquals, not Equals. Another collection holding the same plans
            ' is still a replacement, and it throws while tracking is on.
            If Not Object.ReferenceEquals(_tblActivityPlanByActivityRate2, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblActivityPlanByActivityRate2 IsNot Nothing Then
                    RemoveHandler _tblActivityPlanByActivityRate2.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate2
                End If
                _tblActivityPlanByActivityRate2 = value
                If _tblActivityPlanByActivityRate2 IsNot Nothing Then
                    AddHandler _tblActivityPlanByActivityRate2.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate2
                End If
                OnNavigationPropertyChanged("tblActivityPlanByActivityRate2")
            End If
        End Set
    End Property
    Private _tblActivityPlanByActivityRate2 As TrackableCollection(Of tblActivityPlan)

    ''' <summary>
    ''' The third tblActivityPlan link, paired with tblActivityRateByActivityRate3.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityPlanByActivityRate3 As TrackableCollection(Of tblActivityPlan)
        Get
            If _tblActivityPlanByActivityRate3 Is Nothing Then
                _tblActivityPlanByActivityRate3 = New TrackableCollection(Of tblActivityPlan)
                AddHandler _tblActivityPlanByActivityRate3.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate3
            End If
            Return _tblActivityPlanByActivityRate3
        End Get
        Set(value As TrackableCollection(Of tblActivityPlan))
            If Not Object.ReferenceEquals(_tblActivityPlanByActivityRate3, value) Then
                ' Example: once OnDeserializedMethod has run, assigning a new collection here
                ' throws InvalidOperationException. Clear, Add and Remove on the existing
                ' collection are still accepted and are tracked through the handler.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblActivityPlanByActivityRate3 IsNot Nothing Then
                    RemoveHandler _tblActivityPlanByActivityRate3.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate3
                End If
                ' Plans already in the old collection keep tblActivityRateByActivityRate3 pointing
                ' at this rate. The replacement does not visit them, and the tracker records no
                ' removal for them.
                _tblActivityPlanByActivityRate3 = value
                If _tblActivityPlanByActivityRate3 IsNot Nothing Then
                    AddHandler _tblActivityPlanByActivityRate3.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate3
                End If
                OnNavigationPropertyChanged("tblActivityPlanByActivityRate3")
            End If
        End Set
    End Property
    Private _tblActivityPlanByActivityRate3 As TrackableCollection(Of tblActivityPlan)

    ''' <summary>
    ''' The fourth tblActivityPlan link, paired with tblActivityRateByActivityRate4.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityPlanByActivityRate4 As TrackableCollection(Of tblActivityPlan)
        Get
            ' The handler is attached inside the Nothing test, so it is added once per collection
            ' instance however often the getter is read. Moving it outside the test would attach a
            ' further copy on every read.
            If _tblActivityPlanByActivityRate4 Is Nothing Then
                _tblActivityPlanByActivityRate4 = New TrackableCollection(Of tblActivityPlan)
                AddHandler _tblActivityPlanByActivityRate4.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate4
            End If
            Return _tblActivityPlanByActivityRate4
        End Get
        Set(value As TrackableCollection(Of tblActivityPlan))
            If Not Object.ReferenceEquals(_tblActivityPlanByActivityRate4, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Assigning Nothing detaches the handler here and leaves the field Nothing. The
                ' next read then builds a fresh, empty collection with its own handler.
                If _tblActivityPlanByActivityRate4 IsNot Nothing Then
                    RemoveHandler _tblActivityPlanByActivityRate4.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate4
                End If
                _tblActivityPlanByActivityRate4 = value
                If _tblActivityPlanByActivityRate4 IsNot Nothing Then
                    AddHandler _tblActivityPlanByActivityRate4.CollectionChanged, AddressOf FixuptblActivityPlanByActivityRate4
                End If
                OnNavigationPropertyChanged("tblActivityPlanByActivityRate4")
            End If
        End Set
    End Property
    Private _tblActivityPlanByActivityRate4 As TrackableCollection(Of tblActivityPlan)

    <DataMember()> _
    Public Property tblLedgerCode As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(value As tblLedgerCode)
            ' Compared with ReferenceEquals. Assigning a different instance with the same key
            ' still runs the handler; assigning the same instance does nothing.
            If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                ' The old reference is kept so the handler can take this rate out of its list
                ' after the field holds the new one.
                Dim previousValue As tblLedgerCode = _tblLedgerCode
                ' The field holds the new ledger code before FixuptblLedgerCode runs. The handler
                ' therefore finds the new side in Me.tblLedgerCode and the old side in its
                ' argument, and swapping these two lines would hand it the wrong pair.
                _tblLedgerCode = value
                ' While deserializing, the field is still written but the handler returns at once,
                ' so neither ledger code's list nor LedgerCodeID is touched and no reference
                ' change is recorded.
                FixuptblLedgerCode(previousValue)
                ' The tracker state is not changed here. When a ledger code is assigned, the state
                ' changes through the LedgerCodeID setter that the handler calls, and only if the
                ' key differs.
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The only navigation property that holds a single parent rather than a collection, and the
    ''' only one backed by a key property, LedgerCodeID, in this class.
    ''' </summary>
    Private _tblLedgerCode As tblLedgerCode

    ''' <summary>
    ''' Single-link collections such as this one pair with a back-reference named tblActivityRate on
    ''' the child. They follow the same create and replace rules as the collections above.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityRateCharges As TrackableCollection(Of tblActivityRateCharge)
        Get
            ' tblActivityRateCharge objects arrive here from AddEntityToCollection or from a
            ' direct Add. Either way FixuptblActivityRateCharges sets their tblActivityRate during
            ' the Add call.
            If _tblActivityRateCharges Is Nothing Then
                _tblActivityRateCharges = New TrackableCollection(Of tblActivityRateCharge)
                AddHandler _tblActivityRateCharges.CollectionChanged, AddressOf FixuptblActivityRateCharges
            End If
            Return _tblActivityRateCharges
        End Get
        Set(value As TrackableCollection(Of tblActivityRateCharge))
            If Not Object.ReferenceEquals(_tblActivityRateCharges, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The old collection keeps its items, and only the handler is detached. Charges
                ' left in it still name this rate in tblActivityRate, even though this rate no
                ' longer lists them.
                If _tblActivityRateCharges IsNot Nothing Then
                    RemoveHandler _tblActivityRateCharges.CollectionChanged, AddressOf FixuptblActivityRateCharges
                End If
                _tblActivityRateCharges = value
                If _tblActivityRateCharges IsNot Nothing Then
                    AddHandler _tblActivityRateCharges.CollectionChanged, AddressOf FixuptblActivityRateCharges
                End If
                OnNavigationPropertyChanged("tblActivityRateCharges")
            End If
        End Set
    End Property
    Private _tblActivityRateCharges As TrackableCollection(Of tblActivityRateCharge)

    <DataMember()> _
    Public Property tblActivityRateRuleResults As TrackableCollection(Of tblActivityRateRuleResult)
        Get
            ' A collection read during deserialization is built with its handler attached, but
            ' that handler returns at once while IsDeserializing is True, so filling it from the
            ' stream changes no rule result.
            If _tblActivityRateRuleResults Is Nothing Then
                _tblActivityRateRuleResults = New TrackableCollection(Of tblActivityRateRuleResult)
                AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
            End If
            Return _tblActivityRateRuleResults
        End Get
        Set(value As TrackableCollection(Of tblActivityRateRuleResult))
            ' Replacement is compared by identity. Assigning the collection that is already held
            ' does nothing and does not throw, even while tracking is on.
            If Not Object.ReferenceEquals(_tblActivityRateRuleResults, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblActivityRateRuleResults IsNot Nothing Then
                    RemoveHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                End If
                _tblActivityRateRuleResults = value
                If _tblActivityRateRuleResults IsNot Nothing Then
                    AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                End If
                OnNavigationPropertyChanged("tblActivityRateRuleResults")
            End If
        End Set
    End Property
    Private _tblActivityRateRuleResults As TrackableCollection(Of tblActivityRateRuleResult)

    <DataMember()> _
    Public Property tblCoachRoutes As TrackableCollection(Of tblCoachRoute)
        Get
            ' Callers get the live instance. A caller that keeps the returned collection after a
            ' replacement holds an instance that no longer reports to this rate.
            If _tblCoachRoutes Is Nothing Then
                _tblCoachRoutes = New TrackableCollection(Of tblCoachRoute)
                AddHandler _tblCoachRoutes.CollectionChanged, AddressOf FixuptblCoachRoutes
            End If
            Return _tblCoachRoutes
        End Get
        Set(value As TrackableCollection(Of tblCoachRoute))
            If Not Object.ReferenceEquals(_tblCoachRoutes, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Because the handler is detached before reassigning, a coach route added later to
                ' the discarded collection no longer gets its tblActivityRate set to this rate.
                If _tblCoachRoutes IsNot Nothing Then
                    RemoveHandler _tblCoachRoutes.CollectionChanged, AddressOf FixuptblCoachRoutes
                End If
                _tblCoachRoutes = value
                If _tblCoachRoutes IsNot Nothing Then
                    AddHandler _tblCoachRoutes.CollectionChanged, AddressOf FixuptblCoachRoutes
                End If
                OnNavigationPropertyChanged("tblCoachRoutes")
            End If
        End Set
    End Property
    Private _tblCoachRoutes As TrackableCollection(Of tblCoachRoute)

    <DataMember()> _
    Public Property tblCourseModules As TrackableCollection(Of tblCourseModule)
        Get
            ' Serializing the rate reads this getter, so WriteObject creates an empty collection
            ' here if none existed and writes it out as an empty list.
            If _tblCourseModules Is Nothing Then
                _tblCourseModules = New TrackableCollection(Of tblCourseModule)
                AddHandler _tblCourseModules.CollectionChanged, AddressOf FixuptblCourseModules
            End If
            Return _tblCourseModules
        End Get
        Set(value As TrackableCollection(Of tblCourseModule))
            If Not Object.ReferenceEquals(_tblCourseModules, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblCourseModules IsNot Nothing Then
                    RemoveHandler _tblCourseModules.CollectionChanged, AddressOf FixuptblCourseModules
                End If
                _tblCourseModules = value
                If _tblCourseModules IsNot Nothing Then
                    AddHandler _tblCourseModules.CollectionChanged, AddressOf FixuptblCourseModules
                End If
                ' Listeners bound to the old collection have to rebind on this event, because the
                ' old instance is no longer watched by this rate and its changes are not kept in
                ' step.
                OnNavigationPropertyChanged("tblCourseModules")
            End If
        End Set
    End Property
    Private _tblCourseModules As TrackableCollection(Of tblCourseModule)

    ''' <summary>
    ''' Four collections hold tblDiaryEventActivity rows. Each pairs with its own back-reference,
    ''' tblActivityRateByActivityRate1 to 4, on the child.
    ''' </summary>
    <DataMember()> _
    Public Property tblDiaryEventActivityByActivityRate1 As TrackableCollection(Of tblDiaryEventActivity)
        Get
            ' Each of the four diary event links builds its own collection and attaches its own
            ' handler. The same diary event activity can sit in several of them at once, with one
            ' back-reference written per link.
            If _tblDiaryEventActivityByActivityRate1 Is Nothing Then
                _tblDiaryEventActivityByActivityRate1 = New TrackableCollection(Of tblDiaryEventActivity)
                AddHandler _tblDiaryEventActivityByActivityRate1.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate1
            End If
            Return _tblDiaryEventActivityByActivityRate1
        End Get
        Set(value As TrackableCollection(Of tblDiaryEventActivity))
            If Not Object.ReferenceEquals(_tblDiaryEventActivityByActivityRate1, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDiaryEventActivityByActivityRate1 IsNot Nothing Then
                    RemoveHandler _tblDiaryEventActivityByActivityRate1.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate1
                End If
                ' Diary event activities already in the new collection are not revisited, so their
                ' tblActivityRateByActivityRate1 stays whatever earlier code or the stream set.
                _tblDiaryEventActivityByActivityRate1 = value
                If _tblDiaryEventActivityByActivityRate1 IsNot Nothing Then
                    AddHandler _tblDiaryEventActivityByActivityRate1.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate1
                End If
                OnNavigationPropertyChanged("tblDiaryEventActivityByActivityRate1")
            End If
        End Set
    End Property
    Private _tblDiaryEventActivityByActivityRate1 As TrackableCollection(Of tblDiaryEventActivity)

    <DataMember()> _
    Public Property tblDiaryEventActivityByActivityRate2 As TrackableCollection(Of tblDiaryEventActivity)
        Get
            ' Reading this second link never touches the first, third or fourth link. Each has its
            ' own field, built on its own first read.
            If _tblDiaryEventActivityByActivityRate2 Is Nothing Then
                _tblDiaryEventActivityByActivityRate2 = New TrackableCollection(Of tblDiaryEventActivity)
                AddHandler _tblDiaryEventActivityByActivityRate2.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate2
            End If
            Return _tblDiaryEventActivityByActivityRate2
        End Get
        Set(value As TrackableCollection(Of tblDiaryEventActivity))
            If Not Object.ReferenceEquals(_tblDiaryEventActivityByActivityRate2, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Without this RemoveHandler, Add on the discarded collection would still set
                ' tblActivityRateByActivityRate2 on its items to this rate and record the addition
                ' here.
                If _tblDiaryEventActivityByActivityRate2 IsNot Nothing Then
                    RemoveHandler _tblDiaryEventActivityByActivityRate2.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate2
                End If
                _tblDiaryEventActivityByActivityRate2 = value
                If _tblDiaryEventActivityByActivityRate2 IsNot Nothing Then
                    AddHandler _tblDiaryEventActivityByActivityRate2.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate2
                End If
                OnNavigationPropertyChanged("tblDiaryEventActivityByActivityRate2")
            End If
        End Set
    End Property
    Private _tblDiaryEventActivityByActivityRate2 As TrackableCollection(Of tblDiaryEventActivity)

    <DataMember()> _
    Public Property tblDiaryEventActivityByActivityRate3 As TrackableCollection(Of tblDiaryEventActivity)
        Get
            ' The returned collection is never Nothing, so a caller may call Add on
            ' tblDiaryEventActivityByActivityRate3 without a check.
            If _tblDiaryEventActivityByActivityRate3 Is Nothing Then
                _tblDiaryEventActivityByActivityRate3 = New TrackableCollection(Of tblDiaryEventActivity)
                AddHandler _tblDiaryEventActivityByActivityRate3.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate3
            End If
            Return _tblDiaryEventActivityByActivityRate3
        End Get
        Set(value As TrackableCollection(Of tblDiaryEventActivity))
            If Not Object.ReferenceEquals(_tblDiaryEventActivityByActivityRate3, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDiaryEventActivityByActivityRate3 IsNot Nothing Then
                    RemoveHandler _tblDiaryEventActivityByActivityRate3.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate3
                End If
                ' A Nothing value is stored as it is. Only the next read replaces it with a new
                ' empty collection and a handler, so between the two the field really is Nothing.
                _tblDiaryEventActivityByActivityRate3 = value
                If _tblDiaryEventActivityByActivityRate3 IsNot Nothing Then
                    AddHandler _tblDiaryEventActivityByActivityRate3.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate3
                End If
                OnNavigationPropertyChanged("tblDiaryEventActivityByActivityRate3")
            End If
        End Set
    End Property
    Private _tblDiaryEventActivityByActivityRate3 As TrackableCollection(Of tblDiaryEventActivity)

    <DataMember()> _
    Public Property tblDiaryEventActivityByActivityRate4 As TrackableCollection(Of tblDiaryEventActivity)
        Get
            ' The handler attached here, FixuptblDiaryEventActivityByActivityRate4, is the only
            ' method in this class that writes tblActivityRateByActivityRate4 on a diary event
            ' activity.
            If _tblDiaryEventActivityByActivityRate4 Is Nothing Then
                _tblDiaryEventActivityByActivityRate4 = New TrackableCollection(Of tblDiaryEventActivity)
                AddHandler _tblDiaryEventActivityByActivityRate4.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate4
            End If
            Return _tblDiaryEventActivityByActivityRate4
        End Get
        Set(value As TrackableCollection(Of tblDiaryEventActivity))
            If Not Object.ReferenceEquals(_tblDiaryEventActivityByActivityRate4, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDiaryEventActivityByActivityRate4 IsNot Nothing Then
                    RemoveHandler _tblDiaryEventActivityByActivityRate4.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate4
                End If
                _tblDiaryEventActivityByActivityRate4 = value
                If _tblDiaryEventActivityByActivityRate4 IsNot Nothing Then
                    AddHandler _tblDiaryEventActivityByActivityRate4.CollectionChanged, AddressOf FixuptblDiaryEventActivityByActivityRate4
                End If
                ' A replacement does not change the tracker state. Only PropertyChanged with this
                ' property's name is raised.
                OnNavigationPropertyChanged("tblDiaryEventActivityByActivityRate4")
            End If
        End Set
    End Property
    Private _tblDiaryEventActivityByActivityRate4 As TrackableCollection(Of tblDiaryEventActivity)

    <DataMember()> _
    Public Property tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
        Get
            ' Diary pupils have one link to a rate, so there is a single collection, paired with
            ' tblDiaryPupil.tblActivityRate through FixuptblDiaryPupils.
            If _tblDiaryPupils Is Nothing Then
                _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)
                AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
            End If
            Return _tblDiaryPupils
        End Get
        Set(value As TrackableCollection(Of tblDiaryPupil))
            If Not Object.ReferenceEquals(_tblDiaryPupils, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDiaryPupils IsNot Nothing Then
                    RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                ' The new collection's handler is attached after the field is set. Events the new
                ' collection raised before this assignment were never seen by this rate and are
                ' not replayed.
                _tblDiaryPupils = value
                If _tblDiaryPupils IsNot Nothing Then
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                OnNavigationPropertyChanged("tblDiaryPupils")
            End If
        End Set
    End Property
    Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)

    <DataMember()> _
    Public Property tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Get
            ' Group member billing periods enter through this getter. The handler attached here
            ' sets each one's tblActivityRate on Add and clears it on removal if it still points
            ' here.
            If _tblGroupMemberBillingPeriods Is Nothing Then
                _tblGroupMemberBillingPeriods = New TrackableCollection(Of tblGroupMemberBillingPeriod)
                AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
            End If
            Return _tblGroupMemberBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblGroupMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                End If
                _tblGroupMemberBillingPeriods = value
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                End If
                ' Example: in untracked setup, replacing tblGroupMemberBillingPeriods raises one
                ' PropertyChanged naming the property, however many billing periods the old and
                ' new collections hold.
                OnNavigationPropertyChanged("tblGroupMemberBillingPeriods")
            End If
        End Set
    End Property
    Private _tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)

    ''' <summary>
    ''' Four collections hold tblLiveProspectusActivity rows. Each pairs with its own
    ''' back-reference, tblActivityRateByActivityRate1 to 4.
    ''' </summary>
    <DataMember()> _
    Public Property tblLiveProspectusActivityByActivityRate1 As TrackableCollection(Of tblLiveProspectusActivity)
        Get
            ' The four live prospectus links are separate properties with separate handlers. A
            ' change in one is never reported through another, and each records under its own
            ' name.
            If _tblLiveProspectusActivityByActivityRate1 Is Nothing Then
                _tblLiveProspectusActivityByActivityRate1 = New TrackableCollection(Of tblLiveProspectusActivity)
                AddHandler _tblLiveProspectusActivityByActivityRate1.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate1
            End If
            Return _tblLiveProspectusActivityByActivityRate1
        End Get
        Set(value As TrackableCollection(Of tblLiveProspectusActivity))
            If Not Object.ReferenceEquals(_tblLiveProspectusActivityByActivityRate1, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblLiveProspectusActivityByActivityRate1 IsNot Nothing Then
                    RemoveHandler _tblLiveProspectusActivityByActivityRate1.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate1
                End If
                ' Assigning leaves the items of both the old and the new collection untouched.
                ' tblActivityRateByActivityRate1 on each stays as it was.
                _tblLiveProspectusActivityByActivityRate1 = value
                If _tblLiveProspectusActivityByActivityRate1 IsNot Nothing Then
                    AddHandler _tblLiveProspectusActivityByActivityRate1.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate1
                End If
                OnNavigationPropertyChanged("tblLiveProspectusActivityByActivityRate1")
            End If
        End Set
    End Property
    Private _tblLiveProspectusActivityByActivityRate1 As TrackableCollection(Of tblLiveProspectusActivity)

    <DataMember()> _
    Public Property tblLiveProspectusActivityByActivityRate2 As TrackableCollection(Of tblLiveProspectusActivity)
        Get
            ' A live prospectus activity added to this second link is pointed back through
            ' tblActivityRateByActivityRate2, not through the first link's property.
            If _tblLiveProspectusActivityByActivityRate2 Is Nothing Then
                _tblLiveProspectusActivityByActivityRate2 = New TrackableCollection(Of tblLiveProspectusActivity)
                AddHandler _tblLiveProspectusActivityByActivityRate2.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate2
            End If
            Return _tblLiveProspectusActivityByActivityRate2
        End Get
        Set(value As TrackableCollection(Of tblLiveProspectusActivity))
            If Not Object.ReferenceEquals(_tblLiveProspectusActivityByActivityRate2, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' After RemoveHandler the old collection has no subscriber from this rate, so a
                ' later Clear on it does not reach tblActivityRateByActivityRate2 on its items.
                If _tblLiveProspectusActivityByActivityRate2 IsNot Nothing Then
                    RemoveHandler _tblLiveProspectusActivityByActivityRate2.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate2
                End If
                _tblLiveProspectusActivityByActivityRate2 = value
                If _tblLiveProspectusActivityByActivityRate2 IsNot Nothing Then
                    AddHandler _tblLiveProspectusActivityByActivityRate2.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate2
                End If
                OnNavigationPropertyChanged("tblLiveProspectusActivityByActivityRate2")
            End If
        End Set
    End Property
    Private _tblLiveProspectusActivityByActivityRate2 As TrackableCollection(Of tblLiveProspectusActivity)

    <DataMember()> _
    Public Property tblLiveProspectusActivityByActivityRate3 As TrackableCollection(Of tblLiveProspectusActivity)
        Get
            ' Like every collection getter here, this one attaches the handler to the instance it
            ' creates, so membership changes are seen from the very first Add.
            If _tblLiveProspectusActivityByActivityRate3 Is Nothing Then
                _tblLiveProspectusActivityByActivityRate3 = New TrackableCollection(Of tblLiveProspectusActivity)
                AddHandler _tblLiveProspectusActivityByActivityRate3.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate3
            End If
            Return _tblLiveProspectusActivityByActivityRate3
        End Get
        Set(value As TrackableCollection(Of tblLiveProspectusActivity))
            If Not Object.ReferenceEquals(_tblLiveProspectusActivityByActivityRate3, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblLiveProspectusActivityByActivityRate3 IsNot Nothing Then
                    RemoveHandler _tblLiveProspectusActivityByActivityRate3.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate3
                End If
                _tblLiveProspectusActivityByActivityRate3 = value
                If _tblLiveProspectusActivityByActivityRate3 IsNot Nothing Then
                    AddHandler _tblLiveProspectusActivityByActivityRate3.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate3
                End If
                ' The event carries the property name as text. Binding code that matches on it
                ' needs the exact string tblLiveProspectusActivityByActivityRate3.
                OnNavigationPropertyChanged("tblLiveProspectusActivityByActivityRate3")
            End If
        End Set
    End Property
    Private _tblLiveProspectusActivityByActivityRate3 As TrackableCollection(Of tblLiveProspectusActivity)

    <DataMember()> _
    Public Property tblLiveProspectusActivityByActivityRate4 As TrackableCollection(Of tblLiveProspectusActivity)
        Get
            ' This fourth link is written by FixuptblLiveProspectusActivityByActivityRate4 on Add
            ' and checked by the ReferenceEquals test in that handler's removal branch.
            If _tblLiveProspectusActivityByActivityRate4 Is Nothing Then
                _tblLiveProspectusActivityByActivityRate4 = New TrackableCollection(Of tblLiveProspectusActivity)
                AddHandler _tblLiveProspectusActivityByActivityRate4.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate4
            End If
            Return _tblLiveProspectusActivityByActivityRate4
        End Get
        Set(value As TrackableCollection(Of tblLiveProspectusActivity))
            If Not Object.ReferenceEquals(_tblLiveProspectusActivityByActivityRate4, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblLiveProspectusActivityByActivityRate4 IsNot Nothing Then
                    RemoveHandler _tblLiveProspectusActivityByActivityRate4.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate4
                End If
                ' If value is the collection already held, the ReferenceEquals test above stops
                ' before this line, so a handler is never attached twice to the same instance.
                _tblLiveProspectusActivityByActivityRate4 = value
                If _tblLiveProspectusActivityByActivityRate4 IsNot Nothing Then
                    AddHandler _tblLiveProspectusActivityByActivityRate4.CollectionChanged, AddressOf FixuptblLiveProspectusActivityByActivityRate4
                End If
                OnNavigationPropertyChanged("tblLiveProspectusActivityByActivityRate4")
            End If
        End Set
    End Property
    Private _tblLiveProspectusActivityByActivityRate4 As TrackableCollection(Of tblLiveProspectusActivity)

    <DataMember()> _
    Public Property tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
        Get
            ' Online tuition lines each have one link to a rate. This collection's handler writes
            ' their tblActivityRate.
            If _tblOnlineTuitionLines Is Nothing Then
                _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)
                AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
            End If
            Return _tblOnlineTuitionLines
        End Get
        Set(value As TrackableCollection(Of tblOnlineTuitionLine))
            If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblOnlineTuitionLines IsNot Nothing Then
                    RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                ' Example: with tracking off, replacing a collection of two tuition lines with one
                ' of three leaves the two still naming this rate and the three with whatever rate
                ' they named before.
                _tblOnlineTuitionLines = value
                If _tblOnlineTuitionLines IsNot Nothing Then
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                OnNavigationPropertyChanged("tblOnlineTuitionLines")
            End If
        End Set
    End Property
    Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)

    ''' <summary>
    ''' Four collections hold tblProspectu rows. Each pairs with its own back-reference,
    ''' tblActivityRateByActivityRate1 to 4.
    ''' </summary>
    <DataMember()> _
    Public Property tblProspectuByActivityRate1 As TrackableCollection(Of tblProspectu)
        Get
            ' Four tblProspectu links, each with its own collection. A prospectus that refers to
            ' this rate through links 1 and 3 appears in both collections, once in each.
            If _tblProspectuByActivityRate1 Is Nothing Then
                _tblProspectuByActivityRate1 = New TrackableCollection(Of tblProspectu)
                AddHandler _tblProspectuByActivityRate1.CollectionChanged, AddressOf FixuptblProspectuByActivityRate1
            End If
            Return _tblProspectuByActivityRate1
        End Get
        Set(value As TrackableCollection(Of tblProspectu))
            If Not Object.ReferenceEquals(_tblProspectuByActivityRate1, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblProspectuByActivityRate1 IsNot Nothing Then
                    RemoveHandler _tblProspectuByActivityRate1.CollectionChanged, AddressOf FixuptblProspectuByActivityRate1
                End If
                ' The swap records nothing in the tracker, so items gained or lost by replacing
                ' the collection are not tracked as additions or removals.
                _tblProspectuByActivityRate1 = value
                If _tblProspectuByActivityRate1 IsNot Nothing Then
                    AddHandler _tblProspectuByActivityRate1.CollectionChanged, AddressOf FixuptblProspectuByActivityRate1
                End If
                OnNavigationPropertyChanged("tblProspectuByActivityRate1")
            End If
        End Set
    End Property
    Private _tblProspectuByActivityRate1 As TrackableCollection(Of tblProspectu)

    <DataMember()> _
    Public Property tblProspectuByActivityRate2 As TrackableCollection(Of tblProspectu)
        Get
            ' Whether it is created here or assigned through the setter, any collection held in
            ' this field has FixuptblProspectuByActivityRate2 attached.
            If _tblProspectuByActivityRate2 Is Nothing Then
                _tblProspectuByActivityRate2 = New TrackableCollection(Of tblProspectu)
                AddHandler _tblProspectuByActivityRate2.CollectionChanged, AddressOf FixuptblProspectuByActivityRate2
            End If
            Return _tblProspectuByActivityRate2
        End Get
        Set(value As TrackableCollection(Of tblProspectu))
            If Not Object.ReferenceEquals(_tblProspectuByActivityRate2, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Detaching first keeps one handler per collection. A handler left on the old
                ' collection while another is added to the new one would tie both collections to
                ' this rate.
                If _tblProspectuByActivityRate2 IsNot Nothing Then
                    RemoveHandler _tblProspectuByActivityRate2.CollectionChanged, AddressOf FixuptblProspectuByActivityRate2
                End If
                _tblProspectuByActivityRate2 = value
                If _tblProspectuByActivityRate2 IsNot Nothing Then
                    AddHandler _tblProspectuByActivityRate2.CollectionChanged, AddressOf FixuptblProspectuByActivityRate2
                End If
                OnNavigationPropertyChanged("tblProspectuByActivityRate2")
            End If
        End Set
    End Property
    Private _tblProspectuByActivityRate2 As TrackableCollection(Of tblProspectu)

    <DataMember()> _
    Public Property tblProspectuByActivityRate3 As TrackableCollection(Of tblProspectu)
        Get
            ' The third prospectus link. Its handler writes tblActivityRateByActivityRate3 when a
            ' prospectus is added here.
            If _tblProspectuByActivityRate3 Is Nothing Then
                _tblProspectuByActivityRate3 = New TrackableCollection(Of tblProspectu)
                AddHandler _tblProspectuByActivityRate3.CollectionChanged, AddressOf FixuptblProspectuByActivityRate3
            End If
            Return _tblProspectuByActivityRate3
        End Get
        Set(value As TrackableCollection(Of tblProspectu))
            If Not Object.ReferenceEquals(_tblProspectuByActivityRate3, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblProspectuByActivityRate3 IsNot Nothing Then
                    RemoveHandler _tblProspectuByActivityRate3.CollectionChanged, AddressOf FixuptblProspectuByActivityRate3
                End If
                _tblProspectuByActivityRate3 = value
                If _tblProspectuByActivityRate3 IsNot Nothing Then
                    AddHandler _tblProspectuByActivityRate3.CollectionChanged, AddressOf FixuptblProspectuByActivityRate3
                End If
                ' Listeners hear only the property name. To learn which prospectuses are present
                ' they have to read the new collection.
                OnNavigationPropertyChanged("tblProspectuByActivityRate3")
            End If
        End Set
    End Property
    Private _tblProspectuByActivityRate3 As TrackableCollection(Of tblProspectu)

    <DataMember()> _
    Public Property tblProspectuByActivityRate4 As TrackableCollection(Of tblProspectu)
        Get
            ' The fourth link's collection is a DataMember like the others, so a copy made by
            ' Clone carries its members and their back-references to the copy.
            If _tblProspectuByActivityRate4 Is Nothing Then
                _tblProspectuByActivityRate4 = New TrackableCollection(Of tblProspectu)
                AddHandler _tblProspectuByActivityRate4.CollectionChanged, AddressOf FixuptblProspectuByActivityRate4
            End If
            Return _tblProspectuByActivityRate4
        End Get
        Set(value As TrackableCollection(Of tblProspectu))
            If Not Object.ReferenceEquals(_tblProspectuByActivityRate4, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblProspectuByActivityRate4 IsNot Nothing Then
                    RemoveHandler _tblProspectuByActivityRate4.CollectionChanged, AddressOf FixuptblProspectuByActivityRate4
                End If
                ' With tracking off, this assignment is allowed at any time, not only during
                ' deserialization. An untracked rate built in code can swap collections freely.
                _tblProspectuByActivityRate4 = value
                If _tblProspectuByActivityRate4 IsNot Nothing Then
                    AddHandler _tblProspectuByActivityRate4.CollectionChanged, AddressOf FixuptblProspectuByActivityRate4
                End If
                OnNavigationPropertyChanged("tblProspectuByActivityRate4")
            End If
        End Set
    End Property
    Private _tblProspectuByActivityRate4 As TrackableCollection(Of tblProspectu)

    <DataMember()> _
    Public Property tblPupilApplications As TrackableCollection(Of tblPupilApplication)
        Get
            ' Pupil applications have a single link. AddEntityToCollection and a direct Add both
            ' end in FixuptblPupilApplications.
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(value As TrackableCollection(Of tblPupilApplication))
            If Not Object.ReferenceEquals(_tblPupilApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilApplications IsNot Nothing Then
                    RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                ' A pupil application placed in the new collection before this assignment keeps
                ' whatever tblActivityRate it had, because no event is replayed for items already
                ' present.
                _tblPupilApplications = value
                If _tblPupilApplications IsNot Nothing Then
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                OnNavigationPropertyChanged("tblPupilApplications")
            End If
        End Set
    End Property
    Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)

    <DataMember()> _
    Public Property tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
        Get
            ' Pupil tuitions are kept in step through tblPupilTuition.tblActivityRate by the
            ' handler attached here.
            If _tblPupilTuitions Is Nothing Then
                _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)
                AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
            End If
            Return _tblPupilTuitions
        End Get
        Set(value As TrackableCollection(Of tblPupilTuition))
            If Not Object.ReferenceEquals(_tblPupilTuitions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilTuitions IsNot Nothing Then
                    RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                _tblPupilTuitions = value
                If _tblPupilTuitions IsNot Nothing Then
                    AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                ' A replacement of tblPupilTuitions is announced to binding only.
                ' OnNavigationPropertyChanged leaves the Added, Modified and Unchanged states as
                ' they are.
                OnNavigationPropertyChanged("tblPupilTuitions")
            End If
        End Set
    End Property
    Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)

    <DataMember()> _
    Public Property tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
        Get
            ' The getter and handler pair for tuition credits. A credit added here while the rate
            ' is tracked gets its own tracking started by the handler if it was off.
            If _tblPupilTuitionCredits Is Nothing Then
                _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)
                AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
            End If
            Return _tblPupilTuitionCredits
        End Get
        Set(value As TrackableCollection(Of tblPupilTuitionCredit))
            If Not Object.ReferenceEquals(_tblPupilTuitionCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilTuitionCredits IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                ' Swapping this collection is the one change to tuition credits that no tracker
                ' entry records, which is why the setter refuses it once tracking is on.
                _tblPupilTuitionCredits = value
                If _tblPupilTuitionCredits IsNot Nothing Then
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                OnNavigationPropertyChanged("tblPupilTuitionCredits")
            End If
        End Set
    End Property
    Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)

    <DataMember()> _
    Public Property tblResourceApplications As TrackableCollection(Of tblResourceApplication)
        Get
            ' A collection read from this getter is live: adding to it through the returned
            ' reference runs FixuptblResourceApplications as if the rate itself had added the
            ' item.
            If _tblResourceApplications Is Nothing Then
                _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)
                AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
            End If
            Return _tblResourceApplications
        End Get
        Set(value As TrackableCollection(Of tblResourceApplication))
            If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceApplications IsNot Nothing Then
                    RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                ' Resource applications left in the discarded collection still name this rate,
                ' because nothing here clears their tblActivityRate.
                _tblResourceApplications = value
                If _tblResourceApplications IsNot Nothing Then
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                OnNavigationPropertyChanged("tblResourceApplications")
            End If
        End Set
    End Property
    Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)

    <DataMember()> _
    Public Property tblResourceGroups As TrackableCollection(Of tblResourceGroup)
        Get
            ' Resource groups have one collection and one back-reference,
            ' tblResourceGroup.tblActivityRate.
            If _tblResourceGroups Is Nothing Then
                _tblResourceGroups = New TrackableCollection(Of tblResourceGroup)
                AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
            End If
            Return _tblResourceGroups
        End Get
        Set(value As TrackableCollection(Of tblResourceGroup))
            If Not Object.ReferenceEquals(_tblResourceGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceGroups IsNot Nothing Then
                    RemoveHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                End If
                _tblResourceGroups = value
                If _tblResourceGroups IsNot Nothing Then
                    AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                End If
                ' Raised with the literal "tblResourceGroups". Renaming the property leaves this
                ' string behind unless it is edited by hand.
                OnNavigationPropertyChanged("tblResourceGroups")
            End If
        End Set
    End Property
    Private _tblResourceGroups As TrackableCollection(Of tblResourceGroup)

    <DataMember()> _
    Public Property tblResourceHireLoanRequirements As TrackableCollection(Of tblResourceHireLoanRequirement)
        Get
            ' Each hire or loan requirement added here is pointed back through tblActivityRate by
            ' FixuptblResourceHireLoanRequirements.
            If _tblResourceHireLoanRequirements Is Nothing Then
                _tblResourceHireLoanRequirements = New TrackableCollection(Of tblResourceHireLoanRequirement)
                AddHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
            End If
            Return _tblResourceHireLoanRequirements
        End Get
        Set(value As TrackableCollection(Of tblResourceHireLoanRequirement))
            If Not Object.ReferenceEquals(_tblResourceHireLoanRequirements, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceHireLoanRequirements IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
                End If
                ' Assigning the collection instance already held is filtered out above, so this
                ' line runs only with a different instance or with Nothing.
                _tblResourceHireLoanRequirements = value
                If _tblResourceHireLoanRequirements IsNot Nothing Then
                    AddHandler _tblResourceHireLoanRequirements.CollectionChanged, AddressOf FixuptblResourceHireLoanRequirements
                End If
                OnNavigationPropertyChanged("tblResourceHireLoanRequirements")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanRequirements As TrackableCollection(Of tblResourceHireLoanRequirement)

    <DataMember()> _
    Public Property tblSubscriptions As TrackableCollection(Of tblSubscription)
        Get
            ' Subscriptions point back through tblSubscription.tblActivityRate, which the handler
            ' attached on creation writes.
            If _tblSubscriptions Is Nothing Then
                _tblSubscriptions = New TrackableCollection(Of tblSubscription)
                AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
            End If
            Return _tblSubscriptions
        End Get
        Set(value As TrackableCollection(Of tblSubscription))
            If Not Object.ReferenceEquals(_tblSubscriptions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptions IsNot Nothing Then
                    RemoveHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                End If
                _tblSubscriptions = value
                If _tblSubscriptions IsNot Nothing Then
                    AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                End If
                ' No tracker entry is made for the swap itself. The property name is announced so
                ' that bound views can read the collection again.
                OnNavigationPropertyChanged("tblSubscriptions")
            End If
        End Set
    End Property
    Private _tblSubscriptions As TrackableCollection(Of tblSubscription)

    <DataMember()> _
    Public Property tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
        Get
            ' Subscription applications have their own collection, separate from tblSubscriptions,
            ' and adding one never puts anything in the other.
            If _tblSubscriptionApplications Is Nothing Then
                _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
            End If
            Return _tblSubscriptionApplications
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionApplication))
            If Not Object.ReferenceEquals(_tblSubscriptionApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionApplications IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                ' This line and the AddHandler below run only while tracking is off. With tracking
                ' on, the throw above has already left the setter.
                _tblSubscriptionApplications = value
                If _tblSubscriptionApplications IsNot Nothing Then
                    AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplications")
            End If
        End Set
    End Property
    Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)

    <DataMember()> _
    Public Property tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Get
            ' Subscription member billing periods are linked through tblActivityRate by the
            ' handler attached together with the collection.
            If _tblSubscriptionMemberBillingPeriods Is Nothing Then
                _tblSubscriptionMemberBillingPeriods = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
                AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
            End If
            Return _tblSubscriptionMemberBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblSubscriptionMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                End If
                ' Example: assigning Nothing here and then reading the property gives an empty
                ' collection with the handler attached and no members.
                _tblSubscriptionMemberBillingPeriods = value
                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                End If
                OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriods")
            End If
        End Set
    End Property
    Private _tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)

    <DataMember()> _
    Public Property tblGroups As TrackableCollection(Of tblGroup)
        Get
            ' Groups are one of the single-link children. FixuptblGroups writes
            ' tblGroup.tblActivityRate on Add and clears it on removal if it still points here.
            If _tblGroups Is Nothing Then
                _tblGroups = New TrackableCollection(Of tblGroup)
                AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
            End If
            Return _tblGroups
        End Get
        Set(value As TrackableCollection(Of tblGroup))
            If Not Object.ReferenceEquals(_tblGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGroups IsNot Nothing Then
                    RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                ' A group in the replaced collection is not removed from it. Both instances stay
                ' as they were, and only this rate's field changes.
                _tblGroups = value
                If _tblGroups IsNot Nothing Then
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                OnNavigationPropertyChanged("tblGroups")
            End If
        End Set
    End Property
    Private _tblGroups As TrackableCollection(Of tblGroup)

    <DataMember()> _
    Public Property tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
        Get
            ' Group waiting list entries are linked through tblGroupWaitingList.tblActivityRate
            ' and have their own collection, apart from tblGroups.
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(value As TrackableCollection(Of tblGroupWaitingList))
            If Not Object.ReferenceEquals(_tblGroupWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGroupWaitingLists IsNot Nothing Then
                    RemoveHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                _tblGroupWaitingLists = value
                If _tblGroupWaitingLists IsNot Nothing Then
                    AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                ' OnNavigationPropertyChanged runs after the handler is attached, so a listener
                ' that adds to the new collection in response is seen by
                ' FixuptblGroupWaitingLists.
                OnNavigationPropertyChanged("tblGroupWaitingLists")
            End If
        End Set
    End Property
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)

    <DataMember()> _
    Public Property tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
        Get
            ' Pupil waiting list entries are separate from group waiting list entries. Each type
            ' has its own collection and its own handler.
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(value As TrackableCollection(Of tblPupilWaitingList))
            If Not Object.ReferenceEquals(_tblPupilWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                ' Nothing here checks the new collection's items. Entries whose tblActivityRate
                ' names another rate are kept as they are given.
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property
    Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)

    <DataMember()> _
    Public Property tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
        Get
            ' Pupil billing periods: the getter always returns an instance, so
            ' ClearNavigationProperties can call Clear on it without a test.
            If _tblPupilBillingPeriods Is Nothing Then
                _tblPupilBillingPeriods = New TrackableCollection(Of tblPupilBillingPeriod)
                AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
            End If
            Return _tblPupilBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblPupilBillingPeriod))
            If Not Object.ReferenceEquals(_tblPupilBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                _tblPupilBillingPeriods = value
                If _tblPupilBillingPeriods IsNot Nothing Then
                    AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                ' The event carries only the property name. A caller that replaced the collection
                ' has to account for membership changes itself, since the tracker records none
                ' here.
                OnNavigationPropertyChanged("tblPupilBillingPeriods")
            End If
        End Set
    End Property
    Private _tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)

    <DataMember()> _
    Public Property tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)
        Get
            ' Online application lines are separate from online tuition lines. Each has its own
            ' collection and handler.
            If _tblOnlineApplicationLines Is Nothing Then
                _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)
                AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
            End If
            Return _tblOnlineApplicationLines
        End Get
        Set(value As TrackableCollection(Of tblOnlineApplicationLine))
            If Not Object.ReferenceEquals(_tblOnlineApplicationLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblOnlineApplicationLines IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                ' From here on the new collection is the one that Clone and serialization write.
                ' The discarded one is no longer reachable from this rate.
                _tblOnlineApplicationLines = value
                If _tblOnlineApplicationLines IsNot Nothing Then
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationLines")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

    <DataMember()> _
    Public Property tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)
        Get
            ' Debtor billing adjustments are kept in step through
            ' tblDebtorBillingAdjustment.tblActivityRate by the handler attached here.
            If _tblDebtorBillingAdjustments Is Nothing Then
                _tblDebtorBillingAdjustments = New TrackableCollection(Of tblDebtorBillingAdjustment)
                AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
            End If
            Return _tblDebtorBillingAdjustments
        End Get
        Set(value As TrackableCollection(Of tblDebtorBillingAdjustment))
            If Not Object.ReferenceEquals(_tblDebtorBillingAdjustments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    RemoveHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                _tblDebtorBillingAdjustments = value
                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                ' A replacement here does not touch the tracker's State, so an Unchanged rate
                ' stays Unchanged after it.
                OnNavigationPropertyChanged("tblDebtorBillingAdjustments")
            End If
        End Set
    End Property
    Private _tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)

    ''' <summary>
    ''' Invoice lines pointing at this rate. Clearing this collection on delete clears each line's
    ''' tblActivityRate if it still points here.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)
        Get
            ' The last collection in the serialized set. A new navigation collection needs a
            ' getter, a setter and a handler like this one's, plus a line in
            ' ClearNavigationProperties and branches in AddEntityToCollection and
            ' RemoveEntityFromCollection.
            If _tblDLInvoiceLines Is Nothing Then
                _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)
                AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
            End If
            Return _tblDLInvoiceLines
        End Get
        Set(value As TrackableCollection(Of tblDLInvoiceLine))
            If Not Object.ReferenceEquals(_tblDLInvoiceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDLInvoiceLines IsNot Nothing Then
                    RemoveHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                ' Invoice lines in the old collection keep this rate as tblActivityRate. Removing
                ' them from that collection before the swap, while its handler is still attached,
                ' is what clears it.
                _tblDLInvoiceLines = value
                If _tblDLInvoiceLines IsNot Nothing Then
                    AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                OnNavigationPropertyChanged("tblDLInvoiceLines")
            End If
        End Set
    End Property
    Private _tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)

    #End Region
    #Region "ChangeTracking"
    #Region "INotifyPropertyChanged Members"

    ''' <summary>
    ''' Scalar edits mark the entity Modified. Added stays Added and Deleted stays Deleted, so a
    ''' later edit cannot take a rate out of either state. Example: Unchanged becomes Modified on
    ''' the first real change, and an Added rate stays Added however often it is edited.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ' This method does not read ChangeTrackingEnabled, so the state is written on every
            ' real change, tracked or not. What the tracker does with that write while tracking is
            ' disabled is up to ObjectChangeTracker.
            ChangeTracker.State = ObjectState.Modified
        End If

        ' Raised after the state update, so a listener that reads ChangeTracker.State in its
        ' handler already sees Modified where a change applied.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes raise PropertyChanged for binding only. The tracker state is left alone;
    ''' collection membership is recorded separately by the handlers, and a new ledger code key
    ''' reaches the state through LedgerCodeID.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        ' Called by every collection setter and by the tblLedgerCode setter, never by Add or
        ' Remove. Membership changes show up only as the collection's own CollectionChanged.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private and implements INotifyPropertyChanged, so listeners have to subscribe
    ''' through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    #End Region

    ''' <summary>
    ''' NonSerialized keeps the tracker out of binary serialization under the Serializable
    ''' attribute. A binary copy starts with no tracker, and the getter builds an empty one on first
    ''' use.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' Carried by DataContractSerializer through this property. The getter creates a tracker on
    ''' first read, so reading ChangeTracker never returns Nothing. Setting it to Nothing is
    ''' allowed, and the next read creates a new tracker.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker
                ' Because the handler is attached here, a tracker that a setter's first read
                ' created on the fly still empties the navigation properties on delete.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The ObjectStateChanging handler moves with the tracker. A tracker assigned by the
            ' deserializer still clears navigation on delete, and a tracker that has been replaced
            ' no longer reaches this rate.
            If Not _changeTracker Is Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' DataContractSerializer reads members without an Order alphabetically, so
            ' ActivityRate, the ActivityRate strings, Archive and BandType are set before
            ' ChangeTracker. Those of their setters that find a changed value read the getter,
            ' which builds a fresh tracker with this handler. This assignment then detaches that
            ' tracker and installs the one from the stream.
            _changeTracker = value
            If Not _changeTracker Is Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the state is about to become Deleted, every navigation property is emptied. That clears
    ''' the children's back-references and removes this rate from its ledger code's list. Other
    ''' state changes are ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Only the new state is tested. Moving back out of Deleted does not refill the collections
        ' or restore tblLedgerCode, so an undone delete leaves the rate detached.
        If (e.NewState = ObjectState.Deleted) Then
            ' Runs inside the tracker's event, so the collections are already empty when the code
            ' that changed the state regains control.
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod. While it is set, the
    ''' LedgerCodeID check and every navigation handler do nothing. Restoring members one at a time
    ''' therefore neither rewrites back-references nor records changes. If deserialization fails
    ''' part way, OnDeserializedMethod does not run, so the flag stays True on that partial object
    ''' and tracking stays off.
    ''' </summary>
    Private _isDeserializing As Boolean
    ''' <summary>
    ''' Derived classes can read the flag, but only this class sets it, through the two
    ''' serialization callbacks.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Raised by the serializer before any member is restored, so every setter and handler called
    ''' during restoring sees the flag as True.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is switched on only after every member is in place, so values read from the stream
    ''' are not recorded as edits. Tracking being off until this point is also what lets the
    ''' deserializer assign whole navigation collections, which their setters refuse while tracking
    ''' is on.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Cleared before tracking is enabled, so the handlers and the LedgerCodeID check are live
        ' again by the time any tracked change can happen.
        IsDeserializing = False
        ' If ChangeTracker is Nothing at this point, this read first creates a new tracker with
        ' its handler, so tracking is still switched on.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Empties all navigation properties. Each Clear reaches the matching handler, which clears
    ''' back-references and records removals only for the items the collection reports in OldItems.
    ''' A reset that reports no OldItems leaves the children untouched. Reading a collection that
    ''' was never read first creates it empty, so clearing it changes nothing.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' Overridable. An override replaces all of this, so it has to clear these properties
        ' itself or call the base method if delete is to keep emptying them.
        tblActivityPlanByActivityRate1.Clear()
        tblActivityPlanByActivityRate2.Clear()
        tblActivityPlanByActivityRate3.Clear()
        ' A plan held in more than one of the four links is cleared from each in turn and loses
        ' one back-reference per Clear.
        tblActivityPlanByActivityRate4.Clear()
        ' Dropped through the setter, so FixuptblLedgerCode takes this rate out of the ledger
        ' code's tblActivityRates and records the old reference.
        Me.tblLedgerCode = Nothing
        ' From here on each collection is single-link. Its handler sets the child's
        ' tblActivityRate to Nothing only if it still names this rate.
        tblActivityRateCharges.Clear()
        tblActivityRateRuleResults.Clear()
        tblCoachRoutes.Clear()
        tblCourseModules.Clear()
        ' Each diary event link is cleared through its own handler, and any removals are recorded
        ' under its own property name.
        tblDiaryEventActivityByActivityRate1.Clear()
        tblDiaryEventActivityByActivityRate2.Clear()
        tblDiaryEventActivityByActivityRate3.Clear()
        tblDiaryEventActivityByActivityRate4.Clear()
        tblDiaryPupils.Clear()
        tblGroupMemberBillingPeriods.Clear()
        tblLiveProspectusActivityByActivityRate1.Clear()
        tblLiveProspectusActivityByActivityRate2.Clear()
        tblLiveProspectusActivityByActivityRate3.Clear()
        tblLiveProspectusActivityByActivityRate4.Clear()
        tblOnlineTuitionLines.Clear()
        ' The four tblProspectu links follow, each reaching a different back-reference property on
        ' the prospectus.
        tblProspectuByActivityRate1.Clear()
        tblProspectuByActivityRate2.Clear()
        tblProspectuByActivityRate3.Clear()
        tblProspectuByActivityRate4.Clear()
        tblPupilApplications.Clear()
        ' Example: while tracking is on, each pupil tuition that the collection reports as removed
        ' gets one removal recorded under "tblPupilTuitions".
        tblPupilTuitions.Clear()
        tblPupilTuitionCredits.Clear()
        tblResourceApplications.Clear()
        tblResourceGroups.Clear()
        tblResourceHireLoanRequirements.Clear()
        tblSubscriptions.Clear()
        tblSubscriptionApplications.Clear()
        tblSubscriptionMemberBillingPeriods.Clear()
        tblGroups.Clear()
        tblGroupWaitingLists.Clear()
        tblPupilWaitingLists.Clear()
        tblPupilBillingPeriods.Clear()
        tblOnlineApplicationLines.Clear()
        tblDebtorBillingAdjustments.Clear()
        ' The last step. No PropertyChanged is raised for the cleared collections, because Clear
        ' changes membership, not which instance a property holds.
        tblDLInvoiceLines.Clear()
    End Sub

    ''' <summary>
    ''' Keeps the far side of the ledger code link in step after tblLedgerCode changes. The old
    ''' ledger code's tblActivityRates loses this rate, the new ledger code's list gains it, and
    ''' LedgerCodeID takes the new key. It is skipped while deserializing, because the stream
    ''' restores both ends of the link itself and tracking is not yet on.
    ''' </summary>
    Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
         If IsDeserializing Then
             Exit Sub
         End If

        ' Removal runs only when this rate is listed, so a ledger code that has already let go of
        ' it is left as it is.
        If Not previousValue Is Nothing AndAlso previousValue.tblActivityRates.Contains(Me) Then
            ' By the time this runs the field already holds the new reference, so any code on the
            ' ledger code's side that reads this rate's tblLedgerCode sees the new one, not
            ' previousValue.
            previousValue.tblActivityRates.Remove(Me)
        End If

        If Not Me.tblLedgerCode Is Nothing Then
            ' The rate is added only when it is not already listed, so it appears once even if the
            ' ledger code's own side has already added it.
            If Not Me.tblLedgerCode.tblActivityRates.Contains(Me) Then
                Me.tblLedgerCode.tblActivityRates.Add(Me)
            End If
            ' Assigning the key goes through the LedgerCodeID setter. That setter finds the key
            ' equal to this ledger code's key and keeps the reference, so the two setters do not
            ' call each other endlessly. When tblLedgerCode is set to Nothing this step is
            ' skipped, and the old key stays in LedgerCodeID.
            LedgerCodeID = Me.tblLedgerCode.LedgerCodeId
        End If

        ' Recording comes after the key copy. On a tracked rate whose key changes, the
        ' LedgerCodeID setter records the old key first, and this block records the old reference
        ' second.
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Records the reference change in the tracker. If the new reference is the one already
            ' held under "tblLedgerCode" in OriginalValues, the change has been undone and the
            ' entry is removed. Example: A to B records A; B back to A finds A held there and
            ' removes the entry, so the reference no longer counts as changed.
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                ' Only the "tblLedgerCode" entry is removed. Whatever was recorded for
                ' LedgerCodeID is left to the tracker.
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ' previousValue is Nothing when the rate had no ledger code, and that Nothing is
                ' what is recorded as the earlier reference.
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            ' A ledger code linked to a tracked rate starts tracking too, so later edits made
            ' through it are recorded as well.
            If Not Me.tblLedgerCode Is Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                ' Only the newly linked ledger code is started. The previous one keeps whatever
                ' tracking state it had.
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps tblActivityPlan.tblActivityRateByActivityRate1 in step with membership of
    ''' tblActivityPlanByActivityRate1, and records membership changes while tracking is on.
    ''' </summary>
    Private Sub FixuptblActivityPlanByActivityRate1(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' Skipped while deserializing, because the stream restores both sides and tracking is not
        ' yet on.
        If IsDeserializing Then
            ' Returning here also skips StartTracking, so children restored alongside this rate
            ' are not started by this handler.
            Exit Sub
        End If
        ' Added items. A Replace event fills both NewItems and OldItems, and added items are
        ' handled before removed ones.
        If e.NewItems IsNot Nothing Then
            ' The typed loop variable casts each item. The collection holds only tblActivityPlan
            ' values, so the cast succeeds.
            For Each Item As tblActivityPlan In e.NewItems
                ' Points the child back at this rate through the link paired with this collection.
                Item.tblActivityRateByActivityRate1 = Me
                ' Only a tracked parent starts tracking on the child and records the addition. An
                ' untracked parent sets the back-reference and nothing more.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlanByActivityRate1", Item)
                End If
            Next
        End If

        ' Removed items. A reset that lists no OldItems skips this block, so the children keep
        ' their back-references.
        If e.OldItems IsNot Nothing Then
            For Each Item As tblActivityPlan In e.OldItems
                ' The back-reference is cleared only if it still points here. If the child was
                ' moved to another rate, that rate's handler has already pointed it there, and
                ' clearing it would detach the child from its new rate. Example: a plan moves from
                ' rate A to rate B. B's add points it at B, then A's removal sees B and leaves it
                ' alone.
                If ReferenceEquals(Item.tblActivityRateByActivityRate1, Me) Then
                    Item.tblActivityRateByActivityRate1 = Nothing
                End If
                ' The removal is recorded whether or not the back-reference was cleared.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlanByActivityRate1", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules as FixuptblActivityPlanByActivityRate1, applied to the second link,
    ''' tblActivityRateByActivityRate2.
    ''' </summary>
    Private Sub FixuptblActivityPlanByActivityRate2(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblActivityPlan In e.NewItems
                ' Written even when the plan already names this rate through this link. The
                ' child's setter then receives the value it already holds.
                Item.tblActivityRateByActivityRate2 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        ' Reached only when this rate is tracked and the plan is not, so a plan
                        ' that is already tracked is never started a second time.
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlanByActivityRate2", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblActivityPlan In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate2, Me) Then
                    Item.tblActivityRateByActivityRate2 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlanByActivityRate2", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, applied to the third link, tblActivityRateByActivityRate3.
    ''' </summary>
    Private Sub FixuptblActivityPlanByActivityRate3(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblActivityPlan In e.NewItems
                ' The back-reference is written before StartTracking, so for a plan that was
                ' untracked this write happens while its own tracking is still off.
                Item.tblActivityRateByActivityRate3 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlanByActivityRate3", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblActivityPlan In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate3, Me) Then
                    ' No call stops tracking here, so a plan removed from this link stays tracked.
                    Item.tblActivityRateByActivityRate3 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlanByActivityRate3", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, applied to the fourth link, tblActivityRateByActivityRate4.
    ''' </summary>
    Private Sub FixuptblActivityPlanByActivityRate4(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' sender is not read. The handler relies on the property attaching it only to the
        ' collection currently held in _tblActivityPlanByActivityRate4.
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblActivityPlan In e.NewItems
                Item.tblActivityRateByActivityRate4 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ' The key is the collection's property name written as a literal. The compiler
                    ' does not tie it to tblActivityPlanByActivityRate4.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlanByActivityRate4", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblActivityPlan In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate4, Me) Then
                    Item.tblActivityRateByActivityRate4 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlanByActivityRate4", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the handlers above, for charges that point back through tblActivityRate. A
    ''' charge moved to another rate keeps its new back-reference when this rate lets it go.
    ''' </summary>
    Private Sub FixuptblActivityRateCharges(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            ' Example: a tracked rate given an untracked charge sets tblActivityRate here, starts
            ' the charge's tracking, and records the addition under "tblActivityRateCharges".
            For Each Item As tblActivityRateCharge In e.NewItems
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityRateCharges", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblActivityRateCharge In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Each removed charge is recorded once per event. Removing two charges one at
                    ' a time gives two events and two records.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityRateCharges", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for rule results that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblActivityRateRuleResults(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblActivityRateRuleResult In e.NewItems
                ' An untracked rate stops after this assignment, so the rule result is neither
                ' started nor recorded.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityRateRuleResults", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblActivityRateRuleResult In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Recorded only while this rate's tracking is on. A rule result removed from
                    ' an untracked rate leaves no trace in the tracker.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityRateRuleResults", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for coach routes that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblCoachRoutes(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        ' NewItems is Nothing for a Remove event, so this block is skipped and only the OldItems
        ' block below runs.
        If e.NewItems IsNot Nothing Then
            For Each Item As tblCoachRoute In e.NewItems
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCoachRoutes", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblCoachRoute In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    ' Example: a coach route removed while it still names this rate gets
                    ' tblActivityRate set to Nothing and, if the rate is tracked, a removal under
                    ' "tblCoachRoutes".
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCoachRoutes", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for course modules that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblCourseModules(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' IsDeserializing belongs to this rate. A course module still being restored has its own
        ' flag, which is not checked here.
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            ' Each course module in NewItems is handled in turn, so an event carrying several
            ' modules runs this body once for each.
            For Each Item As tblCourseModule In e.NewItems
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCourseModules", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblCourseModule In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCourseModules", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for diary event activities on their first link, tblActivityRateByActivityRate1.
    ''' </summary>
    Private Sub FixuptblDiaryEventActivityByActivityRate1(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.NewItems
                ' Only the first diary link is written here. Links 2 to 4 of the same diary event
                ' activity are left as they are.
                Item.tblActivityRateByActivityRate1 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivityByActivityRate1", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate1, Me) Then
                    ' Cleared only on this link. A diary event activity that also names this rate
                    ' through another link keeps that reference.
                    Item.tblActivityRateByActivityRate1 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivityByActivityRate1", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for diary event activities on their second link, tblActivityRateByActivityRate2.
    ''' </summary>
    Private Sub FixuptblDiaryEventActivityByActivityRate2(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.NewItems
                ' Example: adding an activity to this collection sets its
                ' tblActivityRateByActivityRate2 to this rate even if its first link names another
                ' rate.
                Item.tblActivityRateByActivityRate2 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivityByActivityRate2", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate2, Me) Then
                    Item.tblActivityRateByActivityRate2 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Recorded under the second link's property name, so removals from the four
                    ' diary collections are kept apart in the tracker.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivityByActivityRate2", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for diary event activities on their third link, tblActivityRateByActivityRate3.
    ''' </summary>
    Private Sub FixuptblDiaryEventActivityByActivityRate3(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.NewItems
                Item.tblActivityRateByActivityRate3 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        ' StartTracking is called on the diary event activity, not on this rate.
                        ' This rate's tracking must already be on for control to reach this line.
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivityByActivityRate3", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate3, Me) Then
                    Item.tblActivityRateByActivityRate3 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The removal is recorded whether or not the activity itself is tracked. Only
                    ' this rate's tracking is tested.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivityByActivityRate3", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for diary event activities on their fourth link, tblActivityRateByActivityRate4.
    ''' </summary>
    Private Sub FixuptblDiaryEventActivityByActivityRate4(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.NewItems
                ' Apart from StartTracking, this is the only write this handler makes to a diary
                ' event activity it is given.
                Item.tblActivityRateByActivityRate4 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivityByActivityRate4", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblDiaryEventActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate4, Me) Then
                    Item.tblActivityRateByActivityRate4 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivityByActivityRate4", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for diary pupils that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblDiaryPupils(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' The flag test comes first, so no part of this handler, neither back-references nor
        ' tracking, runs while the rate is being read from a stream.
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblDiaryPupil In e.NewItems
                ' A diary pupil added here names this rate through tblActivityRate from this point
                ' on, whatever rate it named before.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblDiaryPupil In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for group member billing periods that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblGroupMemberBillingPeriods(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblGroupMemberBillingPeriod In e.NewItems
                ' Example: an untracked rate adding a billing period sets its tblActivityRate and
                ' stops. Nothing is recorded, and the period's tracking is left as it was.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriods", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblGroupMemberBillingPeriod In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    ' The test is by identity. Another rate instance with the same key as this one
                    ' does not count as this rate, so its back-reference is left in place.
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriods", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for live prospectus activities on their first link,
    ''' tblActivityRateByActivityRate1.
    ''' </summary>
    Private Sub FixuptblLiveProspectusActivityByActivityRate1(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.NewItems
                ' The first live prospectus link is written here. Links 2 to 4 are written only by
                ' their own handlers.
                Item.tblActivityRateByActivityRate1 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivityByActivityRate1", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate1, Me) Then
                    Item.tblActivityRateByActivityRate1 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The literal name matches the property this handler is attached to. A copy of
                    ' this handler made for another link has to change it too.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivityByActivityRate1", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for live prospectus activities on their second link,
    ''' tblActivityRateByActivityRate2.
    ''' </summary>
    Private Sub FixuptblLiveProspectusActivityByActivityRate2(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.NewItems
                ' Each item goes through the steps in order: back-reference, then StartTracking if
                ' needed, then the record. The child is therefore tracked before this rate records
                ' it.
                Item.tblActivityRateByActivityRate2 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivityByActivityRate2", Item)
                End If
            Next
        End If

        ' A removal with tracking off still clears the back-reference. Only the record below
        ' depends on tracking.
        If e.OldItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate2, Me) Then
                    Item.tblActivityRateByActivityRate2 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivityByActivityRate2", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for live prospectus activities on their third link,
    ''' tblActivityRateByActivityRate3.
    ''' </summary>
    Private Sub FixuptblLiveProspectusActivityByActivityRate3(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.NewItems
                ' Example: an activity added to links 1 and 3 of this rate names this rate in both
                ' tblActivityRateByActivityRate1 and tblActivityRateByActivityRate3.
                Item.tblActivityRateByActivityRate3 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivityByActivityRate3", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate3, Me) Then
                    Item.tblActivityRateByActivityRate3 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Recorded even if this rate's state is Deleted, because the handler does not
                    ' test the state.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivityByActivityRate3", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for live prospectus activities on their fourth link,
    ''' tblActivityRateByActivityRate4.
    ''' </summary>
    Private Sub FixuptblLiveProspectusActivityByActivityRate4(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.NewItems
                ' A tracked rate both starts tracking on the activity and records the addition,
                ' while an untracked rate does neither.
                Item.tblActivityRateByActivityRate4 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblLiveProspectusActivityByActivityRate4", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblLiveProspectusActivity In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate4, Me) Then
                    Item.tblActivityRateByActivityRate4 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblLiveProspectusActivityByActivityRate4", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for online tuition lines that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblOnlineTuitionLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblOnlineTuitionLine In e.NewItems
                ' An online tuition line added here names this rate from now on, with no check of
                ' the rate it named before.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblOnlineTuitionLine In e.OldItems
                ' The test is ReferenceEquals, not Equals. The line is cleared only if it holds
                ' this very instance, not a copy of it made by Clone, which has the same key.
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for tblProspectu rows on their first link, tblActivityRateByActivityRate1.
    ''' </summary>
    Private Sub FixuptblProspectuByActivityRate1(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblProspectu In e.NewItems
                ' Only the first prospectus link is written. The prospectus's other three links
                ' keep their values.
                Item.tblActivityRateByActivityRate1 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblProspectuByActivityRate1", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblProspectu In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate1, Me) Then
                    Item.tblActivityRateByActivityRate1 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Example: removing a prospectus from links 1 and 2 raises two events and
                    ' records two removals, one under each property name.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectuByActivityRate1", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for tblProspectu rows on their second link, tblActivityRateByActivityRate2.
    ''' </summary>
    Private Sub FixuptblProspectuByActivityRate2(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblProspectu In e.NewItems
                ' Example: a prospectus added while this rate is tracked and the prospectus is not
                ' gets StartTracking, then an addition under "tblProspectuByActivityRate2".
                Item.tblActivityRateByActivityRate2 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblProspectuByActivityRate2", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblProspectu In e.OldItems
                ' Cleared only on link 2, and only if it still names this rate there.
                If ReferenceEquals(Item.tblActivityRateByActivityRate2, Me) Then
                    Item.tblActivityRateByActivityRate2 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectuByActivityRate2", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for tblProspectu rows on their third link, tblActivityRateByActivityRate3.
    ''' </summary>
    Private Sub FixuptblProspectuByActivityRate3(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' Exits at once for every event raised while restoring, including any filling of the
        ' collection done by the deserializer.
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblProspectu In e.NewItems
                Item.tblActivityRateByActivityRate3 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblProspectuByActivityRate3", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblProspectu In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate3, Me) Then
                    Item.tblActivityRateByActivityRate3 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' No removal is recorded while this rate is untracked, even though the
                    ' back-reference is still cleared just above.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectuByActivityRate3", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for tblProspectu rows on their fourth link, tblActivityRateByActivityRate4.
    ''' </summary>
    Private Sub FixuptblProspectuByActivityRate4(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblProspectu In e.NewItems
                ' Written for every item in NewItems. For an Add event that is one prospectus; for
                ' a Replace it is the incoming one.
                Item.tblActivityRateByActivityRate4 = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblProspectuByActivityRate4", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblProspectu In e.OldItems
                If ReferenceEquals(Item.tblActivityRateByActivityRate4, Me) Then
                    Item.tblActivityRateByActivityRate4 = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectuByActivityRate4", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for pupil applications that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblPupilApplication In e.NewItems
                ' A pupil application taken from another rate's collection is pointed here. This
                ' handler does not remove it from the other rate's collection.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblPupilApplication In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The removal is recorded under "tblPupilApplications" on this rate's tracker
                    ' only.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for pupil tuitions that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblPupilTuitions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblPupilTuition In e.NewItems
                ' Example: a new tuition added to a tracked rate has tblActivityRate set, its
                ' tracking started, and one addition recorded.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblPupilTuition In e.OldItems
                ' Identity test: a tuition whose tblActivityRate is Nothing is not touched, and
                ' its removal is still recorded below.
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for pupil tuition credits that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblPupilTuitionCredits(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblPupilTuitionCredit In e.NewItems
                ' The credit's back-reference is written first, so by the time the addition is
                ' recorded both sides of the link name each other.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", Item)
                End If
            Next
        End If

        ' Skipped when the event carries no OldItems, as for a plain Add.
        If e.OldItems IsNot Nothing Then
            For Each Item As tblPupilTuitionCredit In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for resource applications that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblResourceApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblResourceApplication In e.NewItems
                ' Runs for each resource application in NewItems, so a Replace that brings in one
                ' application writes exactly one back-reference.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblResourceApplication In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Only this rate's tracker records the removal. The resource application's
                    ' tracker is not called here.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for resource groups that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblResourceGroups(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblResourceGroup In e.NewItems
                ' A resource group added to an untracked rate gets only its tblActivityRate, and
                ' its own tracking is not started.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceGroups", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblResourceGroup In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    ' Cleared to Nothing, not to another rate. The group is left without a rate
                    ' until something assigns one.
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceGroups", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for resource hire loan requirements that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblResourceHireLoanRequirements(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblResourceHireLoanRequirement In e.NewItems
                ' The handler does not check the requirement's current rate before overwriting it.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanRequirements", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblResourceHireLoanRequirement In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Example: with tracking on, removing two requirements one at a time records
                    ' two removals under "tblResourceHireLoanRequirements".
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanRequirements", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for subscriptions that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblSubscriptions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblSubscription In e.NewItems
                ' Written with Me even if the subscription is Deleted in its own tracker, because
                ' the handler does not read the child's state.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptions", Item)
                End If
            Next
        End If

        ' A subscription removed from an untracked rate still loses its back-reference here if it
        ' names this rate.
        If e.OldItems IsNot Nothing Then
            For Each Item As tblSubscription In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptions", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for subscription applications that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblSubscriptionApplication In e.NewItems
                ' Every subscription application that enters this collection by a change reporting
                ' it in NewItems passes through here.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblSubscriptionApplication In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for subscription member billing periods that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblSubscriptionMemberBillingPeriods(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblSubscriptionMemberBillingPeriod In e.NewItems
                ' The same assignment is made for every billing period, tracked or not. Tracking
                ' decides only the two steps that follow.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriods", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblSubscriptionMemberBillingPeriod In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriods", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for groups that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblGroups(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblGroup In e.NewItems
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblGroup In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Recorded under "tblGroups", apart from "tblGroupWaitingLists", although both
                    ' child types name this rate through tblActivityRate.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for group waiting lists that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblGroupWaitingList In e.NewItems
                ' Only tblActivityRate on the entry is written. Apart from its tracking, no other
                ' property of the entry is read or set here.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblGroupWaitingList In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for pupil waiting lists that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblPupilWaitingList In e.NewItems
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblPupilWaitingList In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The pupil waiting list entry's removal goes to this rate's tracker, and no
                    ' PropertyChanged is raised on the rate itself.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for pupil billing periods that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblPupilBillingPeriods(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblPupilBillingPeriod In e.NewItems
                ' No PropertyChanged is raised on the rate for an addition. From this side, only
                ' the collection's own CollectionChanged reports it.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriods", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblPupilBillingPeriod In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriods", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for online application lines that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblOnlineApplicationLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblOnlineApplicationLine In e.NewItems
                ' Online application lines have their own handler, separate from online tuition
                ' lines, and adding one never touches tblOnlineTuitionLines.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblOnlineApplicationLine In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for debtor billing adjustments that point back through tblActivityRate.
    ''' </summary>
    Private Sub FixuptblDebtorBillingAdjustments(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblDebtorBillingAdjustment In e.NewItems
                ' Example: a tracked rate given an adjustment that is already tracked skips
                ' StartTracking and only records the addition.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorBillingAdjustments", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblDebtorBillingAdjustment In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBillingAdjustments", Item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rules, for invoice lines that point back through tblActivityRate. When a line moves to
    ''' another rate, only the rate it ends up on keeps it as its back-reference.
    ''' </summary>
    Private Sub FixuptblDLInvoiceLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If
        If e.NewItems IsNot Nothing Then
            For Each Item As tblDLInvoiceLine In e.NewItems
                ' The last handler. It follows the same order as every other: back-reference, then
                ' tracking, then the record. A new collection's handler should keep that order.
                Item.tblActivityRate = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblDLInvoiceLine In e.OldItems
                If ReferenceEquals(Item.tblActivityRate, Me) Then
                    Item.tblActivityRate = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The removal is recorded under "tblDLInvoiceLines", the same literal the
                    ' addition branch above uses.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", Item)
                End If
            Next
        End If
    End Sub

    #End Region

End Class
End Namespace
