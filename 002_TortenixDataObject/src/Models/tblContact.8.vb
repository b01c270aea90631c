' Keeps each child entity and this contact pointing at each other when one of the contact's child
' collections reports a change, and records that change with the contact's change tracker. Every
' handler has the same shape. It does nothing while the contact is being deserialized. Each added
' item is pointed at this contact, and its own tracking is started when this contact is already
' tracking. Each removed item has its link cleared only if it still points here. Schools and
' debtors each have three handlers, one for each of the three contact links those entities carry.
' The file also defines the contact category values, which are bit-sized.
Imports System.Collections.Specialized
Imports System.ComponentModel

Namespace Models
Partial Public Class tblContact
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Handles changes to the resource applications collection; its signature matches a
    ''' collection-changed handler. The handlers below repeat this body, with only the item type,
    ''' the back-reference property and the tracker key changed.
    ''' </summary>
    Private Sub FixuptblResourceApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' While IsDeserializing is set, the items are being restored along with their links.
        ' Re-pointing or recording them here would mark restored data as fresh additions, so the
        ' handler returns at once.
        If IsDeserializing Then
            Return
        End If
        ' Add and Replace events carry NewItems; Remove and Replace events carry OldItems. A Reset
        ' event carries neither list, so it passes through both blocks with no effect.
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.NewItems
                ' The back-reference is set before the tracking test, so the child's link to this
                ' contact stays consistent even when change tracking is off.
                item.tblContact = Me
                ' Only a tracking parent pulls its children into tracking. A child added to an
                ' untracked contact keeps whatever tracking state it already had.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        ' Starting the child's tracker first means later edits to the child are
                        ' captured as well, not only its membership in this collection.
                        item.StartTracking()
                    End If
                    ' The string is the key the addition is filed under. It must match this
                    ' handler's collection, so a copied handler needs its key changed too.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
        ' On a Replace event both lists are present. The new items are linked before the old ones
        ' are unlinked, because the add block runs first.
        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.OldItems
                ' The link is cleared only if it still points at this contact. Suppose an
                ' application moves from contact A to contact B, and B's handler has already set
                ' its tblContact to B. When A's removal then runs, the test fails and the item
                ' keeps pointing at B.
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                ' The removal is recorded whether or not the link was cleared, because the item
                ' did leave this collection either way.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hire loans point back through tblContact. The handling and the key rules match the resource
    ''' applications handler.
    ''' </summary>
    Private Sub FixuptblResourceHireLoans(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.OldItems
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' This is the first of three school handlers, each tied to a different school property. The
    ''' same school can sit in all three of a contact's collections, and removing it from one leaves
    ''' the other two links untouched.
    ''' </summary>
    Private Sub FixuptblSchoolByPrimaryContactID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblSchool In e.NewItems
                ' Only the primary-contact link is written here. The secondary and third links on
                ' the same school are owned by the next two handlers.
                item.tblContactByPrimaryContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolByPrimaryContactID", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblSchool In e.OldItems
                If ReferenceEquals(item.tblContactByPrimaryContactID, Me) Then
                    item.tblContactByPrimaryContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolByPrimaryContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Second of the school handlers. It writes and clears only tblContactBySecondaryContactID, and
    ''' it files changes under its own key.
    ''' </summary>
    Private Sub FixuptblSchoolBySecondaryContactID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblSchool In e.NewItems
                item.tblContactBySecondaryContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolBySecondaryContactID", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblSchool In e.OldItems
                If ReferenceEquals(item.tblContactBySecondaryContactID, Me) Then
                    item.tblContactBySecondaryContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolBySecondaryContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Third of the school handlers. Its key, tblSchoolByThirdContactID, keeps these changes apart
    ''' from the primary and secondary collections, even though the item type is the same.
    ''' </summary>
    Private Sub FixuptblSchoolByThirdContactID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblSchool In e.NewItems
                item.tblContactByThirdContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolByThirdContactID", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblSchool In e.OldItems
                If ReferenceEquals(item.tblContactByThirdContactID, Me) Then
                    item.tblContactByThirdContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolByThirdContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' SMS log entries point back through tblContact, and they follow the single-link pattern.
    ''' </summary>
    Private Sub FixuptblSMSLogs(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblSMSLog In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSMSLogs", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblSMSLog In e.OldItems
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSMSLogs", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Venue rooms point back through tblContact. Removing a room that another contact has already
    ''' claimed leaves its link with that contact.
    ''' </summary>
    Private Sub FixuptblVenueRooms(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblVenueRoom In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblVenueRooms", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblVenueRoom In e.OldItems
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblVenueRooms", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil waiting list entries follow the same add and remove pattern. Their tracking is started
    ''' only when this contact tracks.
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.OldItems
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' This is the first of three debtor handlers. Like the school handlers, it writes just one of
    ''' the debtor's three contact links, here the primary one.
    ''' </summary>
    Private Sub FixuptblDebtorByPrimaryContactID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtor In e.NewItems
                item.tblContactByPrimaryContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorByPrimaryContactID", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblDebtor In e.OldItems
                If ReferenceEquals(item.tblContactByPrimaryContactID, Me) Then
                    item.tblContactByPrimaryContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorByPrimaryContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Second debtor handler. It works only on tblContactBySecondaryContactID, so a debtor whose
    ''' primary and secondary contact are both this contact keeps its primary link when removed from
    ''' this collection.
    ''' </summary>
    Private Sub FixuptblDebtorBySecondaryContactID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtor In e.NewItems
                item.tblContactBySecondaryContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorBySecondaryContactID", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblDebtor In e.OldItems
                If ReferenceEquals(item.tblContactBySecondaryContactID, Me) Then
                    item.tblContactBySecondaryContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBySecondaryContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Third debtor handler. Its removals are recorded under tblDebtorByThirdContactID, separately
    ''' from the other two debtor keys.
    ''' </summary>
    Private Sub FixuptblDebtorByThirdContactID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtor In e.NewItems
                item.tblContactByThirdContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorByThirdContactID", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblDebtor In e.OldItems
                If ReferenceEquals(item.tblContactByThirdContactID, Me) Then
                    item.tblContactByThirdContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorByThirdContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Online application lines point back through tblContact and follow the single-link pattern.
    ''' </summary>
    Private Sub FixuptblOnlineApplicationLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In e.OldItems
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Teacher pay claims point back through tblContact. A claim added while tracking is off is
    ''' linked but not recorded.
    ''' </summary>
    Private Sub FixuptblTeacherPayClaims(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherPayClaim In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayClaims", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherPayClaim In e.OldItems
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayClaims", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Publish errors point back through tblContact. This handler's key, like every other's, is the
    ''' collection name spelled out in the tracker calls.
    ''' </summary>
    Private Sub FixuptblPublishErrors(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            For Each item As tblPublishError In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPublishErrors", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblPublishError In e.OldItems
                If ReferenceEquals(item.tblContact, Me) Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPublishErrors", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each category from User through Governor is a distinct power of two. That means several
    ''' categories can be combined into one Integer and tested bit by bit. For example, Debtor plus
    ''' School gives 2 + 8 = 10, and (10 And School) = 8, which is not zero, so School is present.
    ''' </summary>
    Public Enum eContactCategory As Integer
        ''' <summary>
        ''' Zero has no bits set. It cannot be detected with an And test, because (x And
        ''' UserDefined) is always 0, so it is only found by comparing the whole value with 0.
        ''' </summary>
        UserDefined = 0
        User = 1
        Debtor = 2
        Creditor = 4
        School = 8
        Centre = 16
        Teacher = 32
        Parent_Guardian = 64
        Prospect = 128
        GeneralContact = 256
        Pupil = 512
        Employee = 1024
        Bank = 2048
        NTD = 4096
        NTC = 8192
        Repairer = 16384
        Group = 32768
        ''' <summary>
        ''' Governor is 2 to the 16th power, the highest of the 17 single-bit values. All of them
        ''' together total 131071, which fits easily in the Integer base type.
        ''' </summary>
        Governor = 65536
        ''' <summary>
        ''' The names the contact's category properties test, one for one with the values above.
        ''' </summary>
        UserContact = User
        ''' <summary>
        ''' Each alias shares its value with an earlier member. Parsing either name gives the same
        ''' number, but turning that number back into text may produce either name.
        ''' </summary>
        ParentGuardian = Parent_Guardian
        isPupil = Pupil
        isEmployee = Employee
        isBank = Bank
        isNTD = NTD
        isNTC = NTC
        isRepairer = Repairer
        isGroup = Group
        isGovernor = Governor
    End Enum

End Class

End Namespace
