' Represents one invoice line as a self-tracking entity whose state can be serialized with data
' contracts. Each scalar setter ignores an unchanged value. Otherwise it records the old value in
' the change tracker, stores the new one and raises a change notification. The foreign-key setters
' for TransID, AccountType, VATCode and Department also drop a linked parent object whose key no
' longer matches. The four navigation setters hand off to the Fixup methods, which keep the
' parent's tblCLInvoiceLines collection and the matching key field in step. InvoiceLine is the
' entity key, and it can only be changed before tracking starts or while the object is Added.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

    <KnownType(GetType(tblAccountType))> _
    <KnownType(GetType(tblCLInvoice))> _
    <KnownType(GetType(tblDepartment))> _
    <KnownType(GetType(tblVATCode))> _
    Partial Public Class tblCLInvoiceLine
        Inherits Object
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Only the InvoiceLine assignment has any effect. Every other value here equals the
        ''' field's default (0, Guid.Empty, Nothing for Date), so each setter's equality check skips
        ''' it, and nothing is recorded or raised for those properties.
        ''' </summary>
        Public Sub New()
            Me.InvoiceLine = Guid.NewGuid()
            Me.GoodsValue = CType(0, Decimal)
            Me.AccountType = CType(0, Short)
            Me.AccountNo = Guid.Empty
            Me.VATCode = Guid.Empty
            Me.VATRate = CType(0, Single)
            Me.VATValue = CType(0, Decimal)
            Me.Department = Guid.Empty
            Me.TransDate = Nothing
        End Sub

        ''' <summary>
        ''' The identity used by the tracking interface is the same Guid as the InvoiceLine
        ''' property.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._invoiceLine
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "CL Invoice Line"
        End Function

        ''' <summary>
        ''' Lists the eleven scalar columns meant for binding. The InvoiceLine key and the four
        ''' navigation properties are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim aReturn As New List(Of String)
            aReturn.Add("TransID")
            aReturn.Add("TransLineNo")
            aReturn.Add("GoodsValue")
            aReturn.Add("TransDate")
            aReturn.Add("AccountType")
            aReturn.Add("AccountNo")
            aReturn.Add("VATCode")
            aReturn.Add("VATRate")
            aReturn.Add("VATValue")
            aReturn.Add("Narrative")
            aReturn.Add("Department")
            Return aReturn
        End Function

        ''' <summary>
        ''' Matching ignores case because the name is lowered first, so "TransID" and "transid" both
        ''' give tblCLInvoice. AccountNo and any other unlisted name fall through to Nothing. A
        ''' Nothing argument throws on ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "accounttype"
                    Return GetType(tblAccountType)
                Case "transid"
                    Return GetType(tblCLInvoice)
                Case "department"
                    Return GetType(tblDepartment)
                Case "vatcode"
                    Return GetType(tblVATCode)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCLInvoiceLines"
        End Function

        ''' <summary>
        ''' Reports False for every entity, because this type holds no collection of other entities
        ''' to add to.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Reports False for every entity, for the same reason as AddEntityToCollection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing the object to memory and reading it back. Navigation
        ''' properties are data members, so linked parent objects are copied with it. The KnownType
        ''' attributes let the serializer handle their types. IsReference on the contract keeps
        ''' shared references shared inside the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim cloner As DataContractSerializer = New DataContractSerializer(GetType(tblCLInvoiceLine))
            Using ms As MemoryStream = New MemoryStream()
                cloner.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the first byte just written; without
                ' it the read would start at the end and fail.
                ms.Position = 0
                Return CType(cloner.ReadObject(ms), tblCLInvoiceLine)
            End Using
        End Function

        ''' <summary>
        ''' Foreign key to the parent invoice, kept equal to tblCLInvoice.TransID by
        ''' FixuptblCLInvoice.
        ''' </summary>
        <DataMember()> _
        Public Property TransID As Guid
            Get
                Return Me._transID
            End Get
            Set
                If (Not Object.Equals(Me._transID, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("TransID", Me._transID)
                    If (Not IsDeserializing) Then
                        ' If the linked invoice has a different key, the link is cut. Setting it
                        ' to Nothing runs FixuptblCLInvoice, which removes this line from that
                        ' invoice's collection. During deserialization this is skipped so values
                        ' arrive exactly as stored.
                        If (tblCLInvoice IsNot Nothing AndAlso Not Object.Equals(tblCLInvoice.TransID, Value)) Then
                            tblCLInvoice = Nothing
                        End If
                    End If
                    ' The field is assigned after any unlinking. This way FixuptblCLInvoice, which
                    ' does not touch TransID when the new value is Nothing, leaves the incoming
                    ' key in place.
                    Me._transID = Value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _transID As Guid

        <DataMember()> _
        Public Property TransLineNo As Short
            Get
                Return Me._transLineNo
            End Get
            Set
                If (Not Object.Equals(Me._transLineNo, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("TransLineNo", Me._transLineNo)
                    Me._transLineNo = Value
                    OnPropertyChanged("TransLineNo")
                End If
            End Set
        End Property
        Private _transLineNo As Short

        <DataMember()> _
        Public Property GoodsValue As Decimal
            Get
                Return Me._goodsValue
            End Get
            Set
                If (Not Object.Equals(Me._goodsValue, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("GoodsValue", Me._goodsValue)
                    Me._goodsValue = Value
                    OnPropertyChanged("GoodsValue")
                End If
            End Set
        End Property
        Private _goodsValue As Decimal

        ''' <summary>
        ''' A new line's TransDate is the default Date value until set.
        ''' </summary>
        <DataMember()> _
        Public Property TransDate As Date
            Get
                Return Me._transDate
            End Get
            Set
                If (Not Object.Equals(Me._transDate, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("TransDate", Me._transDate)
                    Me._transDate = Value
                    OnPropertyChanged("TransDate")
                End If
            End Set
        End Property
        Private _transDate As Date

        <DataMember()> _
        Public Property AccountType As Short
            Get
                Return Me._accountType
            End Get
            Set
                If (Not Object.Equals(Me._accountType, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("AccountType", Me._accountType)
                    If (Not IsDeserializing) Then
                        ' Same unlinking rule as TransID. For example, changing AccountType to 3
                        ' while the linked tblAccountType has AccountType 2 sets the navigation to
                        ' Nothing before the field takes 3.
                        If (tblAccountType IsNot Nothing AndAlso Not Object.Equals(tblAccountType.AccountType, Value)) Then
                            tblAccountType = Nothing
                        End If
                    End If
                    Me._accountType = Value
                    OnPropertyChanged("AccountType")
                End If
            End Set
        End Property
        Private _accountType As Short

        <DataMember()> _
        Public Property AccountNo As Guid
            Get
                Return Me._accountNo
            End Get
            Set
                ' AccountNo has no navigation property, so unlike the other keys it never unlinks
                ' anything.
                If (Not Object.Equals(Me._accountNo, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("AccountNo", Me._accountNo)
                    Me._accountNo = Value
                    OnPropertyChanged("AccountNo")
                End If
            End Set
        End Property
        Private _accountNo As Guid

        <DataMember()> _
        Public Property VATCode As Guid
            Get
                Return Me._vATCode
            End Get
            Set
                If (Not Object.Equals(Me._vATCode, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("VATCode", Me._vATCode)
                    If (Not IsDeserializing) Then
                        ' Drops the linked VAT code object when its key differs from the new
                        ' value, as for TransID.
                        If (tblVATCode IsNot Nothing AndAlso Not Object.Equals(tblVATCode.VATCode, Value)) Then
                            tblVATCode = Nothing
                        End If
                    End If
                    Me._vATCode = Value
                    OnPropertyChanged("VATCode")
                End If
            End Set
        End Property
        Private _vATCode As Guid

        <DataMember()> _
        Public Property VATRate As Single
            Get
                Return Me._vATRate
            End Get
            Set
                ' VATRate and VATValue are stored separately. Nothing here recomputes one from the
                ' other or from GoodsValue.
                If (Not Object.Equals(Me._vATRate, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("VATRate", Me._vATRate)
                    Me._vATRate = Value
                    OnPropertyChanged("VATRate")
                End If
            End Set
        End Property
        Private _vATRate As Single

        <DataMember()> _
        Public Property VATValue As Decimal
            Get
                Return Me._vATValue
            End Get
            Set
                If (Not Object.Equals(Me._vATValue, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("VATValue", Me._vATValue)
                    Me._vATValue = Value
                    OnPropertyChanged("VATValue")
                End If
            End Set
        End Property
        Private _vATValue As Decimal

        <DataMember()> _
        Public Property Narrative As String
            Get
                Return Me._narrative
            End Get
            Set
                If (Not Object.Equals(Me._narrative, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Narrative", Me._narrative)
                    Me._narrative = Value
                    OnPropertyChanged("Narrative")
                End If
            End Set
        End Property
        Private _narrative As String

        <DataMember()> _
        Public Property Department As Guid
            Get
                Return Me._department
            End Get
            Set
                If (Not Object.Equals(Me._department, Value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Department", Me._department)
                    If (Not IsDeserializing) Then
                        ' Drops the linked department when its key differs from the new value, as
                        ' for TransID.
                        If (tblDepartment IsNot Nothing AndAlso Not Object.Equals(tblDepartment.Department, Value)) Then
                            tblDepartment = Nothing
                        End If
                    End If
                    Me._department = Value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Private _department As Guid

        ''' <summary>
        ''' Entity key, assigned a fresh Guid by the constructor.
        ''' </summary>
        <DataMember()> _
        Public Property InvoiceLine As Guid
            Get
                Return Me._invoiceLine
            End Get
            Set
                If (Not Object.Equals(Me._invoiceLine, Value)) Then
                    ' A key change is refused only when tracking is on and the state is not Added.
                    ' For example, a tracked entity in the Modified state throws, while one that
                    ' was just created and not yet tracked is allowed. No original value is
                    ' recorded for the key.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'InvoiceLine' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._invoiceLine = Value
                    OnPropertyChanged("InvoiceLine")
                End If
            End Set
        End Property
        Private _invoiceLine As Guid

        ''' <summary>
        ''' Navigation to the account type; its setter keeps AccountType in step through
        ''' FixuptblAccountType.
        ''' </summary>
        <DataMember()> _
        Public Property tblAccountType As tblAccountType
            Get
                Return Me._tblAccountType
            End Get
            Set
                ' Uses reference identity rather than Equals, so only a different object instance
                ' triggers fixup.
                If (Not ReferenceEquals(Me._tblAccountType, Value)) Then
                    Dim previousValue = Me._tblAccountType
                    ' The new object is stored before fixup runs, because the fixup reads
                    ' Me.tblAccountType as the new side and receives the old one as previousValue.
                    Me._tblAccountType = Value
                    FixuptblAccountType(previousValue)
                    ' Navigation changes raise a notification without marking the entity Modified;
                    ' the fixup records them in OriginalValues instead.
                    OnNavigationPropertyChanged("tblAccountType")
                End If
            End Set
        End Property
        Private _tblAccountType As tblAccountType

        ''' <summary>
        ''' Navigation to the parent invoice; its setter keeps TransID in step through
        ''' FixuptblCLInvoice.
        ''' </summary>
        <DataMember()> _
        Public Property tblCLInvoice As tblCLInvoice
            Get
                Return Me._tblCLInvoice
            End Get
            Set
                If (Not ReferenceEquals(Me._tblCLInvoice, Value)) Then
                    Dim previousValue = Me._tblCLInvoice
                    Me._tblCLInvoice = Value
                    FixuptblCLInvoice(previousValue)
                    OnNavigationPropertyChanged("tblCLInvoice")
                End If
            End Set
        End Property
        Private _tblCLInvoice As tblCLInvoice

        ''' <summary>
        ''' Navigation to the department; its setter keeps Department in step through
        ''' FixuptblDepartment.
        ''' </summary>
        <DataMember()> _
        Public Property tblDepartment As tblDepartment
            Get
                Return Me._tblDepartment
            End Get
            Set
                If (Not ReferenceEquals(Me._tblDepartment, Value)) Then
                    Dim previousValue = Me._tblDepartment
                    Me._tblDepartment = Value
                    FixuptblDepartment(previousValue)
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property
        Private _tblDepartment As tblDepartment

        ''' <summary>
        ''' Navigation to the VAT code; its setter keeps VATCode in step through FixuptblVATCode.
        ''' </summary>
        <DataMember()> _
        Public Property tblVATCode As tblVATCode
            Get
                Return Me._tblVATCode
            End Get
            Set
                If (Not ReferenceEquals(Me._tblVATCode, Value)) Then
                    Dim previousValue = Me._tblVATCode
                    Me._tblVATCode = Value
                    FixuptblVATCode(previousValue)
                    OnNavigationPropertyChanged("tblVATCode")
                End If
            End Set
        End Property
        Private _tblVATCode As tblVATCode

    End Class

End Namespace
