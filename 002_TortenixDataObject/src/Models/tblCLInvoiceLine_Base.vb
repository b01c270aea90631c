' Supplies the tracking and serialization plumbing for tblCLInvoiceLine. A lazily created
' ObjectChangeTracker holds state and original values. Property changes move the state to Modified
' unless it is Added or Deleted. A state change to Deleted detaches every navigation property. A
' flag set around deserialization suppresses relationship fixup and foreign-key unlinking while
' members are being read. Tracking is enabled once reading completes. Each Fixup method keeps both
' sides of one relationship consistent and records the previous parent as an original value.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    <Serializable()> _
    <DataContract(IsReference:=True)> _
    Partial Public Class tblCLInvoiceLine

        ''' <summary>
        ''' The tracker is excluded from binary serialization. The data contract still carries it
        ''' through the ChangeTracker property, which is a data member.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
        Private _isDeserializing As Boolean

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are preserved, because an insert or delete must not be downgraded
            ' to an update; any other state, for example Unchanged, becomes Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get

                ' Creates the tracker on first use and subscribes to its state changes. Code can
                ' therefore read ChangeTracker at any time without a null check.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return Me._changeTracker

            End Get
            Set(value As ObjectChangeTracker)

                ' Unsubscribes from the old tracker before switching, so a replaced tracker can no
                ' longer trigger ClearNavigationProperties on this entity.
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If

            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Deleting the line detaches it from every parent. Each Nothing assignment runs a
            ' fixup that removes this line from that parent's tblCLInvoiceLines.
            If (e.NewState = ObjectState.Deleted) Then
                Me.ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' While this is True, the Fixup methods return at once and key setters do not unlink
            ' navigation objects.
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking is switched on only after all members are read, so setting them during
            ' deserialization is not treated as user edits; a Clone comes back with tracking
            ' enabled.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Setting each navigation to Nothing goes through its setter, so each one runs its fixup.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblAccountType = Nothing
            Me.tblCLInvoice = Nothing
            Me.tblDepartment = Nothing
            Me.tblVATCode = Nothing
        End Sub

        Private Sub FixuptblAccountType(previousValue As tblAccountType)
            If (Me.IsDeserializing) Then
                Return
            End If
            ' First takes this line out of the old parent's collection, so it never appears under
            ' two parents at once.
            If (previousValue IsNot Nothing AndAlso previousValue.tblCLInvoiceLines.Contains(Me)) Then
                previousValue.tblCLInvoiceLines.Remove(Me)
            End If
            If (Me.tblAccountType IsNot Nothing) Then
                If (Not Me.tblAccountType.tblCLInvoiceLines.Contains(Me)) Then
                    Me.tblAccountType.tblCLInvoiceLines.Add(Me)
                End If
                ' Copies the parent's key into the foreign key. Because the values now match, the
                ' AccountType setter keeps the navigation it was just given.
                Me.AccountType = Me.tblAccountType.AccountType
            End If
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                ' If the new parent is the one recorded as original, the change has been undone,
                ' so the entry is removed. For example, A to B records A, and then B back to A
                ' finds A and removes it.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblAccountType") AndAlso (Me.ChangeTracker.OriginalValues("tblAccountType") Is Me.tblAccountType)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblAccountType")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblAccountType", previousValue)
                End If
                ' Starts tracking on a newly attached parent, so edits made to it through this
                ' line are tracked too.
                If (Me.tblAccountType IsNot Nothing AndAlso Not Me.tblAccountType.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblAccountType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblAccountType, for the invoice and TransID.
        ''' </summary>
        Private Sub FixuptblCLInvoice(previousValue As tblCLInvoice)
            If (Me.IsDeserializing) Then
                Return
            End If
            If (previousValue IsNot Nothing AndAlso previousValue.tblCLInvoiceLines.Contains(Me)) Then
                previousValue.tblCLInvoiceLines.Remove(Me)
            End If
            If (Me.tblCLInvoice IsNot Nothing) Then
                If (Not Me.tblCLInvoice.tblCLInvoiceLines.Contains(Me)) Then
                    Me.tblCLInvoice.tblCLInvoiceLines.Add(Me)
                End If
                Me.TransID = Me.tblCLInvoice.TransID
            End If
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblCLInvoice") AndAlso (Me.ChangeTracker.OriginalValues("tblCLInvoice") Is Me.tblCLInvoice)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblCLInvoice")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblCLInvoice", previousValue)
                End If
                If (Me.tblCLInvoice IsNot Nothing AndAlso Not Me.tblCLInvoice.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblCLInvoice.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblAccountType, for the department and Department.
        ''' </summary>
        Private Sub FixuptblDepartment(previousValue As tblDepartment)
            If (Me.IsDeserializing) Then
                Return
            End If
            If (previousValue IsNot Nothing AndAlso previousValue.tblCLInvoiceLines.Contains(Me)) Then
                previousValue.tblCLInvoiceLines.Remove(Me)
            End If
            If (Me.tblDepartment IsNot Nothing) Then
                If (Not Me.tblDepartment.tblCLInvoiceLines.Contains(Me)) Then
                    Me.tblDepartment.tblCLInvoiceLines.Add(Me)
                End If
                Me.Department = Me.tblDepartment.Department
            End If
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso (Me.ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                If (Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDepartment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblAccountType, for the VAT code and VATCode.
        ''' </summary>
        Private Sub FixuptblVATCode(previousValue As tblVATCode)
            If (Me.IsDeserializing) Then
                Return
            End If
            If (previousValue IsNot Nothing AndAlso previousValue.tblCLInvoiceLines.Contains(Me)) Then
                previousValue.tblCLInvoiceLines.Remove(Me)
            End If
            If (Me.tblVATCode IsNot Nothing) Then
                If (Not Me.tblVATCode.tblCLInvoiceLines.Contains(Me)) Then
                    Me.tblVATCode.tblCLInvoiceLines.Add(Me)
                End If
                ' Only the key is copied from the VAT code object; VATRate is left unchanged.
                Me.VATCode = Me.tblVATCode.VATCode
            End If
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso (Me.ChangeTracker.OriginalValues("tblVATCode") Is Me.tblVATCode)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblVATCode")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
                End If
                If (Me.tblVATCode IsNot Nothing AndAlso Not Me.tblVATCode.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblVATCode.StartTracking()
                End If
            End If
        End Sub

    End Class

End Namespace
