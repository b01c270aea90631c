' Holds a pupil's general notes, medical notes and dietary needs as a data-contract entity that
' reports its own edits. Each property setter compares the new value with the stored one and, only
' on a real change, hands the old value to the shared ObjectChangeTracker, stores the new value
' and calls OnPropertyChanged. OnPropertyChanged moves the tracker to Modified and raises
' PropertyChanged. The tracker is created lazily and, when it changes to Deleted, triggers
' ClearNavigationProperties. Clone copies the entity by a DataContractSerializer round trip, and
' the deserialization callbacks switch tracking on once every member has been restored.
Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.IO

Namespace Models
    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer write object identity, so an instance reached
    ''' twice in one graph is written once and restored as a single shared object.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class vwPupilNote
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property PupilID As Guid
            Get
                Return _pupilID
            End Get
            Set(value As Guid)
                ' Object.Equals boxes both Guids and compares them by value, so assigning the
                ' current PupilID again records nothing, leaves the tracker state alone and raises
                ' no event.
                If (Not Object.Equals(_pupilID, value)) Then
                    ' The old value has to be recorded before the field is overwritten; if these
                    ' two lines were swapped, the tracker would receive the new value as the
                    ' original.
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    _pupilID = value
                    ' Raised after the assignment so that a PropertyChanged listener reading
                    ' PupilID already sees the new value.
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property
        Private _pupilID As Guid

        <DataMember()>
        Public Property Notes As String
            Get
                Return _notes
            End Get
            Set(value As String)
                ' For strings Object.Equals compares ordinally and is case-sensitive, so changing
                ' Notes from "abc" to "ABC" counts as an edit, while setting the same text again
                ' is ignored.
                If (Not Object.Equals(_notes, value)) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        Private _notes As String

        <DataMember()>
        Public Property MedicalNotes As String
            Get
                Return _medicalNotes
            End Get
            Set(value As String)
                If (Not Object.Equals(_medicalNotes, value)) Then
                    ChangeTracker.RecordOriginalValue("MedicalNotes", _medicalNotes)
                    _medicalNotes = value
                    OnPropertyChanged("MedicalNotes")
                End If
            End Set
        End Property
        Private _medicalNotes As String

        <DataMember()>
        Public Property DietaryNeeds As String
            Get
                Return _dietaryNeeds
            End Get
            Set(value As String)
                If (Not Object.Equals(_dietaryNeeds, value)) Then
                    ChangeTracker.RecordOriginalValue("DietaryNeeds", _dietaryNeeds)
                    _dietaryNeeds = value
                    OnPropertyChanged("DietaryNeeds")
                End If
            End Set
        End Property
        Private _dietaryNeeds As String


#End Region

#Region "Property Change Notification"

        Protected Overridable Overloads Sub OnPropertyChanged(propertyName As String)
            ' An Added entity stays Added and a Deleted one stays Deleted; only Unchanged or
            ' Modified entities are moved to Modified, so an edit cannot turn a pending insert or
            ' delete into an update.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            ' Raised on every real change, whatever the tracker state was.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises PropertyChanged without touching the tracker state, so a notification sent
        ''' through here never marks the entity Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, so subscribers can attach only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ObjectState"
        ''' <summary>
        ''' Gets or sets the change tracker for this entity. 
        ''' </summary>
        ''' <value>The current ChangeTracker object for Tracking Changes. </value>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Creates the tracker on first access, including on instances built by
                ' DataContractSerializer, which does not run constructors.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()

                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Detaching from the outgoing tracker keeps it from calling back into this entity
                ' and prevents the handler from being attached twice.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' NonSerialized affects only field-based binary serialization; DataContractSerializer
        ''' still writes the tracker through the DataMember property above.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker


        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Reacts only to the move to Deleted; every other state change is ignored.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub


        ''' <summary>
        ''' Empty here, because this entity has no navigation properties; derived classes can
        ''' override it.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()

        End Sub
#End Region

#Region "Complex Types"

#End Region

#Region "Associations"

#End Region

#Region "Methods"

        ''' <summary>
        ''' The entity is keyed by PupilID alone.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return PupilID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""

        End Function

        ''' <summary>
        ''' Returns a new empty list on each call, so a caller can change it without affecting later
        ''' calls.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim oProperties As New List(Of String)

            Return oProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The name is lower-cased before matching; because the Select Case has no arms,
            ' control reaches End Function and Visual Basic returns Nothing for the Type result.
            Dim sPropertyName As String = ForeignKeyPropertyName.ToLower
            Select Case sPropertyName


            End Select
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' With no Case arms, the function ends without assigning a result and returns False,
            ' the Boolean default.
            Select Case Entity.GetType


            End Select
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection


            Select Case Entity.GetType

            End Select
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The serializer is bound to vwPupilNote, so only that type and its data members are
            ' written and read back.
            Dim oDataContractSerializer As New DataContractSerializer(GetType(vwPupilNote))
            Using ms As New MemoryStream
                oDataContractSerializer.WriteObject(ms, Me)
                ' The stream has to be rewound after writing, or ReadObject would start at the end
                ' of the data and fail.
                ms.Position = 0
                ' ReadObject builds a separate instance from the written data members, including
                ' ChangeTracker, and runs the OnDeserializing and OnDeserialized callbacks on it.
                Return CType(oDataContractSerializer.ReadObject(ms), vwPupilNote)
            End Using
        End Function

#End Region


#Region "temp fixes for client"
        ''' <summary>
        ''' temp till server objects can be used.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        Private _isDeserializing As Boolean

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Runs before any data member is assigned on the new instance.
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' temp till server objects can be used.
        ''' </summary>
        ''' <param name="context"></param>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on only after every data member has been restored, so later
            ' edits are the first ones the tracker records.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub
#End Region

    End Class
End Namespace
