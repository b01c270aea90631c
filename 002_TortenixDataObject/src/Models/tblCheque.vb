' Declares the cheque's data-contract and serialization settings and its default field values. It
' also implements the IObjectWithChangeTracker members that describe the entity to the data layer:
' key, record name, bound columns, foreign-key parent types, plural name, child-collection hooks
' and a deep copy. The KnownType attributes list the four parent types so object graphs that
' include them can be serialized.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.System.DataObject.Database

Imports System.Runtime.Serialization

Namespace Models
<KnownType(GetType(tblAccountType))> _
<KnownType(GetType(tblDepartment))> _
<KnownType(GetType(tblVATCode))> _
<KnownType(GetType(tblBank))> _
<Serializable()> _
<DataContract(IsReference:=True)> _
Partial Public Class tblCheque
    
#Region "Constructor"
	
    ''' <summary>
    ''' Each value goes through its property setter, so only assignments that differ from the field
    ''' defaults fire PropertyChanged; for example, AccountType = 0 is a no-op. TransID receives a
    ''' new Guid, giving each new cheque a distinct key, and Narrative starts as "" rather than
    ''' Nothing.
    ''' </summary>
    Sub New()
        TransID = Global.System.Guid.NewGuid()
        AccountType = +0
        AccountNo = Global.System.Guid.Empty
        VATRate = +0
        VATValue = +0
        GoodsValue = +0
        Bank = Global.System.Guid.Empty
        ChequeNo = +0
        Department = Global.System.Guid.Empty
        VATCode = Global.System.Guid.Empty
        Narrative = ""
    End Sub

#End Region

#Region "IDatabaseActiveMethods Interface"
	
    ''' <summary>
    ''' Reads the field directly, bypassing the property getter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Cheque"
    End Function

    ''' <summary>
    ''' Lists the scalar columns other than the key TransID, in the same order as the properties are
    ''' declared.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim retItems As New List(Of String)
        retItems.Add("TransDate")
        retItems.Add("AccountType")
        retItems.Add("AccountNo")
        retItems.Add("VATRate")
        retItems.Add("VATValue")
        retItems.Add("GoodsValue")
        retItems.Add("Bank")
        retItems.Add("ChequeNo")
        retItems.Add("Department")
        retItems.Add("VATCode")
        retItems.Add("Narrative")
        Return retItems
    End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Global.System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matching is case-insensitive through ToLower. For example, "VATCode" becomes "vatcode"
        ' and maps to tblVATCode; any name that is not one of the four foreign keys returns
        ' Nothing.
        Select Case ForeignKeyPropertyName.ToLower
        Case "accounttype"
            Return GetType(tblAccountType)
        Case "department"
            Return GetType(tblDepartment)
        Case "vatcode"
            Return GetType(tblVATCode)
        Case "bank"
            Return GetType(tblBank)
        Case Else
            Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblCheques"
    End Function

    ''' <summary>
    ''' Always returns False, whatever entity is passed.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Global.System.Type = Entity.GetType()
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Global.System.Type = Entity.GetType()
        Return False
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Makes a deep copy by writing this object to an in-memory stream with
        ' DataContractSerializer and reading it back. Position must be reset to 0 before reading,
        ' or ReadObject starts at the end of the written data. OnDeserializedMethod runs on the
        ' copy, so it comes back with tracking enabled.
        Dim dcSerializer As New DataContractSerializer(GetType(tblCheque))
        Using streamStorage As New IO.MemoryStream()
            dcSerializer.WriteObject(streamStorage, Me)
            streamStorage.Position = 0
            Return CType(dcSerializer.ReadObject(streamStorage), tblCheque)
        End Using
    End Function

#End Region

End Class
End Namespace
