' Defines an asset record as a self-tracking entity that can be serialized as a data contract,
' shown as a record card (description, ID, archive flag) and watched by data binding. Each scalar
' setter passes the old value to the change tracker, then calls OnPropertyChanged, which marks the
' object Modified unless it is Added or Deleted. The tblVATCode reference and the VATCode key are
' kept in step by FixuptblVATCode, which also keeps the VAT code's tblAssets collection matching.
' While deserializing, the IsDeserializing flag turns that fixup off, and moving the tracker to
' Deleted clears the reference.
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Runtime.CompilerServices
Imports System.IO

Namespace Models
    ''' <summary>
    ''' IsReference lets the serializer write each object once, so the cycle asset to tblVATCode to
    ''' tblAssets and back to the asset can round-trip. KnownType allows tblVATCode instances in the
    ''' graph.
    ''' </summary>
    <Serializable, DataContract(IsReference:=True)> _
    <KnownType(GetType(tblVATCode))> _
    Public Class tblAsset
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"
        Private _asset As Guid
        Private _assetDsc As String
        Private _archive As Boolean
        Private _vATCode As Guid

        ''' <summary>
        ''' Both assignments run through the setters, so the first one lazily creates the change
        ''' tracker and both raise PropertyChanged. AssetDsc starts as an empty string rather than
        ''' Nothing.
        ''' </summary>
        Public Sub New()
            Asset = Guid.NewGuid
            AssetDsc = ""
        End Sub

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return AssetDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Asset
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "Asset"
            End Get
        End Property

        ''' <summary>
        ''' This goes through the Archive property so that the change is recorded and raised like
        ''' any edit.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _asset
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Asset"
        End Function
        ''' <summary>
        ''' The names must match property names exactly. The key Asset and the tblVATCode reference
        ''' are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Result As New List(Of String)
            Result.Add("AssetDsc")
            Result.Add("Archive")
            Result.Add("VATCode")
            Return Result
        End Function

        ''' <summary>
        ''' The match ignores case because of ToLower, so "VATCode" and "vatcode" both give
        ''' tblVATCode. Any other name, Asset included, gives Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType

            Select Case ForeignKeyPropertyName.ToLower

                Case "vatcode"
                    Return GetType(Models.tblVATCode)

            End Select

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblAssets"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim IsEntityAdded As Boolean = False
            Dim TypeOfEntity As Type
            TypeOfEntity = Entity.GetType

            Return IsEntityAdded
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim IsEntityRemoved As Boolean = False
            Dim TypeOfEntity As Type
            TypeOfEntity = Entity.GetType


            Return IsEntityRemoved
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing to memory and reading back. The copy carries the serialized
        ''' ChangeTracker and the related tblVATCode graph, and its OnDeserialized turns tracking
        ''' on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim CloneObject As tblAsset
            Dim d As DataContractSerializer = New DataContractSerializer(GetType(tblAsset))
            Using ms As MemoryStream = New MemoryStream
                d.WriteObject(ms, Me)
                ' The stream has to be rewound after writing, or ReadObject starts at the end and
                ' has nothing to read.
                ms.Position = 0
                CloneObject = CType(d.ReadObject(ms), tblAsset)
            End Using
            Return CloneObject
        End Function

        <DataMember()>
        Public Property Asset As Guid
            Get
                Return _asset
            End Get
            Set(value As Guid)
                ' A tracked object may change its key only while Added. For example, a loaded
                ' record in any other state throws here. Assigning the same Guid does nothing at
                ' all.
                If Not Object.Equals(_asset, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Asset' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _asset = value
                    OnPropertyChanged("Asset")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AssetDsc As String
            Get
                Return _assetDsc
            End Get
            Set(value As String)
                ' Equal values return early, so assigning the same text neither records an
                ' original value nor marks the object Modified.
                If Not Object.Equals(_assetDsc, value) Then
                    ChangeTracker.RecordOriginalValue("AssetDsc", _assetDsc)
                    _assetDsc = value
                    OnPropertyChanged("AssetDsc")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property VATCode As Guid
            Get
                Return _vATCode
            End Get
            Set(value As Guid)
                If Not Object.Equals(_vATCode, value) Then
                    ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                    ' Outside deserialization, a new key that differs from the attached VAT code's
                    ' own key drops the reference. Through the fixup, this also takes the asset
                    ' out of the old VAT code's tblAssets. During deserialization the pair is
                    ' restored as written.
                    If Not IsDeserializing Then
                        If Me.tblVATCode IsNot Nothing AndAlso Me.tblVATCode.VATCode <> value Then
                            Me.tblVATCode = Nothing
                        End If
                    End If
                    _vATCode = value
                    OnPropertyChanged("VATCode")
                End If
            End Set
        End Property
#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblVATCode As tblVATCode
            Get
                Return _tblVATCode
            End Get
            Set(value As tblVATCode)
                ' The new reference is stored before the fixup runs, so the fixup sees both the
                ' old value and Me.tblVATCode as the new one.
                If Not ReferenceEquals(_tblVATCode, value) Then
                    Dim previousValue As tblVATCode = Me._tblVATCode
                    _tblVATCode = value
                    FixuptblVATCode(previousValue)
                    OnNavigationPropertyChanged("tblVATCode")
                End If
            End Set
        End Property
        Private _tblVATCode As tblVATCode
#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Any state other than Added or Deleted becomes Modified. An Added or Deleted object keeps
        ''' its state on edits.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Only the event is raised here. When the reference changes the VATCode key, the state
        ''' change comes from the VATCode setter instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so listeners subscribe through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first access, so reading ChangeTracker never returns
                ' Nothing unless it was set to Nothing.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves from the old tracker to the new one, so a replaced tracker no
                ' longer clears this object's references.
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
        ''' The field is excluded from Serializable-style serialization. The data contract carries
        ''' the tracker through the property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' When the tracker moves to Deleted, the VAT code reference is cleared, and the fixup
            ' then removes this asset from that VAT code's tblAssets.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        Private _isDeserializing As Boolean

        ''' <summary>
        ''' These two callbacks bracket deserialization. The flag stops setters and the fixup from
        ''' changing related collections while members are still being filled.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on after every deserialization, even if the stream held a
            ' tracker with tracking disabled.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblVATCode = Nothing
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' The steps run in a fixed order: detach from the old VAT code's collection, attach to the
        ''' new one, copy its key into VATCode, then record the original reference.
        ''' </summary>
        Private Sub FixuptblVATCode(previousValue As tblVATCode)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblAssets.Contains(Me) Then
                previousValue.tblAssets.Remove(Me)
            End If

            If Me.tblVATCode IsNot Nothing Then
                If Not Me.tblVATCode.tblAssets.Contains(Me) Then
                    Me.tblVATCode.tblAssets.Add(Me)
                End If
                ' Setting the reference to Nothing leaves VATCode at its last value.
                Me.VATCode = Me.tblVATCode.VATCode
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Going back to the recorded original drops the entry instead of recording again.
                ' For example, changing A to B records A, and then B back to A finds A and removes
                ' it.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso (Me.ChangeTracker.OriginalValues("tblVATCode") Is Me.tblVATCode) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblVATCode")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
                End If
                ' A newly attached VAT code whose tracker is off gets StartTracking, so its
                ' changes are followed too.
                If Me.tblVATCode IsNot Nothing AndAlso Not Me.tblVATCode.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblVATCode.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
