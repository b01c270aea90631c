Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

' The table-lookup layer a generated lookup getter reads through (TuitionApplicantViewModel.47.2
' TransferedFrom_TuitionApplicantLK): a select of a lookup view's row by its ID, run by the
' view model's context through 039's proxies, its rows, and the cache the rows of one table share.

''' <summary>
''' The operands a select's criteria compare with.
''' </summary>
Public Enum OperandConstants
    [Equals]
End Enum

''' <summary>
''' One criterion of a select: the column, the operand and the value.
''' </summary>
Public Class SelectCriteria
    Public Property Column As String
    Public Property Operand As OperandConstants
    Public Property Value As Object
End Class

''' <summary>
''' A select of a lookup view: its name, the columns the caller reads and the criteria the rows
''' meet.
''' </summary>
Public Class SelectStatement
    Public ReadOnly Property TableName As String
    Public ReadOnly Property Distinct As Boolean
    Public ReadOnly Property OrderBy As String
    Public ReadOnly Property Columns As New List(Of String)
    Public ReadOnly Property Criteria As New List(Of SelectCriteria)

    Public Sub New(TableName As String, Distinct As Boolean, OrderBy As String)
        Me.TableName = TableName
        Me.Distinct = Distinct
        Me.OrderBy = OrderBy
    End Sub

    Public Sub AddSingleCriteria(Column As String, Operand As OperandConstants, Value As Object)
        Criteria.Add(New SelectCriteria With {.Column = Column, .Operand = Operand, .Value = Value})
    End Sub

    Public Sub AddColumn(Column As String)
        Columns.Add(Column)
    End Sub
End Class

''' <summary>
''' The rows a lookup select reads.
''' </summary>
Public Class TablesLK
    ''' <summary>
    ''' One row of a lookup view: the lookup model the proxy read for it.
    ''' </summary>
    Public Class DataRow
        Public Property Model As ILKRowBaseModel
    End Class
End Class

''' <summary>
''' The lookup view models of one table's rows, kept by ID so that rows that look up the same
''' record share one instance and one read.
''' </summary>
Public Class TablesLKCacheCollection
    Private ReadOnly Items As New Dictionary(Of Guid, LKBaseViewModel)

    ''' <summary>The cached lookup of that ID, or Nothing.</summary>
    Public Function GetCache(ID As Guid?) As LKBaseViewModel
        If ID Is Nothing Then Return Nothing
        SyncLock Items
            Dim Item As LKBaseViewModel = Nothing
            Items.TryGetValue(ID.Value, Item)
            Return Item
        End SyncLock
    End Function

    Public Sub AddCache(Item As LKBaseViewModel)
        SyncLock Items
            Items(Item.ID) = Item
        End SyncLock
    End Sub
End Class

''' <summary>
''' The data context a view model runs its lookup selects in: each lookup view's row is read by
''' its ID through that view's proxy (master or local database as the view model uses).
''' </summary>
Public Class TortenixContext
    Private ReadOnly UseMaster As Boolean

    Public Sub New(UseMaster As Boolean)
        Me.UseMaster = UseMaster
    End Sub

    ''' <summary>
    ''' The rows of the select's view that meet its ID criterion; Nothing when the read fails or
    ''' the view is not one this context reads.
    ''' </summary>
    Public Async Function RunSelectStatementReturnTableAsync(Statement As SelectStatement) As Task(Of Tortenix.Core.DataProxy.Table)
        Dim IDCriteria = Statement.Criteria.FirstOrDefault(Function(x) x.Column = "ID" AndAlso x.Operand = OperandConstants.Equals AndAlso x.Value IsNot Nothing)
        If IDCriteria Is Nothing Then Return Nothing
        Dim ID As Guid = CType(IDCriteria.Value, Guid)

        Dim Model As ILKRowBaseModel
        Select Case Statement.TableName
            Case "vwTuitionApplicant"
                Dim Reply = Await New TuitionApplicantProxy(UseMaster, False).TuitionApplicantLookupItemAsync(ID)
                If Not Reply.Success Then Return Nothing
                Model = Reply.Model
            Case Else
                Return Nothing
        End Select

        Dim Result As New Tortenix.Core.DataProxy.Table
        If Model IsNot Nothing Then Result.Rows.Add(New TablesLK.DataRow With {.Model = Model})
        Return Result
    End Function
End Class

Namespace Global.Tortenix.Core.DataProxy
    ''' <summary>
    ''' The rows a select returned.
    ''' </summary>
    Public Class Table
        Public ReadOnly Property Rows As New List(Of Object)

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property
    End Class
End Namespace
