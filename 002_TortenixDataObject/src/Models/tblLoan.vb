' Represents a loan record as a self-tracking entity with a Guid key, a description and an archive
' flag, serialized with DataContractSerializer and exposed through IRecordCard. Scalar setters
' record the original value in the ObjectChangeTracker and then call OnPropertyChanged, which
' marks the object Modified unless it is Added or Deleted. The type holds no child collections, so
' the record-card collection methods always return False and ClearNavigationProperties has nothing
' to clear. Deserialization, including the round trip inside Clone, ends by enabling change
' tracking.
Imports System.Runtime.Serialization
Imports System.IO
Imports System.ComponentModel

Namespace Models
''' <summary>
''' IsReference:=True writes an object reached twice in the graph only once; no KnownType is
''' declared because no child types are held.
''' </summary>
<DataContract(IsReference:=True)>
<Serializable()>
Public Class tblLoan
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged
    Implements IRecordCard

    Private _loan As Guid
    Private _loanDsc As String
    Private _archive As Boolean

#Region "Primitive Properties"
    ''' <summary>
    ''' Goes through the setters, so the key becomes a new random Guid, the ChangeTracker is created
    ''' on first use, and PropertyChanged fires for both members.
    ''' </summary>
    Sub New()
        Me.Loan = System.Guid.NewGuid
        Me.LoanDsc = ""

    End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return LoanDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.Loan
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Loan"
        End Get
    End Property


    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    ''' <summary>
    ''' If the resulting state change reaches Deleted, HandleObjectStateChanging calls
    ''' ClearNavigationProperties, which is empty here.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        ObjectWithChangeTrackerExtensions.MarkAsDeleted(Me)
    End Sub

    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return _loan
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Loan"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("LoanDsc")
        properties.Add("Archive")

        Return properties
    End Function

    ''' <summary>
    ''' Always returns Nothing; a Nothing name throws NullReferenceException at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        Dim foreignKey = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' With no collections, every entity type yields False; a Nothing Entity still throws at
    ''' GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection

        Dim EntityType = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Same as AddEntityToCollection: every entity type yields False.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection

        Dim EntityType = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy through a DataContractSerializer round trip; the copy keeps the same Loan
    ''' key and comes back with tracking enabled by OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        Dim serializer = New DataContractSerializer(GetType(tblLoan))
        Using ms = New MemoryStream()
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return CType(serializer.ReadObject(ms), tblLoan)
        End Using
    End Function

    <DataMember()> _
    Public Property Loan() As Guid
        Get
            Return _loan
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_loan, value) Then
                ' Changing the key throws once tracking is on unless the object is Added. For
                ' example, a tracked Unchanged loan cannot receive a new Guid.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Loan' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _loan = value
                Me.OnPropertyChanged("Loan")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property LoanDsc() As String
        Get
            Return _loanDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_loanDsc, value) Then
                ' The original value is captured before the field is overwritten, so the tracker
                ' holds the value from before the edit.
                ChangeTracker.RecordOriginalValue("LoanDsc", _loanDsc)
                _loanDsc = value
                Me.OnPropertyChanged("LoanDsc")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ' Same order as LoanDsc: the original is captured, then the field is set, then the
                ' state is updated and the notification is raised.
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property
#End Region



#Region "ChangeTracking"
    ''' <summary>
    ''' Unchanged or Modified becomes Modified, while Added and Deleted keep their state;
    ''' PropertyChanged is raised in every case.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created lazily; each assignment moves the ObjectStateChanging handler to the new tracker so
    ''' the old one can no longer reach this object.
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
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
        Get
            Return _isDeserializing
        End Get
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' The flag is True only between this callback and OnDeserializedMethod.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are populated, so a deserialized or cloned loan records later edits.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Called when the state moves to Deleted; there are no navigation collections to clear.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub
#End Region

End Class
End Namespace
