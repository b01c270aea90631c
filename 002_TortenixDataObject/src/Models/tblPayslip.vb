' Represents one payslip transaction as a change-tracked entity, with a key, date, bank key,
' reference, amount, number and finance-sync flag, plus a link to one bank and four child
' collections. Each scalar setter stores the old value through ChangeTracker.RecordOriginalValue
' and then calls OnPropertyChanged, which marks the object Modified. Child collections are created
' on first access and wired to Fixup handlers that set each child's tblPayslip back-reference and
' record additions and removals. FixuptblBank keeps the bank's tblPayslips list and the Bank key
' in step with tblBank. While deserializing, IsDeserializing suppresses these fixups, and tracking
' is switched on only after deserialization completes.
Imports Tortenix.Manager.DataObject.Interfaces
Imports Tortenix.Manager.DataObject.Types
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

''' <summary>
''' IsReference:=True makes the DataContractSerializer keep object identity, so the cycles formed by
''' child.tblPayslip and tblBank.tblPayslips pointing back here are written once instead of
''' recursing. The KnownType list lets it handle the related entity types.
''' </summary>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblPayslipLine))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblResourceApplication))>
<KnownType(GetType(tblBank))>
<KnownType(GetType(tblGroupWaitingList))>
<Serializable()>
Public Class tblPayslip : Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Reads the backing field directly, so it returns the Guid assigned in the constructor unless
    ''' TransID was changed later.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._transID
    End Function

    ''' <summary>
    ''' Each assignment goes through its property setter. TransDate, Bank and TransValue already
    ''' equal their field defaults, so those setters return early. Only TransID, Ref (Nothing to "")
    ''' and RequiresFinanceSync (False to True) actually record a value and raise PropertyChanged.
    ''' TransNo is not set and stays 0.
    ''' </summary>
    Public Sub New()
        TransID = Guid.NewGuid()
        TransDate = Date.MinValue
        Bank = New Nullable(Of Guid)()
        TransValue = CDec(0.0)
        Ref = ""
        RequiresFinanceSync = True
    End Sub

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Payslip"
    End Function
    ''' <summary>
    ''' These names must match the property names exactly because callers receive them as strings.
    ''' TransID and the navigation properties are deliberately absent.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propList As New Generic.List(Of String)
        propList.Add("TransDate")
        propList.Add("Bank")
        propList.Add("Ref")
        propList.Add("TransValue")
        propList.Add("TransNo")
        propList.Add("RequiresFinanceSync")

        Return propList
    End Function
    ''' <summary>
    ''' The name is lower-cased, so the match ignores case, and a Nothing argument fails at ToLower.
    ''' Only "bank" maps to a parent type; any other name returns Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "bank"
                Return GetType(tblBank)
        End Select

        Return Nothing

    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPayslips"
    End Function
    ''' <summary>
    ''' The match compares the exact runtime type, so a subclass of a listed type falls to Case
    ''' Else. Adding goes through the collection getter, so the collection is created if needed and
    ''' its Fixup handler sets the child's back-reference. A tblBank is not a collection member and
    ''' returns False.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Select Case Entity.GetType
            Case GetType(tblPayslipLine)
                Me.tblPayslipLines.Add(CType(Entity, tblPayslipLine))
                Return True

            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Add(CType(Entity, tblPupilApplication))
                Return True

            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Add(CType(Entity, tblResourceApplication))
                Return True

            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Add(CType(Entity, tblGroupWaitingList))
                Return True

            Case Else
                Return False

        End Select
    End Function
    ''' <summary>
    ''' True is returned for a matching type even when the entity was not in the collection, because
    ''' the result of Remove is ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Select Case Entity.GetType
            Case GetType(tblPayslipLine)
                Me.tblPayslipLines.Remove(CType(Entity, tblPayslipLine))
                Return True

            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Remove(CType(Entity, tblPupilApplication))
                Return True

            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Remove(CType(Entity, tblResourceApplication))
                Return True

            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Remove(CType(Entity, tblGroupWaitingList))
                Return True

            Case Else
                Return False

        End Select
    End Function

    ''' <summary>
    ''' Makes a deep copy by serializing to memory and reading it back. The copy includes the
    ''' ChangeTracker and every related entity reachable through DataMember properties. Reading runs
    ''' OnDeserializedMethod, so the clone comes back with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser = New DataContractSerializer(GetType(tblPayslip))
        Using ms As System.IO.Stream = New System.IO.MemoryStream()
            ser.WriteObject(ms, Me)
            ' Writing leaves the stream at its end, so it is rewound before reading back.
            ms.Position = 0
            Return DirectCast(ser.ReadObject(ms), tblPayslip)
        End Using
    End Function

    ''' <summary>
    ''' TransID is the key. It may change only while tracking is off or the object is Added;
    ''' otherwise the setter throws. Unlike the other scalars, it records no original value.
    ''' </summary>
    <DataMember()>
        Public Property TransID() As Global.System.Guid
            Get
                Return Me._transID
            End Get
            Set(ByVal value As Global.System.Guid)
                ' Object.Equals boxes both values. An unchanged value returns early, so no state
                ' change or event occurs.
                If (Not Object.Equals(Me._transID, value) = True) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso (Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._transID = value
                    Me.OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _transID As Global.System.Guid
    <DataMember()>
        Public Property TransDate() As Global.System.DateTime
            Get
                Return Me._transDate
            End Get
            Set(ByVal value As Global.System.DateTime)
                If (Not Object.Equals(Me._transDate, value) = True) Then
                    ' Recorded before the field is overwritten, so the tracker receives the old
                    ' value.
                    Me.ChangeTracker.RecordOriginalValue("TransDate", Me._transDate)
                    Me._transDate = value
                    Me.OnPropertyChanged("TransDate")
                End If
            End Set
        End Property
        Private _transDate As Global.System.DateTime
    ''' <summary>
    ''' Bank is the foreign key behind tblBank. Outside deserialization, a new key that differs from
    ''' the attached bank's key drops the navigation. Example: tblBank.Bank is A and Bank is set to
    ''' B. tblBank becomes Nothing, and FixuptblBank detaches from A. It then re-enters this setter
    ''' and sets Bank to Nothing, because _bank still holds A at that point. Finally the outer call
    ''' stores B, so B is the end value.
    ''' </summary>
    <DataMember()>
        Public Property Bank() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return Me._bank
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                If (Not Object.Equals(Me._bank, value) = True) Then
                    Me.ChangeTracker.RecordOriginalValue("Bank", Me._bank)
                    ' Skipped during deserialization because members may arrive in any order, and
                    ' the key must not disturb a bank that was already restored.
                    If (Me.IsDeserializing = False) Then
                        If (Me.tblBank IsNot Nothing) AndAlso (Not Object.Equals(Me.tblBank.Bank, value)) Then
                            Me.tblBank = Nothing
                        End If
                    End If
                    Me._bank = value
                    Me.OnPropertyChanged("Bank")
                End If
            End Set
        End Property
        Private _bank As Global.System.Nullable(Of Global.System.Guid)
    <DataMember()>
        Public Property Ref() As String
            Get
                Return Me._ref
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(Me._ref, value) = True) Then
                    Me.ChangeTracker.RecordOriginalValue("Ref", Me._ref)
                    Me._ref = value
                    Me.OnPropertyChanged("Ref")
                End If
            End Set
        End Property
        Private _ref As String
    <DataMember()>
        Public Property TransValue() As Global.System.Decimal
            Get
                Return Me._transValue
            End Get
            Set(ByVal value As Global.System.Decimal)
                If (Not Object.Equals(Me._transValue, value) = True) Then
                    Me.ChangeTracker.RecordOriginalValue("TransValue", Me._transValue)
                    Me._transValue = value
                    Me.OnPropertyChanged("TransValue")
                End If
            End Set
        End Property
        Private _transValue As Global.System.Decimal
    ''' <summary>
    ''' Not set by the constructor, so a new payslip has 0 here.
    ''' </summary>
    <DataMember()>
        Public Property TransNo() As Global.System.Int32
            Get
                Return Me._transNo
            End Get
            Set(ByVal value As Global.System.Int32)
                If (Not Object.Equals(Me._transNo, value) = True) Then
                    Me.ChangeTracker.RecordOriginalValue("TransNo", Me._transNo)
                    Me._transNo = value
                    Me.OnPropertyChanged("TransNo")
                End If
            End Set
        End Property
        Private _transNo As Global.System.Int32
    ''' <summary>
    ''' Defaults to True in the constructor. Changes are tracked like the other scalars.
    ''' </summary>
    <DataMember()>
        Public Property RequiresFinanceSync() As Boolean
            Get
                Return _requiresFinanceSync
            End Get
            Set(ByVal value As Boolean)
                If (Not Object.Equals(Me._requiresFinanceSync, value) = True) Then
                Me.ChangeTracker.RecordOriginalValue("RequiresFinanceSync", Me._requiresFinanceSync)
                Me._requiresFinanceSync = value
                OnPropertyChanged("RequiresFinanceSync")
                End If
            End Set
        End Property
        Private _requiresFinanceSync As Boolean

    ''' <summary>
    ''' The collection is created on first read and hooked to FixuptblPayslipLines. Replacement is
    ''' refused while tracking is on. Otherwise the handler moves from the old collection to the new
    ''' one. Items already inside the assigned collection are not passed through the fixup by this
    ''' setter. Only a navigation notification is raised, so the state does not become Modified.
    ''' </summary>
    <DataMember()>
    Public Property tblPayslipLines() As TrackableCollection(Of tblPayslipLine)
        Get
            If Me._tblPayslipLines Is Nothing Then
                Me._tblPayslipLines = New TrackableCollection(Of tblPayslipLine)()
                AddHandler Me._tblPayslipLines.CollectionChanged, AddressOf Me.FixuptblPayslipLines
            End If
            Return Me._tblPayslipLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblPayslipLine))
            If Not Object.ReferenceEquals(Me._tblPayslipLines, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If Me._tblPayslipLines IsNot Nothing Then
                    RemoveHandler Me._tblPayslipLines.CollectionChanged, AddressOf Me.FixuptblPayslipLines
                End If
                Me._tblPayslipLines = value
                If Me._tblPayslipLines IsNot Nothing Then
                    AddHandler Me._tblPayslipLines.CollectionChanged, AddressOf Me.FixuptblPayslipLines
                End If
                Me.OnNavigationPropertyChanged("tblPayslipLines")
            End If
        End Set
    End Property
    Private _tblPayslipLines As TrackableCollection(Of tblPayslipLine)
    ''' <summary>
    ''' Follows the same lazy-create, handler-swap and tracking-guard pattern as tblPayslipLines.
    ''' </summary>
    <DataMember()>
     Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
         Get
             If Me._tblPupilApplications Is Nothing Then
                 Me._tblPupilApplications = New TrackableCollection(Of tblPupilApplication)()
                 AddHandler Me._tblPupilApplications.CollectionChanged, AddressOf Me.FixuptblPupilApplications
             End If
             Return Me._tblPupilApplications
         End Get
         Set(ByVal value As TrackableCollection(Of tblPupilApplication))
             If Not Object.ReferenceEquals(Me._tblPupilApplications, value) Then
                 If Me.ChangeTracker.ChangeTrackingEnabled Then
                     Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                 End If

                 If Me._tblPupilApplications IsNot Nothing Then
                     RemoveHandler Me._tblPupilApplications.CollectionChanged, AddressOf Me.FixuptblPupilApplications
                 End If
                 Me._tblPupilApplications = value
                 If Me._tblPupilApplications IsNot Nothing Then
                     AddHandler Me._tblPupilApplications.CollectionChanged, AddressOf Me.FixuptblPupilApplications
                 End If
                 Me.OnNavigationPropertyChanged("tblPupilApplications")
             End If
         End Set
     End Property
     Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)
    ''' <summary>
    ''' Follows the same pattern as tblPayslipLines, using FixuptblResourceApplications.
    ''' </summary>
    <DataMember()>
     Public Property tblResourceApplications() As TrackableCollection(Of tblResourceApplication)
         Get
             If Me._tblResourceApplications Is Nothing Then
                 Me._tblResourceApplications = New TrackableCollection(Of tblResourceApplication)()
                 AddHandler Me._tblResourceApplications.CollectionChanged, AddressOf Me.FixuptblResourceApplications
             End If
             Return Me._tblResourceApplications
         End Get
         Set(ByVal value As TrackableCollection(Of tblResourceApplication))
             If Not Object.ReferenceEquals(Me._tblResourceApplications, value) Then
                 If Me.ChangeTracker.ChangeTrackingEnabled Then
                     Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                 End If

                 If Me._tblResourceApplications IsNot Nothing Then
                     RemoveHandler Me._tblResourceApplications.CollectionChanged, AddressOf Me.FixuptblResourceApplications
                 End If
                 Me._tblResourceApplications = value
                 If Me._tblResourceApplications IsNot Nothing Then
                     AddHandler Me._tblResourceApplications.CollectionChanged, AddressOf Me.FixuptblResourceApplications
                 End If
                 Me.OnNavigationPropertyChanged("tblResourceApplications")
             End If
         End Set
     End Property
     Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
    ''' <summary>
    ''' Uses reference comparison. The previous bank is captured before assignment so FixuptblBank
    ''' can remove this payslip from that bank's tblPayslips.
    ''' </summary>
    <DataMember()>
     Public Property tblBank() As tblBank
         Get
             Return Me._tblBank
         End Get
         Set(ByVal value As tblBank)
             If Not Object.ReferenceEquals(Me._tblBank, value) Then
                 Dim previousValue = Me._tblBank
                 Me._tblBank = value
                 Me.FixuptblBank(previousValue)
                 Me.OnNavigationPropertyChanged("tblBank")
             End If
         End Set
     End Property
     Private _tblBank As tblBank
    ''' <summary>
    ''' Follows the same pattern as tblPayslipLines, using FixuptblGroupWaitingLists.
    ''' </summary>
    <DataMember()>
     Public Property tblGroupWaitingLists() As TrackableCollection(Of tblGroupWaitingList)
         Get
             If Me._tblGroupWaitingLists Is Nothing Then
                 Me._tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)()
                 AddHandler Me._tblGroupWaitingLists.CollectionChanged, AddressOf Me.FixuptblGroupWaitingLists
             End If
             Return Me._tblGroupWaitingLists
         End Get
         Set(ByVal value As TrackableCollection(Of tblGroupWaitingList))
             If Not Object.ReferenceEquals(Me._tblGroupWaitingLists, value) Then
                 If Me.ChangeTracker.ChangeTrackingEnabled Then
                     Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                 End If

                 If Me._tblGroupWaitingLists IsNot Nothing Then
                     RemoveHandler Me._tblGroupWaitingLists.CollectionChanged, AddressOf Me.FixuptblGroupWaitingLists
                 End If
                 Me._tblGroupWaitingLists = value
                 If Me._tblGroupWaitingLists IsNot Nothing Then
                     AddHandler Me._tblGroupWaitingLists.CollectionChanged, AddressOf Me.FixuptblGroupWaitingLists
                 End If
                 Me.OnNavigationPropertyChanged("tblGroupWaitingLists")
             End If
         End Set
     End Property
     Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)

    ''' <summary>
    ''' Added and Deleted states are kept as they are; any other state becomes Modified. The event
    ''' is raised in every case.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added) AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes notify listeners but leave the tracking state alone.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private, so listeners subscribe through the INotifyPropertyChanged interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The tracker is created on first read and hooked to HandleObjectStateChanging. The setter
    ''' moves that handler to a replacement tracker. As a DataMember, the tracker is serialized with
    ''' the entity.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            If (Me._changeTracker IsNot Nothing) Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If (Me._changeTracker IsNot Nothing) Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatter serialization, which the Serializable attribute
    ''' enables. The DataContractSerializer reaches the tracker through the ChangeTracker DataMember
    ''' property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the entity moves to Deleted, its links are cleared. Clearing tblBank runs FixuptblBank,
    ''' which detaches this payslip from the bank.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            Me.ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Set only by the two serialization callbacks below. The Fixup methods and the Bank setter
    ''' read it to skip relationship work.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before any member is assigned, so the fixups and the Bank setter's navigation check
    ''' stay idle while the graph is rebuilt.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are set. Tracking is enabled here, and a tracker is created if none
    ''' was deserialized.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Setting tblBank to Nothing goes through its setter. That runs FixuptblBank, which removes
    ''' this payslip from the bank's list and resets Bank to Nothing.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblPayslipLines.Clear()
        Me.tblPupilApplications.Clear()
        Me.tblResourceApplications.Clear()
        Me.tblBank = Nothing
        Me.tblGroupWaitingLists.Clear()
    End Sub

    ''' <summary>
    ''' No caller shown here passes skipKeys, so a cleared bank always also clears the Bank key.
    ''' </summary>
    Private Sub FixuptblBank(ByVal previousValue As tblBank, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        ' Detaches from the previous bank first. The Contains check avoids a redundant Remove and
        ' its collection events.
        If previousValue IsNot Nothing AndAlso previousValue.tblPayslips.Contains(Me) Then
            previousValue.tblPayslips.Remove(Me)
        End If

        If Me.tblBank IsNot Nothing Then
            ' The Contains check stops a second copy of this payslip from being added to the
            ' bank's list when the link is set again.
            If Not Me.tblBank.tblPayslips.Contains(Me) Then
                Me.tblBank.tblPayslips.Add(Me)
            End If
            ' Copies the bank's key. Inside the Bank setter, tblBank.Bank equals the new value, so
            ' the navigation is kept.
            Me.Bank = Me.tblBank.Bank
        ElseIf Not skipKeys Then
            Me.Bank = New Nullable(Of Global.System.Guid)()
        End If

        ' If the bank now matches the stored original, the entry is removed and the change counts
        ' as undone. Otherwise the previous bank is recorded. Example: the original is X, the bank
        ' is set to Y, and X is recorded. Setting it back to X then finds X stored and removes the
        ' entry.
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso (Me.ChangeTracker.OriginalValues("tblBank") Is Me.tblBank) Then
                Me.ChangeTracker.OriginalValues.Remove("tblBank")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblBank", previousValue)
            End If
            ' A newly attached bank starts tracking so its own changes are recorded alongside this
            ' payslip.
            If (Me.tblBank IsNot Nothing) AndAlso Not Me.tblBank.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBank.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change to tblPayslipLines. Each added line gets this payslip as its parent and
    ''' is put under tracking, and the addition is recorded. Each removed line is unlinked and the
    ''' removal is recorded.
    ''' </summary>
    Private Sub FixuptblPayslipLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each Item As tblPayslipLine In e.NewItems
                Item.tblPayslip = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPayslipLines", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblPayslipLine In e.OldItems
                ' A line is unlinked only if it still points here. A line already moved to another
                ' payslip keeps its new parent.
                If Object.ReferenceEquals(Item.tblPayslip, Me) Then
                    Item.tblPayslip = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPayslipLines", Item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the same fixup pattern as FixuptblPayslipLines, applied to tblPupilApplications.
    ''' </summary>
    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each Item As tblPupilApplication In e.NewItems
                Item.tblPayslip = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblPupilApplication In e.OldItems
                If Object.ReferenceEquals(Item.tblPayslip, Me) Then
                    Item.tblPayslip = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", Item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the same fixup pattern as FixuptblPayslipLines, applied to tblResourceApplications.
    ''' </summary>
    Private Sub FixuptblResourceApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each Item As tblResourceApplication In e.NewItems
                Item.tblPayslip = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblResourceApplication In e.OldItems
                If Object.ReferenceEquals(Item.tblPayslip, Me) Then
                    Item.tblPayslip = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", Item)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the same fixup pattern as FixuptblPayslipLines, applied to tblGroupWaitingLists.
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each Item As tblGroupWaitingList In e.NewItems
                Item.tblPayslip = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not Item.ChangeTracker.ChangeTrackingEnabled Then
                        Item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", Item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each Item As tblGroupWaitingList In e.OldItems
                If Object.ReferenceEquals(Item.tblPayslip, Me) Then
                    Item.tblPayslip = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", Item)
                End If
            Next
        End If
    End Sub

End Class

End Namespace
