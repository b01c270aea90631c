' Adapts the invoice-set entity to the record-card contract. The constructor fills in starting
' values for a new record, and the card members expose the key and short description and map
' archive and delete calls onto the entity. Generic child entities are routed into the matching
' typed collection by their exact runtime type. Clone makes a deep copy through a serializer round
' trip.
Namespace Models

Partial Public Class tblInvoiceSet
    Implements IRecordCard

    ''' <summary>
    ''' Each value is assigned through its property setter, so it goes through the same change
    ''' checks and PropertyChanged notification as a later edit; CreatedDate takes local time.
    ''' </summary>
    Public Sub New()
        Me.InvoiceSetId = Guid.NewGuid
        Me.InvoiceSetShortDsc = ""
        Me.InvoiceSetDsc = ""
        Me.CreatedDate = DateTime.Now
    End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return InvoiceSetShortDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.InvoiceSetId
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "InvoiceSetID"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so it returns the same Guid as InvoiceSetId and
    ''' RecordCardID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return Me._invoiceSetId
    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Invoice Set"
    End Function

    ''' <summary>
    ''' Names the editable primitive properties and leaves out the key InvoiceSetId; each string
    ''' must match a property name exactly.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim List As New Generic.List(Of String)

        List.Add("InvoiceSetShortDsc")
        List.Add("InvoiceSetDsc")
        List.Add("Archive")
        List.Add("CreatedDate")
        List.Add("Position")

        Return List
    End Function

    ''' <summary>
    ''' ForeignKeyPropertyName must not be Nothing, because ToLower is called on it; for any name,
    ''' the result is Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        Dim LowercasePropertyName As String = ForeignKeyPropertyName.ToLower
        Dim ParentEntityType As Type = Nothing


        Return ParentEntityType
    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Dim PluralName As String = ""

        Return PluralName
    End Function

    ''' <summary>
    ''' Select Case compares Type values for equality, so only these six exact types match; a
    ''' subclass or any other type changes nothing and returns False, and a Nothing entity throws on
    ''' GetType. Each Add fires that collection's fixup handler, which points the child back at this
    ''' set.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        Dim Converted As Boolean = False
        Select Case Entity.GetType
            Case GetType(tblDLCreditSubmission)
                Me.tblDLCreditSubmissions.Add(DirectCast(Entity, tblDLCreditSubmission))
                Converted = True
            Case GetType(tblDLInvoice)
                Me.tblDLInvoices.Add(DirectCast(Entity, tblDLInvoice))
                Converted = True
            Case GetType(tblJournalLine)
                Me.tblJournalLines.Add(DirectCast(Entity, tblJournalLine))
                Converted = True
            Case GetType(tblPayslipLine)
                Me.tblPayslipLines.Add(DirectCast(Entity, tblPayslipLine))
                Converted = True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Add(DirectCast(Entity, tblResourceApplication))
                Converted = True
            Case GetType(tblDLCredit)
                Me.tblDLCredits.Add(DirectCast(Entity, tblDLCredit))
                Converted = True
        End Select

        Return Converted
    End Function

    ''' <summary>
    ''' True only means the type matched, because the Boolean from Remove is ignored; an entity that
    ''' was not in the collection still gives True.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Dim Converted As Boolean = False
        Select Case Entity.GetType
            Case GetType(tblDLCreditSubmission)
                Me.tblDLCreditSubmissions.Remove(DirectCast(Entity, tblDLCreditSubmission))
                Converted = True
            Case GetType(tblDLInvoice)
                Me.tblDLInvoices.Remove(DirectCast(Entity, tblDLInvoice))
                Converted = True
            Case GetType(tblJournalLine)
                Me.tblJournalLines.Remove(DirectCast(Entity, tblJournalLine))
                Converted = True
            Case GetType(tblPayslipLine)
                Me.tblPayslipLines.Remove(DirectCast(Entity, tblPayslipLine))
                Converted = True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Remove(DirectCast(Entity, tblResourceApplication))
                Converted = True
            Case GetType(tblDLCredit)
                Me.tblDLCredits.Remove(DirectCast(Entity, tblDLCredit))
                Converted = True
        End Select

        Return Converted
    End Function

    ''' <summary>
    ''' The copy carries the child collections, whose types are declared as known types, and
    ''' IsReference keeps shared objects shared inside it. OnDeserializedMethod turns change
    ''' tracking on for the returned copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblInvoiceSet))

        Using MemStream As New System.IO.MemoryStream()
            Serializer.WriteObject(MemStream, Me)
            ' Rewinds the stream so that ReadObject starts at the first byte written.
            MemStream.Position = 0

            Return DirectCast(Serializer.ReadObject(MemStream), tblInvoiceSet)
        End Using
    End Function

End Class

End Namespace
