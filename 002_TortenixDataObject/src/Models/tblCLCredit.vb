' Represents a self-tracking credit record keyed by a Guid, holding a date, a value, a creditor id
' and a reference, plus a collection of credit lines and a link to a creditor. Scalar setters
' record original values on the change tracker, and OnPropertyChanged marks the object Modified. A
' key change is refused once tracking is on, unless the state is Added. Navigation setters and the
' line collection's CollectionChanged handler keep both sides of each association in step, and the
' Creditor foreign key follows the linked creditor. All fixup is skipped while deserializing, and
' change tracking is switched on once deserialization ends.
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports System.IO
Imports System.ComponentModel
Imports System.Collections.Specialized
Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer keep object identity, so the cycles between this
    ''' credit, its lines (which point back through tblCLCredit) and its creditor (whose
    ''' tblCLCredits holds this credit) are written as references instead of recursing.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblCLCreditLine))>
    <KnownType(GetType(tblCreditor))>
    <Serializable()>
    Public Class tblCLCredit
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        Private _transID As Guid
        Private _transDate As Date
        Private _transValue As Decimal
        Private _creditor As Guid
        Private _creditorRef As String
        ''' <summary>
        ''' The tblCLCreditLines getter creates this lazily so the fixup handler is always attached,
        ''' so go through the property rather than this field.
        ''' </summary>
        Private _tblCLCreditLines As TrackableCollection(Of tblCLCreditLine)
        Private _tblCreditor As tblCreditor

        ''' <summary>
        ''' Each value is assigned through its property. TransValue 0 and Creditor Guid.Empty equal
        ''' the field defaults, so those setters do nothing. TransID and CreditorRef (Nothing to "")
        ''' do change, so they run their full setters, including OnPropertyChanged.
        ''' </summary>
        Public Sub New()
            TransID = Guid.NewGuid()
            TransValue = 0
            Creditor = Guid.Empty
            CreditorRef = ""
        End Sub

#Region "Required Template Methods"
        ''' <summary>
        ''' The entity key is the same value that the TransID setter protects from change while
        ''' tracking.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._transID
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "CL Credit"
        End Function
        ''' <summary>
        ''' Lists the editable scalar properties. TransID is left out because it is the key.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Props As New List(Of String)
            Props.Add("TransDate")
            Props.Add("TransValue")
            Props.Add("Creditor")
            Props.Add("CreditorRef")
            Return Props
        End Function
        ''' <summary>
        ''' The match ignores case through ToLower, so "Creditor" or "CREDITOR" gives tblCreditor.
        ''' Any other name gives Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "creditor"
                    Return GetType(tblCreditor)
                Case Else
                    Return Nothing
            End Select
        End Function
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCLCredits"
        End Function
        ''' <summary>
        ''' Dispatch is on the exact runtime type, so a subclass of tblCLCreditLine falls to Case
        ''' Else. Adding through the property raises CollectionChanged, so FixuptblCLCreditLines
        ''' sets the back-reference and records the addition.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Select Case Entity.GetType
                Case GetType(tblCLCreditLine)
                    Me.tblCLCreditLines.Add(DirectCast(Entity, tblCLCreditLine))
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        ''' <summary>
        ''' Returns True for any credit line, even one that was not in the collection, because the
        ''' result of Remove is ignored.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Select Case Entity.GetType
                Case GetType(tblCLCreditLine)
                    Me.tblCLCreditLines.Remove(DirectCast(Entity, tblCLCreditLine))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Makes a deep copy by a DataContractSerializer round trip of every member marked
        ''' DataMember, including the lines, the creditor and ChangeTracker. Reading back runs
        ''' OnDeserializedMethod, so the copy ends with change tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As New DataContractSerializer(GetType(tblCLCredit))
            Using stream As MemoryStream = New MemoryStream()
                ser.WriteObject(stream, Me)
                ' Rewinds the stream so ReadObject starts at the beginning of what was just
                ' written.
                stream.Position = 0
                Return DirectCast(ser.ReadObject(stream), tblCLCredit)
            End Using
        End Function


#End Region

#Region "Primitive Properties"

        <DataMember()>
        Public Property TransID As Guid
            Get
                Return _transID
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_transID, value) Then
                    ' The key may change only while tracking is off or the state is Added.
                    ' Otherwise the setter throws and the field is left unchanged.
                    If ((Me.ChangeTracker.ChangeTrackingEnabled AndAlso (Not (Me.ChangeTracker.State = ObjectState.Added)))) Then
                        Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._transID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property TransDate As Date
            Get
                Return _transDate
            End Get
            Set(ByVal value As Date)
                If Not Object.Equals(_transDate, value) Then
                    ' Records the old value before it is overwritten, so the tracker holds the
                    ' value from before the edit.
                    ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                    Me._transDate = value
                    OnPropertyChanged("TransDate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property TransValue As Decimal
            Get
                Return _transValue
            End Get
            Set(ByVal value As Decimal)
                If Not Object.Equals(_transValue, value) Then
                    ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                    Me._transValue = value
                    OnPropertyChanged("TransValue")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Creditor As Guid
            Get
                Return _creditor
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_creditor, value) Then
                    ChangeTracker.RecordOriginalValue("Creditor", _creditor)
                    ' While deserializing, tblCreditor and Creditor can be read in either order.
                    ' The mismatch check is skipped so that a creditor link read from the stream
                    ' is not dropped.
                    If Not Me.IsDeserializing Then
                        ' A foreign key that disagrees with the loaded creditor clears the link.
                        ' For example, if the linked creditor has Creditor = A and B is assigned,
                        ' tblCreditor becomes Nothing, and FixuptblCreditor removes this credit
                        ' from A's tblCLCredits.
                        If (Me.tblCreditor IsNot Nothing AndAlso Not Object.Equals(Me.tblCreditor.Creditor, value)) Then
                            Me.tblCreditor = Nothing
                        End If
                    End If
                    Me._creditor = value
                    OnPropertyChanged("Creditor")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property CreditorRef() As String
            Get
                Return Me._creditorRef
            End Get
            Set(value As String)
                ' Object.Equals treats Nothing and "" as different, so switching between them
                ' counts as a change and is tracked.
                If Not Object.Equals(_creditorRef, value) Then
                    ChangeTracker.RecordOriginalValue("CreditorRef", _creditorRef)
                    _creditorRef = value
                    OnPropertyChanged("CreditorRef")
                End If
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblCLCreditLines As TrackableCollection(Of tblCLCreditLine)
            Get
                If Me._tblCLCreditLines Is Nothing Then
                    Me._tblCLCreditLines = New TrackableCollection(Of tblCLCreditLine)()
                    AddHandler Me._tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                End If
                Return Me._tblCLCreditLines
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCLCreditLines, Value) Then
                    ' The whole collection may be replaced only with tracking off. The handler
                    ' moves from the old collection to the new one. Items already in the new
                    ' collection get no fixup, because no CollectionChanged event is raised for
                    ' them.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If Me._tblCLCreditLines IsNot Nothing Then
                        RemoveHandler Me._tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                    End If
                    Me._tblCLCreditLines = Value
                    If Me._tblCLCreditLines IsNot Nothing Then
                        AddHandler Me._tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                    End If
                    OnNavigationPropertyChanged("tblCLCreditLines")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblCreditor As tblCreditor
            Get
                Return Me._tblCreditor
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCreditor, Value) Then
                    Dim previousValue As tblCreditor = Me._tblCreditor
                    Me._tblCreditor = Value
                    ' Fixup runs after the field is assigned, because it reads Me.tblCreditor as
                    ' the new creditor and receives the old one as its argument.
                    FixuptblCreditor(previousValue)
                    OnNavigationPropertyChanged("tblCreditor")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted states are kept as they are, and any other state becomes Modified.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (Not (Me.ChangeTracker.State = ObjectState.Added) AndAlso Not (Me.ChangeTracker.State = ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes notify listeners without touching the tracker's state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private but implements the interface, so subscribers reach it through
        ''' INotifyPropertyChanged.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first access and hooked up at once, so the Deleted
                ' handling is always in place.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Moves the state handler from the old tracker to the new one, so only the current
                ' tracker drives ClearNavigationProperties.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' When the state becomes Deleted, the entity detaches from its lines and its creditor.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property


#End Region

#Region "Serialization"

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set before members are read, so the setters and fixup routines skip their
            ' relationship work while the graph is being rebuilt.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Enabling tracking here means later edits to a deserialized or cloned object are
            ' recorded.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblCLCreditLines.Clear()
            ' Setting tblCreditor to Nothing runs FixuptblCreditor, which removes this credit from
            ' the previous creditor's tblCLCredits.
            Me.tblCreditor = Nothing
        End Sub

#End Region

#Region "Association Fixup"
        Private Sub FixuptblCreditor(previousValue As tblCreditor)
            ' The deserializer restores both sides of each link itself, so fixup would only
            ' duplicate that work.
            If Me.IsDeserializing Then
                Return
            End If

            ' Unlinks from the previous creditor before linking to the new one.
            If (previousValue IsNot Nothing AndAlso previousValue.tblCLCredits.Contains(Me)) Then
                previousValue.tblCLCredits.Remove(Me)
            End If

            If (Me.tblCreditor IsNot Nothing) Then
                ' The Contains check prevents a duplicate entry in the creditor's collection.
                If Not Me.tblCreditor.tblCLCredits.Contains(Me) Then
                    Me.tblCreditor.tblCLCredits.Add(Me)
                End If

                ' Copies the creditor's key into the foreign key. Because the two now agree, the
                ' Creditor setter's mismatch check keeps the link.
                Me.Creditor = Me.tblCreditor.Creditor
            End If

            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                ' Setting the creditor back to the value already recorded as original removes that
                ' entry, so A to B to A leaves no recorded change. Otherwise previousValue is
                ' recorded.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblCreditor") AndAlso Me.ChangeTracker.OriginalValues("tblCreditor") Is Me.tblCreditor) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblCreditor")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblCreditor", previousValue)
                End If

                ' A newly linked creditor starts tracking too, so tracking spreads across the
                ' connected graph.
                If (Me.tblCreditor IsNot Nothing AndAlso Not Me.tblCreditor.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblCreditor.StartTracking()
                End If
            End If
        End Sub
        Private Sub FixuptblCLCreditLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If

            If (e.NewItems IsNot Nothing) Then
                For Each item As tblCLCreditLine In e.NewItems
                    ' Each added line is pointed back at this credit.
                    item.tblCLCredit = Me

                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If

                        ' The addition is recorded only with tracking on. Lines that are not yet
                        ' tracked start tracking first.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLCreditLines", item)
                    End If
                Next
            End If

            If (e.OldItems IsNot Nothing) Then
                For Each item As tblCLCreditLine In e.OldItems
                    ' The back-reference is cleared only if it still points here, so a line
                    ' already moved to another credit keeps its new parent.
                    If (Object.ReferenceEquals(item.tblCLCredit, Me)) Then
                        item.tblCLCredit = Nothing
                    End If

                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        ' The removal is recorded against the tblCLCreditLines collection only
                        ' while tracking is enabled.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLCreditLines", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class
End Namespace
