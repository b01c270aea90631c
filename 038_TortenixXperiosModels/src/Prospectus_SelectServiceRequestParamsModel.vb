' Holds the parameters of one prospectus service request as a serializable model built on
' ListBaseModel. There is one property per column in the block comment, each marked as a data
' member. The constructor runs the base constructor first and then gives every property a starting
' value, so a new instance can be serialized before any column is copied in. The class only stores
' these values and never checks or derives them.
Imports Tortenix.Xperios.Core

Public Class Prospectus_SelectServiceRequestParamsModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Every property set below must also appear in the column list and carry a DataMember
    ''' attribute, or it will not travel with the serialized model.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' ActivityGroupDsc, ActivityRateChargeBasis and ActivityRateDsc start as Nothing (null),
        ' while ProspectusDsc, Title, DescriptionDetail, PurchaseNotes and MoreInfoURL start as
        ' empty strings, so code reading a new instance must allow for both null and "" among the
        ' string properties.
        Me.ActivityGroupDsc = Nothing
        ' On a Guid? property, Nothing means no value (HasValue is False), not Guid.Empty;
        ' ActivityGroup, ActivityRate1, Prospectus and Activity all start this way.
        Me.ActivityGroup = Nothing
        ' ProspectusItem is a plain Guid and cannot hold Nothing, so Guid.Empty is its unset value
        ' and callers must compare against Guid.Empty to detect it.
        Me.ProspectusItem = Guid.Empty
        ' Both frequency bounds and Frequency start at 0; nothing in this class keeps Frequency
        ' between MinimumFrequencyUnit and MaximumFrequencyUnit or the minimum below the maximum.
        Me.MaximumFrequencyUnit = 0
        Me.MinimumFrequencyUnit = 0
        Me.Frequency = 0
        Me.ActivityRate1 = Nothing
        ' The six term session counts are separate integers starting at 0, and this class does not
        ' tie them to LinkedToTerms.
        Me.Term1Sessions = 0
        Me.Term2Sessions = 0
        Me.Term3Sessions = 0
        Me.Term4Sessions = 0
        Me.Term5Sessions = 0
        Me.Term6Sessions = 0
        Me.StartDateOption = 0
        Me.Prospectus = Nothing
        Me.ProspectusDsc = ""
        Me.Activity = Nothing
        Me.ActivityRateChargeBasis = Nothing
        Me.ActivityRateDsc = Nothing
        ' Both flags start False, which is also the Boolean default, so these two assignments only
        ' make the starting state explicit.
        Me.LinkedToTerms = False
        Me.RequiresQuantity = False
        Me.Title = ""
        Me.DescriptionDetail = ""
        Me.PurchaseNotes = ""
        Me.MoreInfoURL = ""
    End Sub

    'ActivityGroupDsc       nvarchar    [NVarChar] 
    'ActivityGroup          uniqueid    [UniqueIdentifier] 
    'ProspectusItem         uniqueid    [UniqueIdentifier] 
    'MaximumFrequencyUnit   int         [Int] 
    'MinimumFrequencyUnit   int         [Int] 
    'Frequency              int         [Int] 
    'ActivityRate1          uniqueid    [UniqueIdentifier] 
    'Term1Sessions          int         [Int] 
    'Term2Sessions          int         [Int] 
    'Term3Sessions          int         [Int] 
    'Term4Sessions          int         [Int] 
    'Term5Sessions          int         [Int] 
    'Term6Sessions          int         [Int] 
    'StartDateOption        int         [Int] 
    'Prospectus             uniqueid    [UniqueIdentifier] 
    'ProspectusDsc          nvarchar    [NVarChar] 
    'Activity               uniqueid    [UniqueIdentifier] 
    'ActivityRateChargeBasis nvarchar   [NVarChar] 
    'ActivityRateDsc        nvarchar    [NVarChar] 
    'LinkedToTerms          bit         [Bit] 
    'RequiresQuantity       bit         [Bit] 
    'Title                  nvarchar    [NVarChar] 
    'DescriptionDetail      nvarchar    [NVarChar] 
    'PurchaseNotes          nvarchar    [NVarChar] 
    'MoreInfoURL            nvarchar    [NVarChar] 
    '
    <Runtime.Serialization.DataMember()> _
    Public Property ActivityGroupDsc() As String

    <Runtime.Serialization.DataMember()> _
    Public Property ActivityGroup() As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property ProspectusItem() As Guid

    <Runtime.Serialization.DataMember()> _
    Public Property MaximumFrequencyUnit() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property MinimumFrequencyUnit() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property Frequency() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property ActivityRate1() As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property Term1Sessions() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property Term2Sessions() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property Term3Sessions() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property Term4Sessions() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property Term5Sessions() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property Term6Sessions() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property StartDateOption() As Integer

    <Runtime.Serialization.DataMember()> _
    Public Property Prospectus() As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property ProspectusDsc() As String

    <Runtime.Serialization.DataMember()> _
    Public Property Activity() As Guid?

    <Runtime.Serialization.DataMember()> _
    Public Property ActivityRateChargeBasis() As String

    <Runtime.Serialization.DataMember()> _
    Public Property ActivityRateDsc() As String

    <Runtime.Serialization.DataMember()> _
    Public Property LinkedToTerms() As Boolean

    <Runtime.Serialization.DataMember()> _
    Public Property RequiresQuantity() As Boolean

    <Runtime.Serialization.DataMember()> _
    Public Property Title() As String

    <Runtime.Serialization.DataMember()> _
    Public Property DescriptionDetail() As String

    <Runtime.Serialization.DataMember()> _
    Public Property PurchaseNotes() As String

    <Runtime.Serialization.DataMember()> _
    Public Property MoreInfoURL() As String




End Class
