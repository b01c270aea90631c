' Holds one opportunity record that serializes as a data contract and tracks its own changes. Each
' scalar setter ignores equal values, records the prior value on ChangeTracker and calls
' OnPropertyChanged, which marks the object Modified unless it is Added or Deleted. The
' department, the two contact links and the user link, plus the line and quote collections, run
' fixup routines that keep both ends of each link and the matching key field in step. While the
' serializer fills the object, IsDeserializing turns that fixup off; OnDeserializedMethod then
' switches tracking on.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
''' <summary>
''' IsReference:=True makes the serializer write shared objects and cycles, such as an opportunity
''' whose lines point back to it, as references instead of repeating them. The KnownType list names
''' the related types that can appear in the serialized graph.
''' </summary>
<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblDepartment))>
<KnownType(GetType(tblOpportunityLine))>
<KnownType(GetType(tblQuote))>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblUser))>
Public Class tblOpportunity
    Implements IRecordCard
Implements IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "LookupCardFields"


    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
    Get
            Return OpportunityDsc
        End Get
    End Property

    ''' <summary>
    ''' The record card identity is the Opportunity primary key, and RecordCardIDColumnName below
    ''' names that same column.
    ''' </summary>
    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Opportunity
        End Get
    End Property
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Opportunity"
        End Get
    End Property

    ''' <summary>
    ''' The value goes through the Archive property rather than the field, so the old value is
    ''' recorded and the object is marked Modified like any other edit.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
       Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function
    ''' <summary>
    ''' If MarkAllAsDeleted moves the tracker to the Deleted state, HandleObjectStateChanging also
    ''' clears every navigation property on this object.
    ''' </summary>
    Public Sub Delete()  Implements IRecordCard.Delete
          Me.MarkAllAsDeleted()
    End Sub
    #End Region


#Region "Non Database Columns"
    ''' <summary>
    ''' Serialized with the entity but not part of GetDataboundProperties and not change-tracked, so
    ''' setting it never changes the object state.
    ''' </summary>
    <DataMember()> Public Property AccountName As String
#End Region

#Region "Non Database Functions"
        ''' <summary>
        ''' Reads the backing field directly and returns the same value as the Opportunity property.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _opportunity
        End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
           Return "Opportunity"
       End Function

      ''' <summary>
      ''' A new list is built on every call, so callers may change it freely. It holds the scalar
      ''' columns but leaves out the Opportunity key, AccountName and all navigation properties.
      ''' </summary>
      Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim lPropertyList As New List(Of String)

        lPropertyList.Add("OpportunityDsc")
	    lPropertyList.Add("AccountID")
	      lPropertyList.Add("ContactID")
	      lPropertyList.Add("UserID")
	      lPropertyList.Add("CreateDate")
	      lPropertyList.Add("ExpectedCloseDate")
	      lPropertyList.Add("CloseDate")
	      lPropertyList.Add("Pipeline")
	      lPropertyList.Add("Status")
	      lPropertyList.Add("UserNeed")
	      lPropertyList.Add("ProposedSolution")
	      lPropertyList.Add("DiscountPercentage")
	 lPropertyList.Add("Department")
	      lPropertyList.Add("Archive")

        GetDataboundProperties = lPropertyList

    End Function
    ''' <summary>
    ''' Matching ignores case because of ToLower: "AccountID" becomes "accountid" and maps to
    ''' tblContact, the same type as "ContactID". A name not listed here, such as "Status", returns
    ''' Nothing. A Nothing argument throws on the ToLower call.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower()
            Case "department"
                Return GetType(Tortenix.DataObject.Models.tblDepartment)
	  Case "contactid"
            Return GetType(Tortenix.DataObject.Models.tblContact)
	  Case "accountid"
            Return GetType(Tortenix.DataObject.Models.tblContact)
            Case "userid"
                Return GetType(Tortenix.DataObject.Models.tblUser)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblOpportunities"
    End Function

    ''' <summary>
    ''' Select Case compares the exact runtime Type, so an entity of a derived type falls to Case
    ''' Else and returns False. Adding to either collection raises CollectionChanged, and the
    ''' matching fixup then sets the child's tblOpportunity to this object.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(Tortenix.DataObject.Models.tblOpportunityLine)
                Me.tblOpportunityLines.Add(Entity)
                Return True
	      Case GetType(Tortenix.DataObject.Models.tblQuote)
                Me.tblQuotes.Add(Entity)
                Return True
            Case Else
                        Return False
            End Select
    End Function

    ''' <summary>
    ''' Returns True for any line or quote, even one that was not in the collection, because the
    ''' result of Remove is not checked.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

           Select Case Entity.GetType
           Case GetType(Tortenix.DataObject.Models.tblOpportunityLine)
               Me.tblOpportunityLines.Remove(Entity)
               Return True
            Case GetType(Tortenix.DataObject.Models.tblQuote)
                  Me.tblQuotes.Remove(Entity)
                Return True
            Case Else
                     Return False
            End Select
   End Function
   ''' <summary>
   ''' Makes a deep copy by writing the object to memory and reading it back. Every navigation
   ''' property is a DataMember, so the copy brings along the related department, contacts, user,
   ''' lines and quotes. The deserialization callbacks run on the copy, so tracking is enabled on
   ''' it.
   ''' </summary>
   Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblOpportunity))

        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find no data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), Tortenix.DataObject.Models.tblOpportunity)
        End Using
    End Function


#End Region

    #Region "Primitive Properties"
    ''' <summary>
    ''' Primary key. It is not recorded as an original value. Once tracking is on, it can only
    ''' change while the object is Added, so the key of a saved row can never be edited.
    ''' </summary>
    <DataMember()> _
    Public Property Opportunity() As System.Guid  
        Get
            Return _opportunity
        End Get
        Set(ByVal value As System.Guid)  
            ' Leaving equal values alone stops a no-op assignment from raising PropertyChanged and
            ' turning an Unchanged object into Modified.
            If Not Equals(_opportunity, value) Then 
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Opportunity' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _opportunity = value 
                OnPropertyChanged("Opportunity")
            End If
        End Set
    End Property
    Private _opportunity As System.Guid
    
    ''' <summary>
    ''' Every scalar setter follows this order: record the old value, store the new one, then
    ''' notify. Recording after the store would save the new value as the original.
    ''' </summary>
    <DataMember()> _
    Public Property OpportunityDsc() As System.String 
        Get
            Return _opportunityDsc
        End Get
        Set(ByVal value As System.String)
            If Not Equals(_opportunityDsc, value) Then 
                ChangeTracker.RecordOriginalValue("OpportunityDsc", _opportunityDsc)
                _opportunityDsc = value 
                OnPropertyChanged("OpportunityDsc")
            End If
        End Set
    End Property
    Private _opportunityDsc As System.String
    
    ''' <summary>
    ''' AccountID is the key behind tblContactByAccountID and is compared with that contact's
    ''' ContactID.
    ''' </summary>
    <DataMember()> _
    Public Property AccountID() As System.Guid 
        Get
            Return _accountID
        End Get
        Set(ByVal value As System.Guid) 
            If Not Equals(_accountID, value) Then 
                ChangeTracker.RecordOriginalValue("AccountID", _accountID)
                ' A linked contact whose key no longer matches is dropped, so the link and the key
                ' cannot disagree. For example, if the linked contact has ContactID A and
                ' AccountID is set to B, the navigation becomes Nothing and AccountID becomes B.
                ' This is skipped during deserialization, when links and keys arrive in any order.
                If Not IsDeserializing Then                    
                    If tblContactByAccountID IsNot Nothing AndAlso Not Equals(tblContactByAccountID.ContactID, value) Then
                        tblContactByAccountID = Nothing
                    End If
                End If
                _accountID = value 
                OnPropertyChanged("AccountID")
            End If
        End Set
    End Property
    Private _accountID As System.Guid
    
    <DataMember()> _
    Public Property ContactID() As System.Nullable(Of System.Guid) 
        Get
            Return _contactID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid)) 
            ' Object.Equals treats two Nothing values as equal and one Nothing as different, so
            ' assigning Nothing over Nothing does nothing.
            If Not Equals(_contactID, value) Then 
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                If Not IsDeserializing Then                    
                    ' Clearing the link runs FixuptblContactByContactID, which sets ContactID to
                    ' Nothing inside this setter. PropertyChanged fires for that Nothing before
                    ' the line below stores the new value.
                    If tblContactByContactID IsNot Nothing AndAlso Not Equals(tblContactByContactID.ContactID, value) Then
                        tblContactByContactID = Nothing
                    End If
                End If
                _contactID = value 
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As System.Nullable(Of System.Guid)
    
    <DataMember()> _
    Public Property UserID() As System.Guid 
        Get
            Return _userID
        End Get
        Set(ByVal value As System.Guid) 
            If Not Equals(_userID, value) Then 
                ChangeTracker.RecordOriginalValue("UserID", _userID)
                ' The same rule applies to the user link: if tblUser's UserID differs from the new
                ' value, the navigation is dropped. Because FixuptblUser has no else branch,
                ' clearing it does not touch UserID.
                If Not IsDeserializing Then                    
                    If tblUser IsNot Nothing AndAlso Not Equals(tblUser.UserID, value) Then
                        tblUser = Nothing
                    End If
                End If
                _userID = value 
                OnPropertyChanged("UserID")
            End If
        End Set
    End Property
    Private _userID As System.Guid
    
    <DataMember()> _
    Public Property CreateDate() As System.DateTime 
        Get
            Return _createDate
        End Get
        Set(ByVal value As System.DateTime)
            If Not Equals(_createDate, value) Then 
                ChangeTracker.RecordOriginalValue("CreateDate", _createDate)
                _createDate = value 
                OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property
    Private _createDate As System.DateTime
    
    <DataMember()> _
    Public Property ExpectedCloseDate() As System.Nullable(Of System.DateTime)
        Get
            Return _expectedCloseDate
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            If Not Equals(_expectedCloseDate, value) Then 
                ChangeTracker.RecordOriginalValue("ExpectedCloseDate", _expectedCloseDate)
                _expectedCloseDate = value 
                OnPropertyChanged("ExpectedCloseDate")
            End If
        End Set
    End Property
    Private _expectedCloseDate As System.Nullable(Of System.DateTime)
    
    <DataMember()> _
    Public Property CloseDate() As System.Nullable(Of System.DateTime)
        Get
            Return _closeDate
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            If Not Equals(_closeDate, value) Then 
                ChangeTracker.RecordOriginalValue("CloseDate", _closeDate)
                _closeDate = value 
                OnPropertyChanged("CloseDate")
            End If
        End Set
    End Property
    Private _closeDate As System.Nullable(Of System.DateTime)
    
    ''' <summary>
    ''' Pipeline and Status are stored as single bytes. The constructor starts them at 1 and 0.
    ''' </summary>
    <DataMember()> _
    Public Property Pipeline() As System.Byte  
        Get
            Return _pipeline
        End Get
        Set(ByVal value As System.Byte) 
            If Not Equals(_pipeline, value) Then 
                ChangeTracker.RecordOriginalValue("Pipeline", _pipeline)
                _pipeline = value 
                OnPropertyChanged("Pipeline")
            End If
        End Set
    End Property
    Private _pipeline As System.Byte
    
    <DataMember()> _
    Public Property Status() As System.Byte  
        Get
            Return _status
        End Get
        Set(ByVal value As System.Byte) 
            If Not Equals(_status, value) Then 
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value 
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As System.Byte
    
    <DataMember()> _
    Public Property UserNeed() As System.String 
        Get
            Return _userNeed
        End Get
        Set(ByVal value As System.String)
            If Not Equals(_userNeed, value) Then 
                ChangeTracker.RecordOriginalValue("UserNeed", _userNeed)
                _userNeed = value 
                OnPropertyChanged("UserNeed")
            End If
        End Set
    End Property
    Private _userNeed As System.String
    
    <DataMember()> _
    Public Property ProposedSolution() As System.String 
        Get
            Return _proposedSolution
        End Get
        Set(ByVal value As System.String)
            If Not Equals(_proposedSolution, value) Then 
                ChangeTracker.RecordOriginalValue("ProposedSolution", _proposedSolution)
                _proposedSolution = value 
                OnPropertyChanged("ProposedSolution")
            End If
        End Set
    End Property
    Private _proposedSolution As System.String
    
    ''' <summary>
    ''' Equals compares the boxed Single values, so only an exactly equal number skips the change.
    ''' </summary>
    <DataMember()> _
    Public Property DiscountPercentage() As System.Single  
        Get
            Return _discountPercentage
        End Get
        Set(ByVal value As System.Single) 
            If Not Equals(_discountPercentage, value) Then 
                ChangeTracker.RecordOriginalValue("DiscountPercentage", _discountPercentage)
                _discountPercentage = value 
                OnPropertyChanged("DiscountPercentage")
            End If
        End Set
    End Property
    Private _discountPercentage As System.Single
    
    <DataMember()> _
    Public Property Department() As System.Guid  
        Get
            Return _department
        End Get
        Set(ByVal value As System.Guid) 
            If Not Equals(_department, value) Then 
                ChangeTracker.RecordOriginalValue("Department", _department)
                ' Clearing tblDepartment here runs FixuptblDepartment, which removes this
                ' opportunity from the old department's tblOpportunities. It leaves Department for
                ' the assignment below.
                If Not IsDeserializing Then                    
                    If tblDepartment IsNot Nothing AndAlso Not Equals(tblDepartment.Department, value) Then
                        tblDepartment = Nothing
                    End If
                End If
                _department = value 
                OnPropertyChanged("Department")
            End If
        End Set
    End Property
    Private _department As System.Guid
    
    <DataMember()> _
    Public Property Archive() As System.Boolean  
        Get
            Return _archive
        End Get
        Set(ByVal value As System.Boolean) 
            If Not Equals(_archive, value) Then 
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value 
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As System.Boolean
    
    ''' <summary>
    ''' Each assignment goes through its public setter, so each runs the equality check, the
    ''' original value recording and the notification. Opportunity gets a new random Guid, and the
    ''' foreign keys get the empty Guid. Archive is not assigned and stays False.
    ''' DataContractSerializer does not run this constructor, so a deserialized object takes its
    ''' values only from the stream.
    ''' </summary>
    Public Sub New()
    Opportunity = System.Guid.NewGuid()
    AccountID = New System.Guid()
        ContactID = Nothing
    UserID = New System.Guid()
    Department = New System.Guid()
    CreateDate = DateTime.Now
        ExpectedCloseDate = Nothing
        CloseDate = Nothing
    Pipeline = 1
    Status = 0
    UserNeed = ""
    ProposedSolution = ""
    DiscountPercentage = 0
    AccountName  = ""
    End Sub
    
    #End Region

    #Region "Navigation Properties"
    ''' <summary>
    ''' The field is stored before the fixup runs, so FixuptblDepartment reads the new parent
    ''' through the property and gets the old one as an argument. Navigation changes do not touch
    ''' the object state. The fixup records them as original values instead.
    ''' </summary>
    <DataMember()> _
    Public Property tblDepartment() As tblDepartment 
        Get
            Return _tblDepartment
        End Get
        Set(ByVal value As tblDepartment) 
           If Not ReferenceEquals(_tblDepartment, value) Then 
                Dim previousValue As tblDepartment = _tblDepartment
                _tblDepartment = value 
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property
    Private _tblDepartment As tblDepartment
           
    ''' <summary>
    ''' The getter creates the collection on first use and attaches FixuptblOpportunityLines, so
    ''' every collection reached through this property keeps the lines' back-references in step.
    ''' </summary>
    <DataMember()> _
    Public Property tblOpportunityLines() As TrackableCollection(Of tblOpportunityLine) 
        Get
            If _tblOpportunityLines is Nothing Then
                 _tblOpportunityLines = new TrackableCollection(Of tblOpportunityLine)()
                AddHandler _tblOpportunityLines.CollectionChanged, AddressOf FixuptblOpportunityLines
            End If
            Return _tblOpportunityLines
        End Get     
        Set(ByVal value As  TrackableCollection(Of tblOpportunityLine))
            If Not ReferenceEquals(_tblOpportunityLines , value) Then 
                ' The collection can be replaced only while tracking is off, for example while the
                ' serializer fills the object. The handler is moved from the old collection to the
                ' new one, so only the current collection drives fixup.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If (_tblOpportunityLines  IsNot Nothing) Then 
                    RemoveHandler _tblOpportunityLines.CollectionChanged, AddressOf FixuptblOpportunityLines
                End If

                _tblOpportunityLines  = value

                If (_tblOpportunityLines  IsNot Nothing) Then
                    AddHandler _tblOpportunityLines.CollectionChanged, AddressOf FixuptblOpportunityLines
                End If

                OnNavigationPropertyChanged("tblOpportunityLines")
            End If
        End Set
    End Property
    Private _tblOpportunityLines As TrackableCollection(Of tblOpportunityLine)
           
    ''' <summary>
    ''' Same pattern as tblOpportunityLines, with FixuptblQuotes as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblQuotes() As TrackableCollection(Of tblQuote) 
        Get
            If _tblQuotes is Nothing Then
                 _tblQuotes = new TrackableCollection(Of tblQuote)()
                AddHandler _tblQuotes.CollectionChanged, AddressOf FixuptblQuotes
            End If
            Return _tblQuotes
        End Get     
        Set(ByVal value As  TrackableCollection(Of tblQuote))
            If Not ReferenceEquals(_tblQuotes , value) Then 
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If (_tblQuotes  IsNot Nothing) Then 
                    RemoveHandler _tblQuotes.CollectionChanged, AddressOf FixuptblQuotes
                End If

                _tblQuotes  = value

                If (_tblQuotes  IsNot Nothing) Then
                    AddHandler _tblQuotes.CollectionChanged, AddressOf FixuptblQuotes
                End If

                OnNavigationPropertyChanged("tblQuotes")
            End If
        End Set
    End Property
    Private _tblQuotes As TrackableCollection(Of tblQuote)
           
    ''' <summary>
    ''' This contact link is paired with the nullable ContactID. Both contact links use tblContact,
    ''' but each has its own inverse collection on the contact.
    ''' </summary>
    <DataMember()> _
    Public Property tblContactByContactID() As tblContact 
        Get
            Return _tblContactByContactID
        End Get
        Set(ByVal value As tblContact) 
           If Not ReferenceEquals(_tblContactByContactID, value) Then 
                Dim previousValue As tblContact = _tblContactByContactID
                _tblContactByContactID = value 
                FixuptblContactByContactID(previousValue)
                OnNavigationPropertyChanged("tblContactByContactID")
            End If
        End Set
    End Property
    Private _tblContactByContactID As tblContact
           
    ''' <summary>
    ''' This second link to tblContact is paired with AccountID. Its inverse collection on the
    ''' contact is tblOpportunityByAccountID.
    ''' </summary>
    <DataMember()> _
    Public Property tblContactByAccountID() As tblContact 
        Get
            Return _tblContactByAccountID
        End Get
        Set(ByVal value As tblContact) 
           If Not ReferenceEquals(_tblContactByAccountID, value) Then 
                Dim previousValue As tblContact = _tblContactByAccountID
                _tblContactByAccountID = value 
                FixuptblContactByAccountID(previousValue)
                OnNavigationPropertyChanged("tblContactByAccountID")
            End If
        End Set
    End Property
    Private _tblContactByAccountID As tblContact
           
    <DataMember()> _
    Public Property tblUser() As tblUser 
        Get
            Return _tblUser
        End Get
        Set(ByVal value As tblUser) 
           If Not ReferenceEquals(_tblUser, value) Then 
                Dim previousValue As tblUser = _tblUser
                _tblUser = value 
                FixuptblUser(previousValue)
                OnNavigationPropertyChanged("tblUser")
            End If
        End Set
    End Property
    Private _tblUser As tblUser
    
    #End Region

    #Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted are kept so a new row is still inserted and a deleted row is still
    ''' deleted. Any other state becomes Modified: an Unchanged object edited here moves to
    ''' Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    
    ''' <summary>
    ''' This raises the event without changing the state, because link changes are recorded as
    ''' original values by the fixup methods.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    
    ''' <summary>
    ''' The event is private, so subscribers reach it only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The tracker is created on first access with HandleObjectStateChanging attached. The setter
    ''' moves that handler, so only the current tracker can trigger ClearNavigationProperties.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If  
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            if (_changeTracker  IsNot Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If(_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If           
        End Set    
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatter-based serialization. DataContractSerializer carries the
    ''' tracker through the DataMember on the ChangeTracker property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    
    ''' <summary>
    ''' When the object is about to become Deleted, its links are cut so parents stop listing it and
    ''' its lines and quotes are released.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then 
            ClearNavigationProperties()
        End If
    End Sub
     
    ''' <summary>
    ''' Only the two serialization callbacks below change this flag, through the private setter.
    ''' Setters and fixups read it to skip cross-object work while the object is incomplete.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean
     
    ''' <summary>
    ''' Runs before any member is read, so the setters and fixups skip link clearing and
    ''' back-reference changes while the serializer fills the object.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializingAttribute()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub
     
    ''' <summary>
    ''' Runs after every member has been read. The flag is cleared and tracking is enabled, and the
    ''' ChangeTracker getter creates a tracker first if the stream held none.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializedAttribute()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
     
    ''' <summary>
    ''' Each assignment of Nothing runs the matching fixup, so this opportunity is taken out of the
    ''' inverse collections of the department, both contacts and the user. ContactID is also set to
    ''' Nothing, while Department, AccountID and UserID keep their values.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()  
        tblDepartment = Nothing
        tblOpportunityLines.Clear()
        tblQuotes.Clear()
        tblContactByContactID = Nothing
        tblContactByAccountID = Nothing
        tblUser = Nothing
    End Sub
    
    #End Region

    #Region "Association Fixup"
    
    ''' <summary>
    ''' The link is kept on both sides. The object leaves the old department's collection and joins
    ''' the new one, with a Contains check so it is never added twice. Clearing the link leaves
    ''' Department unchanged because there is no else branch.
    ''' </summary>
    Private Sub FixuptblDepartment(previousValue As tblDepartment)

        if (IsDeserializing) Then
            Return
        End If

        If Not previousValue Is Nothing AndAlso previousValue.tblOpportunities.Contains(Me) Then
            previousValue.tblOpportunities.Remove(Me)
        End If

        If tblDepartment IsNot Nothing Then
            If Not tblDepartment.tblOpportunities.Contains(Me) Then
                tblDepartment.tblOpportunities.Add(Me)
            End If                    
              ' The Department setter now finds that the linked department's key equals the new
              ' value, so it keeps the navigation it was just given.
              Department = tblDepartment.Department 
        End If

        ' An edit that undoes an earlier one removes the stored original. Going from D1 to D2
        ' records D1, and going back from D2 to D1 finds D1 stored and current, so the entry is
        ' dropped. Any other change records the previous department.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") _
               AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If

            ' A department newly linked to a tracked opportunity starts tracking too, so later
            ' changes on either side are recorded.
            If tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                tblDepartment.StartTracking()
            End If
        End If
    End Sub
              
    
    ''' <summary>
    ''' Works like FixuptblDepartment, except that clearing the link also sets ContactID to Nothing
    ''' unless skipKeys is True. The property setter passes no skipKeys, so clearing
    ''' tblContactByContactID always clears ContactID.
    ''' </summary>
    Private Sub FixuptblContactByContactID(previousValue As tblContact, Optional skipKeys As Boolean = False)

        if (IsDeserializing) Then
            Return
        End If

        If Not previousValue Is Nothing AndAlso previousValue.tblOpportunityByContactID.Contains(Me) Then
            previousValue.tblOpportunityByContactID.Remove(Me)
        End If

        If tblContactByContactID IsNot Nothing Then
            If Not tblContactByContactID.tblOpportunityByContactID.Contains(Me) Then
                tblContactByContactID.tblOpportunityByContactID.Add(Me)
            End If                    
              ContactID = tblContactByContactID.ContactID  
        ElseIf Not skipKeys Then
              ContactID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactByContactID") _
               AndAlso ChangeTracker.OriginalValues("tblContactByContactID") Is tblContactByContactID Then
                ChangeTracker.OriginalValues.Remove("tblContactByContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblContactByContactID", previousValue)
            End If

            If tblContactByContactID IsNot Nothing AndAlso Not tblContactByContactID.ChangeTracker.ChangeTrackingEnabled Then
                tblContactByContactID.StartTracking()
            End If
        End If
    End Sub
              
    
    ''' <summary>
    ''' The contact's ContactID is copied into AccountID. When the link is cleared, AccountID keeps
    ''' its last value.
    ''' </summary>
    Private Sub FixuptblContactByAccountID(previousValue As tblContact)

        if (IsDeserializing) Then
            Return
        End If

        If Not previousValue Is Nothing AndAlso previousValue.tblOpportunityByAccountID.Contains(Me) Then
            previousValue.tblOpportunityByAccountID.Remove(Me)
        End If

        If tblContactByAccountID IsNot Nothing Then
            If Not tblContactByAccountID.tblOpportunityByAccountID.Contains(Me) Then
                tblContactByAccountID.tblOpportunityByAccountID.Add(Me)
            End If                    
              AccountID = tblContactByAccountID.ContactID 
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactByAccountID") _
               AndAlso ChangeTracker.OriginalValues("tblContactByAccountID") Is tblContactByAccountID Then
                ChangeTracker.OriginalValues.Remove("tblContactByAccountID")
            Else
                ChangeTracker.RecordOriginalValue("tblContactByAccountID", previousValue)
            End If

            If tblContactByAccountID IsNot Nothing AndAlso Not tblContactByAccountID.ChangeTracker.ChangeTrackingEnabled Then
                tblContactByAccountID.StartTracking()
            End If
        End If
    End Sub
              
    
    ''' <summary>
    ''' Keeps tblUser and the user's tblOpportunities in step and copies UserID. Original-value
    ''' bookkeeping and the start of tracking follow the department pattern.
    ''' </summary>
    Private Sub FixuptblUser(previousValue As tblUser)

        if (IsDeserializing) Then
            Return
        End If

        If Not previousValue Is Nothing AndAlso previousValue.tblOpportunities.Contains(Me) Then
            previousValue.tblOpportunities.Remove(Me)
        End If

        If tblUser IsNot Nothing Then
            If Not tblUser.tblOpportunities.Contains(Me) Then
                tblUser.tblOpportunities.Add(Me)
            End If                    
              UserID = tblUser.UserID 
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblUser") _
               AndAlso ChangeTracker.OriginalValues("tblUser") Is tblUser Then
                ChangeTracker.OriginalValues.Remove("tblUser")
            Else
                ChangeTracker.RecordOriginalValue("tblUser", previousValue)
            End If

            If tblUser IsNot Nothing AndAlso Not tblUser.ChangeTracker.ChangeTrackingEnabled Then
                tblUser.StartTracking()
            End If
        End If
    End Sub
              
    
    ''' <summary>
    ''' Runs on every CollectionChanged of the lines collection. Each added line is pointed back at
    ''' this opportunity, and when tracking is on it is started if needed and recorded as an
    ''' addition.
    ''' </summary>
    Private Sub FixuptblOpportunityLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)

        if (IsDeserializing) Then
            Return
        End If
        
        If Not  e.NewItems  is Nothing Then
            For Each item In e.NewItems
                Dim addedItem As tblOpportunityLine = CType(item, tblOpportunityLine)
                addedItem.tblOpportunity = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not addedItem.ChangeTracker.ChangeTrackingEnabled Then
                        addedItem.StartTracking()
                    End If

                  ChangeTracker.RecordAdditionToCollectionProperties("tblOpportunityLines", addedItem)
                End If 
            Next 
        End If

        ' A removed line is detached only if it still points here. A line already moved to another
        ' opportunity keeps its new owner, but the removal is still recorded.
        If Not e.OldItems Is Nothing Then
          For Each item In e.OldItems
                Dim removedItem As tblOpportunityLine = CType(item, tblOpportunityLine)
                If ReferenceEquals(removedItem.tblOpportunity, Me) Then
                    removedItem.tblOpportunity = Nothing
                End If
              If ChangeTracker.ChangeTrackingEnabled Then
                  ChangeTracker.RecordRemovalFromCollectionProperties("tblOpportunityLines", removedItem) 
              End If
            Next 
          End If 
    End Sub
              
    
    ''' <summary>
    ''' Same handling as FixuptblOpportunityLines, applied to quotes and recorded under "tblQuotes".
    ''' </summary>
    Private Sub FixuptblQuotes(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)

        if (IsDeserializing) Then
            Return
        End If
        
        If Not  e.NewItems  is Nothing Then
            For Each item In e.NewItems
                Dim addedItem As tblQuote = CType(item, tblQuote)
                addedItem.tblOpportunity = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not addedItem.ChangeTracker.ChangeTrackingEnabled Then
                        addedItem.StartTracking()
                    End If

                  ChangeTracker.RecordAdditionToCollectionProperties("tblQuotes", addedItem)
                End If 
            Next 
        End If

        If Not e.OldItems Is Nothing Then
          For Each item In e.OldItems
                Dim removedItem As tblQuote = CType(item, tblQuote)
                ' The ReferenceEquals check keeps a quote that was reassigned elsewhere from being
                ' cut loose from its new opportunity.
                If ReferenceEquals(removedItem.tblOpportunity, Me) Then
                    removedItem.tblOpportunity = Nothing
                End If
              If ChangeTracker.ChangeTrackingEnabled Then
                  ChangeTracker.RecordRemovalFromCollectionProperties("tblQuotes", removedItem) 
              End If
            Next 
          End If 
    End Sub
              
    
    #End Region

End Class
End Namespace
