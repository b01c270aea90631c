''' <summary>
''' Holds one row of data for absentee notifications as a flat set of private fields, each exposed
''' through a plain get/set property marked with DataMember for data-contract serialization. No
''' property validates, converts or links values. Whatever is set is returned unchanged, and each
''' field keeps its initializer until assigned. Name and text fields start as empty strings and the
''' ID fields as Guid.Empty, while the nullable fields start as Nothing. A reader can therefore tell
''' an unset nullable value from zero or False, but cannot tell an unset name or ID from a genuinely
''' empty one.
''' </summary>
Public Class Debtor_SendAbsenteeNotificationsModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Nullable 64-bit, so a row number can be absent; it is Nothing until set, unlike sessionNO
    ''' below, which starts at zero.
    ''' </summary>
    Private _RowNumber As Int64? = Nothing
    Private _sessionNO As Integer = 0
    Private _Owner As Guid = Guid.Empty
    ''' <summary>
    ''' Byte holds only 0 through 255, so any threshold stored here must fit that range; it starts
    ''' at 0.
    ''' </summary>
    Private _TriggerThreshold As Byte = 0
    ''' <summary>
    ''' IsChain, ChainCount, IsBreak and NewLinkType are all nullable and start as Nothing, so the
    ''' flags keep three states (True, False and unset) instead of two.
    ''' </summary>
    Private _IsChain As Boolean? = Nothing
    Private _ChainCount As Integer? = Nothing
    Private _IsBreak As Boolean? = Nothing
    Private _NewLinkType As Integer? = Nothing
    ''' <summary>
    ''' Name, venue and description strings start empty rather than Nothing, so they can be
    ''' concatenated or measured without a null check. This holds only until someone assigns Nothing
    ''' through a setter, which accepts it.
    ''' </summary>
    Private _DebtorFirstName As String = ""
    Private _DebtorLastName As String = ""
    Private _PupilFirstName As String = ""
    Private _PupilLastName As String = ""
    Private _VenueName As String = ""
    Private _ActivityPlanDsc As String = ""
    ''' <summary>
    ''' DiaryID and ContactID use Guid.Empty as their unset value, whereas LinkID further down is
    ''' nullable and starts as Nothing.
    ''' </summary>
    Private _DiaryID As Guid = Guid.Empty
    Private _Email As String = ""
    Private _ContactID As Guid = Guid.Empty
    Private _LinkID As Guid? = Nothing
    Private _LinkType As Integer? = Nothing
    ''' <summary>
    ''' Plain Boolean, so an unassigned row reads as no reason provided; there is no separate unset
    ''' state as there is with the nullable flags.
    ''' </summary>
    Private _AbsentReasonProvided As Boolean = False

    <Runtime.Serialization.DataMember()> _
    Public Property RowNumber As Int64?
        Get
            Return _RowNumber
        End Get
        Set(value As Int64?)
            _RowNumber = value
        End Set
    End Property

    ''' <summary>
    ''' DataMember without a Name takes the property name, so the serialized member is spelled
    ''' sessionNO exactly; renaming the property changes that name for any consumer.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Property sessionNO As Integer
        Get
            Return _sessionNO
        End Get
        Set(value As Integer)
            _sessionNO = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Owner As Guid
        Get
            Return _Owner
        End Get
        Set(value As Guid)
            _Owner = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TriggerThreshold As Byte
        Get
            Return _TriggerThreshold
        End Get
        Set(value As Byte)
            _TriggerThreshold = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property IsChain As Boolean?
        Get
            Return _IsChain
        End Get
        Set(value As Boolean?)
            _IsChain = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ChainCount As Integer?
        Get
            Return _ChainCount
        End Get
        Set(value As Integer?)
            _ChainCount = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property IsBreak As Boolean?
        Get
            Return _IsBreak
        End Get
        Set(value As Boolean?)
            _IsBreak = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property NewLinkType As Integer?
        Get
            Return _NewLinkType
        End Get
        Set(value As Integer?)
            _NewLinkType = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DebtorFirstName As String
        Get
            Return _DebtorFirstName
        End Get
        Set(value As String)
            _DebtorFirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DebtorLastName As String
        Get
            Return _DebtorLastName
        End Get
        Set(value As String)
            _DebtorLastName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(value As String)
            _PupilLastName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property VenueName As String
        Get
            Return _VenueName
        End Get
        Set(value As String)
            _VenueName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ActivityPlanDsc As String
        Get
            Return _ActivityPlanDsc
        End Get
        Set(value As String)
            _ActivityPlanDsc = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DiaryID As Guid
        Get
            Return _DiaryID
        End Get
        Set(value As Guid)
            _DiaryID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Email As String
        Get
            Return _Email
        End Get
        Set(value As String)
            _Email = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ContactID As Guid
        Get
            Return _ContactID
        End Get
        Set(value As Guid)
            _ContactID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property LinkID As Guid?
        Get
            Return _LinkID
        End Get
        Set(value As Guid?)
            _LinkID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property LinkType As Integer?
        Get
            Return _LinkType
        End Get
        Set(value As Integer?)
            _LinkType = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property AbsentReasonProvided As Boolean
        Get
            Return _AbsentReasonProvided
        End Get
        Set(value As Boolean)
            _AbsentReasonProvided = value
        End Set
    End Property

    ''' <summary>
    ''' Declared apart from the other fields but behaves the same: it starts False and changes only
    ''' through the Present setter.
    ''' </summary>
    Private _Present As Boolean = False

    <Runtime.Serialization.DataMember()> _
    Public Property Present As Boolean
        Get
            Return _Present
        End Get
        Set(value As Boolean)
            _Present = value
        End Set
    End Property

End Class
