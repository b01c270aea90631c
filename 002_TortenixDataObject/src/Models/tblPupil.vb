' Adds the hand-written half of the pupil entity: a constructor that fills default values and
' creates the pupil's own contact, the IRecordCard members that show the contact's name and read
' or write Archive, and IObjectWithChangeTracker members that report keys, bindable property names
' and parent types, route a child entity into the matching collection by its runtime type, and
' deep-copy the pupil. The routing methods work through the collection properties of
' tblPupil.2.vb, so the attached CollectionChanged handlers there set or clear the child's
' tblPupil.
Imports Tortenix.DataObject.Models
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports System
Imports System.Collections.Generic

Namespace Models
Partial Public Class tblPupil
    Implements IRecordCard
    'Define the defaults on a new record
    Public Sub New()

        MyBase.New()
        ' A fresh Guid is set before the contact is linked; the PupilID setter finds no contact
        ' yet, so nothing is detached.
        Me.PupilID = Guid.NewGuid
        ' PupilNo is Int32, so Nothing stores 0, equal to the field's default, and the setter sees
        ' no change.
        Me.PupilNo = Nothing
        Me.Gender = "F"
        ' An empty string differs from Nothing under Object.Equals, so each "" assignment in this
        ' constructor runs the full setter: Nothing is recorded as the original value and
        ' PropertyChanged is raised.
        Me.DietaryNeeds = ""
        Me.EthnicGroup = Nothing
        Me.UPID = ""
        Me.SEN = ""
        ' The nullable dates already hold Nothing, so these assignments compare equal and do
        ' nothing.
        Me.ConsentDate1 = Nothing
        Me.ConsentDate2 = Nothing
        Me.ConsentDate3 = Nothing
        Me.ConsentDate4 = Nothing
        Me.Funding = Guid.Empty
        Me.Adult = False
        Me.MedicalNotes = ""
        Me.FreeSchoolMeals = False
        Me.LookedAfterChild = False
        Me.EmergencyContactNo = ""
        Me.Parent1ContactID = Nothing
        Me.Parent2ContactID = Nothing
        ' RequiresFinanceSync is the only Boolean this constructor sets to True; Archive is not
        ' assigned and keeps False.
        Me.RequiresFinanceSync = True
        Me.PeepRequired = False
        Me.Disability = False
        Me.hasSEN = False
        ' Assigning the contact runs FixuptblContact, which points the contact's tblPupil at this
        ' pupil and sets PupilID from the contact's ContactID.
        Me.tblContact = New tblContact
        ' Writes the pupil's key back onto the contact so both ends of the identifying link carry
        ' one Guid, the pair the tblContact setter compares once tracking is on and the pupil is
        ' not Added.
        Me.tblContact.ContactID = Me.PupilID()
        Me.tblContact.ContactCategory = 512

    End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            ' Deletion clears the navigation properties, and changing PupilID to a key the contact
            ' does not share also drops the contact; after either, this is "". A name part that is
            ' Nothing concatenates as empty text.
            If Me.tblContact Is Nothing Then Return ""
            ' One space always sits between the parts, so a FirstName of "" and a LastName of
            ' "Smith" give " Smith".
            Return Me.tblContact.FirstName + " " + Me.tblContact.LastName
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            ' The same value EntityKey returns, read here through the PupilID property.
            Return Me.PupilID
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "PupilId"
        End Get
    End Property

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' Goes through the Archive setter, so a real change records the old value and marks the
        ' pupil Modified unless it is Added or Deleted.
        Me.Archive = Archive
    End Sub

    Public Sub Delete() Implements IRecordCard.Delete
        ' Uses the same MarkAsDeleted call as HandleCascadeDelete; when the tracker then reports a
        ' change to Deleted, HandleObjectStateChanging clears every navigation.
        Me.MarkAsDeleted()
    End Sub

    'Override this to provide a property that returns the entity key value
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' Reads the field rather than the property; both give the same Guid.
        Return _pupilID
    End Function

    'END


    'Override this to provide the key name of this object
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Pupil"
    End Function
    'END

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        'Override this to provide the properties from this object that you want to appear in the Criteria Set and Column drop-downs

        Dim myProperties As New List(Of String)

        ' A new list each call, naming every primitive property of tblPupil.2.vb except the key
        ' PupilID: 25 names in declaration order.
        myProperties.Add("PupilNo")
        myProperties.Add("Gender")

        myProperties.Add("Parent1ContactID")
        myProperties.Add("Parent2ContactID")
        myProperties.Add("DietaryNeeds")
        myProperties.Add("MedicalNotes")

        myProperties.Add("ConsentDate1")
        myProperties.Add("ConsentDate2")
        myProperties.Add("ConsentDate3")
        myProperties.Add("ConsentDate4")

        myProperties.Add("Adult")

        myProperties.Add("Funding")
        myProperties.Add("UPID")
        myProperties.Add("FreeSchoolMeals")
        myProperties.Add("SEN")
        myProperties.Add("EthnicGroup")
        myProperties.Add("LookedAfterChild")

        myProperties.Add("EmergencyContactNo")

        myProperties.Add("RequiresFinanceSync")
        myProperties.Add("Parent1RelationshipType")
        myProperties.Add("Parent2RelationshipType")
        myProperties.Add("PeepRequired")
        myProperties.Add("Disability")
        myProperties.Add("hasSEN")
        myProperties.Add("Archive")

        Return myProperties

    End Function
    'END

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        'YOU MUST OVERRIDE THIS TO PROVIDE A TYPE FOR EACH PARENT MATCHING THE FOREIGN KEY VALUE
        'DO NOT USE PLURAL NAME WHEN PROVIDING PARENT TYPES
        Select Case ForeignKeyPropertyName.ToLower
            ' Lower-casing makes the match case-insensitive, so "PupilID" and "pupilid" both give
            ' tblContact, since PupilID also keys the contact link. Unlisted names reach Return
            ' Nothing below, and a Nothing argument throws NullReferenceException from ToLower.
            Case "pupilid"
                Return GetType(tblContact)
            Case "ethnicgroup"
                Return GetType(tblEthnicGroup)
            Case "funding"
                Return GetType(tblFunding)
            Case "parent1contactid"
                Return GetType(tblParent)
            Case "parent2contactid"
                Return GetType(tblParent)
            Case "parent1relationshiptype"
                Return GetType(tblRelationshipType)

            Case "parent2relationshiptype"
                Return GetType(tblRelationshipType)

        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        ' Returns the class name itself, with no plural ending.
        Return "tblPupil"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        'Override this function for each collection on this object type
        'in this way you can call ClearCollection("tblClassSessions")

        Select Case Entity.GetType()

            ' Matched on the exact runtime type, one case per child collection; a reference type
            ' such as tblContact, or a subclass of a listed type, falls to Case Else, and a
            ' Nothing entity throws from GetType. When the collection reports the addition, its
            ' fixup handler sets the child's tblPupil to this pupil.
            Case GetType(tblActivityRateRuleResult)
                Me.tblActivityRateRuleResults.Add(Entity)
                Return True
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Add(Entity)
                Return True
            Case GetType(tblExam)
                Me.tblExams.Add(Entity)
                Return True
            Case GetType(tblGroupMember)
                Me.tblGroupMembers.Add(Entity)
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Add(Entity)
                Return True
            Case GetType(tblOnlineTuitionLine)
                Me.tblOnlineTuitionLines.Add(Entity)
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Add(Entity)
                Return True
            Case GetType(tblPupilPath)
                Me.tblPupilPaths.Add(Entity)
                Return True
            Case GetType(tblPupilSchool)
                Me.tblPupilSchools.Add(Entity)
                Return True
            Case GetType(tblPupilTuition)
                Me.tblPupilTuitions.Add(Entity)
                Return True
            Case GetType(tblPupilTuitionCredit)
                Me.tblPupilTuitionCredits.Add(Entity)
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Add(Entity)
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Add(Entity)
                Return True
            Case GetType(tblResourceHireLoan)
                Me.tblResourceHireLoans.Add(Entity)
                Return True
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplications.Add(Entity)
                Return True
            Case GetType(tblSubscriptionMember)
                Me.tblSubscriptionMembers.Add(Entity)
                Return True
            Case GetType(tblDLInvoiceLine)
                Me.tblDLInvoiceLines.Add(Entity)
                Return True

            Case Else
                Return False
        End Select

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        'Override this function for each collection on this object type
        'in this way you can call ClearCollection("tblClassSessions")

        Select Case Entity.GetType()

            Case GetType(tblActivityRateRuleResult)
                ' Returns True once the type matches, whether or not the entity was in the
                ' collection; a removed child that still points here has its tblPupil cleared by
                ' the fixup handler.
                Me.tblActivityRateRuleResults.Remove(Entity)
                Return True
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Remove(Entity)
                Return True
            Case GetType(tblExam)
                Me.tblExams.Remove(Entity)
                Return True
            Case GetType(tblGroupMember)
                Me.tblGroupMembers.Remove(Entity)
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Remove(Entity)
                Return True
            Case GetType(tblOnlineTuitionLine)
                Me.tblOnlineTuitionLines.Remove(Entity)
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Remove(Entity)
                Return True
            Case GetType(tblPupilPath)
                Me.tblPupilPaths.Remove(Entity)
                Return True
            Case GetType(tblPupilSchool)
                Me.tblPupilSchools.Remove(Entity)
                Return True
            Case GetType(tblPupilTuition)
                Me.tblPupilTuitions.Remove(Entity)
                Return True
            Case GetType(tblPupilTuitionCredit)
                Me.tblPupilTuitionCredits.Remove(Entity)
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Remove(Entity)
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Remove(Entity)
                Return True
            Case GetType(tblResourceHireLoan)
                Me.tblResourceHireLoans.Remove(Entity)
                Return True
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplications.Remove(Entity)
                Return True
            Case GetType(tblSubscriptionMember)
                Me.tblSubscriptionMembers.Remove(Entity)
                Return True
            Case GetType(tblDLInvoiceLine)
                Me.tblDLInvoiceLines.Remove(Entity)
                Return True

            Case Else
                Return False
        End Select

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        'You cannot clone an object that is currently being tracked, so make sure we pass back a deep copy

        Dim mySerializer As DataContractSerializer = New DataContractSerializer(GetType(tblPupil))

        ' The serializer writes the graph reachable through DataMember properties, navigations and
        ' ChangeTracker included, and IsReference keeps shared objects shared in the copy. Reading
        ' does not run the constructor, and OnDeserializedMethod switches tracking on for the
        ' copy.
        Using myStream As System.IO.MemoryStream = New System.IO.MemoryStream()
            mySerializer.WriteObject(myStream, Me)
            ' Rewound so ReadObject reads from the start of what WriteObject just wrote.
            myStream.Position = 0
            Return DirectCast(mySerializer.ReadObject(myStream), tblPupil)
        End Using

    End Function

End Class
End Namespace
