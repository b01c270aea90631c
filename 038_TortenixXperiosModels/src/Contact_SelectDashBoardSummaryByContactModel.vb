' Holds one contact's dashboard summary as a flat set of properties: a contact key, direct-debit
' details and seven typed lists of related records. Each property is a plain get/set over its own
' private field with no checks or conversion, so values are read back exactly as stored. The
' DataMember attributes, from the System.Runtime.Serialization import, mark every property for
' data-contract serialization. No member reads another, so properties can be set in any order.
Imports System.Runtime.Serialization


''' <summary>
''' Dashboard summary for one contact: direct-debit fields plus seven lists of related records. Each
''' list is created empty per instance, so a contact with no related rows yields empty lists rather
''' than Nothing, and no two summaries share a list.
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContactModel
    Inherits Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Field initializers, including the seven new lists, run before this empty body.
    ''' </summary>
    Public Sub New()


    End Sub

#Region "Public Properties"
    ''' <summary>
    ''' Nullable and defaulting to Nothing, so a summary not yet tied to a contact is distinct from
    ''' one holding Guid.Empty.
    ''' </summary>
    Private _ContactID As Guid? = Nothing
    <DataMember>
    Public Property ContactID() As Guid?
        Get
            Return _ContactID
        End Get
        Set(ByVal value As Guid?)
            ' No check is made against Guid.Empty or against the lists' contents; the key and the
            ' related lists are set independently of each other.
            _ContactID = value
        End Set
    End Property


    ''' <summary>
    ''' Whole numbers only. A value with a fractional part cannot be held here unchanged.
    ''' </summary>
    Private _DDAmount As Integer = Nothing
    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, so an unset amount reads as 0, the same as a stored
    ''' zero; unlike DDStartDate, nothing here tells the two apart.
    ''' </summary>
    <DataMember>
    Public Property DDAmount() As Integer
        Get
            Return _DDAmount
        End Get
        Set(ByVal value As Integer)
            _DDAmount = value
        End Set
    End Property


    ''' <summary>
    ''' Sort code and account number are strings, not numbers, so leading zeros are kept as given.
    ''' </summary>
    Private _DDSortCode As String = ""
    ''' <summary>
    ''' Defaults to an empty string rather than Nothing, so string methods can be called on a fresh
    ''' instance; the setter still accepts Nothing, after which that no longer holds.
    ''' </summary>
    <DataMember>
    Public Property DDSortCode() As String
        Get
            Return _DDSortCode
        End Get
        Set(ByVal value As String)
            _DDSortCode = value
        End Set
    End Property


    ''' <summary>
    ''' Same pattern as DDSortCode: empty by default and stored exactly as passed, with no length or
    ''' format check.
    ''' </summary>
    Private _DDAccountNo As String = ""
    <DataMember>
    Public Property DDAccountNo() As String
        Get
            Return _DDAccountNo
        End Get
        Set(ByVal value As String)
            _DDAccountNo = value
        End Set
    End Property


    ''' <summary>
    ''' No trimming or validation; whatever text the caller sets, including Nothing, is returned
    ''' unchanged.
    ''' </summary>
    Private _DDAccountName As String = ""
    <DataMember>
    Public Property DDAccountName() As String
        Get
            Return _DDAccountName
        End Get
        Set(ByVal value As String)
            _DDAccountName = value
        End Set
    End Property


    ''' <summary>
    ''' Nullable, so a missing start date stays Nothing instead of turning into 0.
    ''' </summary>
    Private _DDStartDate As Integer? = Nothing
    ''' <summary>
    ''' Holds an Integer, not a Date, so the getter does no date conversion; a stored 0 is kept as 0
    ''' and stays distinct from Nothing.
    ''' </summary>
    <DataMember>
    Public Property DDStartDate() As Integer?
        Get
            Return _DDStartDate
        End Get
        Set(ByVal value As Integer?)
            _DDStartDate = value
        End Set
    End Property


    ''' <summary>
    ''' The list setters store whatever they are given, including Nothing. Code reading these lists
    ''' cannot count on the empty default once a caller has replaced one.
    ''' </summary>
    Private _Contact_SelectDashBoardSummaryByContact_SLAModelList As List(Of Contact_SelectDashBoardSummaryByContact_SLAModel) = New List(Of Contact_SelectDashBoardSummaryByContact_SLAModel)()
    <DataMember>
    Public Property Contact_SelectDashBoardSummaryByContact_SLAModelList() As List(Of Contact_SelectDashBoardSummaryByContact_SLAModel)
        Get
            ' Returns the stored list itself, not a copy, so items added or removed through this
            ' getter change this summary directly.
            Return _Contact_SelectDashBoardSummaryByContact_SLAModelList
        End Get
        Set(ByVal value As List(Of Contact_SelectDashBoardSummaryByContact_SLAModel))
            ' Stores the caller's reference, so afterwards the caller and this summary share one
            ' list and changes made through either are seen by both.
            _Contact_SelectDashBoardSummaryByContact_SLAModelList = value
        End Set
    End Property


    ''' <summary>
    ''' Follows the same pattern as the SLA list: one new empty list per instance, a getter that
    ''' hands out the live list, and a setter that replaces it by reference.
    ''' </summary>
    Private _Contact_SelectDashBoardSummaryByContact_ActionTypeModelList As List(Of Contact_SelectDashBoardSummaryByContact_ActionTypeModel) = New List(Of Contact_SelectDashBoardSummaryByContact_ActionTypeModel)()
    <DataMember>
    Public Property Contact_SelectDashBoardSummaryByContact_ActionTypeModelList() As List(Of Contact_SelectDashBoardSummaryByContact_ActionTypeModel)
        Get
            Return _Contact_SelectDashBoardSummaryByContact_ActionTypeModelList
        End Get
        Set(ByVal value As List(Of Contact_SelectDashBoardSummaryByContact_ActionTypeModel))
            _Contact_SelectDashBoardSummaryByContact_ActionTypeModelList = value
        End Set
    End Property


    ''' <summary>
    ''' Rows keep the order in which they are added; List(Of T) neither sorts nor removes
    ''' duplicates, so any ordering comes from whoever fills it.
    ''' </summary>
    Private _Contact_SelectDashBoardSummaryByContact_RowNumberModelList As List(Of Contact_SelectDashBoardSummaryByContact_RowNumberModel) = New List(Of Contact_SelectDashBoardSummaryByContact_RowNumberModel)()
    <DataMember>
    Public Property Contact_SelectDashBoardSummaryByContact_RowNumberModelList() As List(Of Contact_SelectDashBoardSummaryByContact_RowNumberModel)
        Get
            Return _Contact_SelectDashBoardSummaryByContact_RowNumberModelList
        End Get
        Set(ByVal value As List(Of Contact_SelectDashBoardSummaryByContact_RowNumberModel))
            _Contact_SelectDashBoardSummaryByContact_RowNumberModelList = value
        End Set
    End Property


    ''' <summary>
    ''' Two summaries never start out sharing this list, but assigning one summary's list to another
    ''' makes them share it from then on.
    ''' </summary>
    Private _Contact_SelectDashBoardSummaryByContact_ActivityIDModelList As List(Of Contact_SelectDashBoardSummaryByContact_ActivityIDModel) = New List(Of Contact_SelectDashBoardSummaryByContact_ActivityIDModel)()
    <DataMember>
    Public Property Contact_SelectDashBoardSummaryByContact_ActivityIDModelList() As List(Of Contact_SelectDashBoardSummaryByContact_ActivityIDModel)
        Get
            Return _Contact_SelectDashBoardSummaryByContact_ActivityIDModelList
        End Get
        Set(ByVal value As List(Of Contact_SelectDashBoardSummaryByContact_ActivityIDModel))
            _Contact_SelectDashBoardSummaryByContact_ActivityIDModelList = value
        End Set
    End Property


    ''' <summary>
    ''' Calling Add on this property works on a fresh instance, because the initializer has already
    ''' created the list.
    ''' </summary>
    Private _Contact_SelectDashBoardSummaryByContact_AssociationContactModelList As List(Of Contact_SelectDashBoardSummaryByContact_AssociationContactModel) = New List(Of Contact_SelectDashBoardSummaryByContact_AssociationContactModel)()
    <DataMember>
    Public Property Contact_SelectDashBoardSummaryByContact_AssociationContactModelList() As List(Of Contact_SelectDashBoardSummaryByContact_AssociationContactModel)
        Get
            Return _Contact_SelectDashBoardSummaryByContact_AssociationContactModelList
        End Get
        Set(ByVal value As List(Of Contact_SelectDashBoardSummaryByContact_AssociationContactModel))
            _Contact_SelectDashBoardSummaryByContact_AssociationContactModelList = value
        End Set
    End Property


    ''' <summary>
    ''' As with the other lists, the setter does not copy, so a caller that later clears its own
    ''' list also empties this one.
    ''' </summary>
    Private _Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModelList As List(Of Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel) = New List(Of Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel)()
    <DataMember>
    Public Property Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModelList() As List(Of Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel)
        Get
            Return _Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModelList
        End Get
        Set(ByVal value As List(Of Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModel))
            _Contact_SelectDashBoardSummaryByContact_ActivityGroupDscModelList = value
        End Set
    End Property


    ''' <summary>
    ''' The last of the seven lists; like the others it starts empty per instance and, once set,
    ''' reflects the caller's list exactly.
    ''' </summary>
    Private _Contact_SelectDashBoardSummaryByContact_DebtorModelList As List(Of Contact_SelectDashBoardSummaryByContact_DebtorModel) = New List(Of Contact_SelectDashBoardSummaryByContact_DebtorModel)()
    <DataMember>
    Public Property Contact_SelectDashBoardSummaryByContact_DebtorModelList() As List(Of Contact_SelectDashBoardSummaryByContact_DebtorModel)
        Get
            Return _Contact_SelectDashBoardSummaryByContact_DebtorModelList
        End Get
        Set(ByVal value As List(Of Contact_SelectDashBoardSummaryByContact_DebtorModel))
            _Contact_SelectDashBoardSummaryByContact_DebtorModelList = value
        End Set
    End Property


#End Region


End Class
