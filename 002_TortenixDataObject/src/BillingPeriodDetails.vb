Imports System.Runtime.Serialization
Imports System.Linq
Imports System.ComponentModel

#Region "Datatype Classes"

#Region "dtoGovFinishReasonLookup"
''' <summary>
''' Only members marked DataMember cross the WCF boundary, so a property added here without it
''' arrives unset on the other side. The data member name defaults to the property name, and
''' renaming a property breaks clients built against the old contract.
''' </summary>
<Serializable(), DataContract()>
Public Class dtoGovFinishReasonLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Gets or Sets the Finish Reason Description
    ''' </summary>
    <DataMember(), DisplayName("Governor Finish Reason Description")>
    Public Property GovFinishReasonDsc As String


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean


End Class
#End Region


#Region "dtoGovPositionLookup"
''' <summary>
''' Follows the same contract rules as the finish reason lookup. DisplayName changes only the
''' caption, not the serialized member name.
''' </summary>
<Serializable(), DataContract()>
Public Class dtoGovPositionLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Gets or Sets the Position Description
    ''' </summary>
    <DataMember(), DisplayName("Governor Position Description")>
    Public Property GovPositionDsc As String


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
#End Region


#Region "dtoGovTypeLookup"
<Serializable(), DataContract()>
Public Class dtoGovTypeLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Gets or Sets the Type Description
    ''' </summary>
    <DataMember(), DisplayName("Governor Type Description")>
    Public Property GovTypeDsc As String


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
#End Region


#Region "dtoUserTabLookup"
<Serializable(), DataContract()>
Public Class dtoUserTabLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?


    <DataMember()>
    Public Property FunctionKey As String


    <DataMember()>
    Public Property TabKey As String


    <DataMember()>
    Public Property Label As String


    ''' <summary>
    ''' Has no initializer, and DataContractSerializer does not run constructors on deserialization,
    ''' so this list is Nothing unless the sender filled it. Check it before iterating.
    ''' </summary>
    <DataMember()>
    Public Property UserFields As List(Of dtoUserFieldLookup)


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
#End Region


#Region "dtoUserFieldLookup"
<Serializable(), DataContract()>
Public Class dtoUserFieldLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Non-nullable, so an unset value travels as Guid.Empty rather than Nothing, unlike ID.
    ''' </summary>
    <DataMember()>
    Public Property UserTab As Guid


    <DataMember()>
    Public Property Label As String


    <DataMember()>
    Public Property DataType As Short


    ''' <summary>
    ''' Layout values are Short, so anything outside -32768 to 32767 cannot be held here.
    ''' </summary>
    <DataMember()>
    Public Property PositionTop As Short


    <DataMember()>
    Public Property PositionLeft As Short


    <DataMember()>
    Public Property Width As Short


    <DataMember()>
    Public Property Height As Short


    <DataMember()>
    Public Property MultiLine As Boolean


    ''' <summary>
    ''' Defaults to 0 when the sender never set it.
    ''' </summary>
    <DataMember()>
    Public Property MaxCharacters As Short


    ''' <summary>
    ''' Both bounds default to 0 when unset, so a 0 and 0 pair looks the same as a field whose
    ''' bounds were never set.
    ''' </summary>
    <DataMember()>
    Public Property MaxValue As Decimal


    <DataMember()>
    Public Property MinValue As Decimal


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean


    ''' <summary>
    ''' Like UserFields on the tab, this is Nothing unless the sender filled it.
    ''' </summary>
    <DataMember()>
    Public Property UserValueListItems As List(Of dtoUserValueListItemLookup)

End Class
#End Region

#Region "dtoUserValueListItemLookup"
''' <summary>
''' Carries no Archive flag, so this record cannot mark an item as out of use.
''' </summary>
<Serializable(), DataContract()>
Public Class dtoUserValueListItemLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    <DataMember()>
    Public Property DisplayText As String

End Class
#End Region

#End Region

#Region "Betting.vb"
#Region "dtoAreaLookup"
<Serializable(), DataContract()>
Public Class dtoAreaLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Gets or Sets the Area Description
    ''' </summary>
    <DataMember(), DisplayName("Area Description")>
    Public Property AreaDsc As String


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether an area record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
#End Region

#Region "dtoAssessmentLookup"
<Serializable(), DataContract()>
Public Class dtoAssessmentLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Gets or Sets the Assessment Code
    ''' </summary>
    <DataMember(), DisplayName("Assesment Code")>
    Public Property AssessmentCode As String


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
#End Region

#Region "dtoAssetLookup"
<Serializable(), DataContract()>
Public Class dtoAssetLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Gets or Sets the Asset Description
    ''' </summary>
    <DataMember(), DisplayName("Asset Description")>
    Public Property AssetDsc As String


    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
#End Region

#Region "dtoBankLookup"
<Serializable(), DataContract()>
Public Class dtoBankLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?

#Region "Lookup"
    ''' <summary>
    ''' These members have no DisplayName attribute.
    ''' </summary>
    <DataMember()>
    Public Property ContactName As String
    <DataMember()>
    Public Property BankAccName As String
    <DataMember()>
    Public Property TelNo As String
    <DataMember()>
    Public Property BankAcc As String
#End Region

    ''' <summary>
    ''' Sets or gets the system flag specifiying whether a record is in current use.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
#End Region

#Region "dtoBillingPeriodLookup"
''' <summary>
''' Unlike most lookups here, this record has no Archive member, so billing periods carry no in-use
''' flag.
''' </summary>
<Serializable(), DataContract()>
Public Class dtoBillingPeriodLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?


    ''' <summary>
    ''' Gets or Sets the BillingPeriod Description
    ''' </summary>
    <DataMember(), DisplayName("Billing Period Description")>
    Public Property BillingPeriodDsc As String


    <DataMember()>
    Public Property PeriodYear As Integer
    <DataMember()>
    Public Property PeriodNo As Integer
    ''' <summary>
    ''' Date is a value type, so an unset date serializes as 1/1/0001 instead of being left out. The
    ''' same applies to ToDate.
    ''' </summary>
    <DataMember()>
    Public Property FromDate As Date
    <DataMember()>
    Public Property ToDate As Date
    ''' <summary>
    ''' Non-nullable, so this is Guid.Empty when unset.
    ''' </summary>
    <DataMember()>
    Public Property BillingType As Guid


End Class
#End Region

#Region "dtoBillingPeriodYearLookup"
''' <summary>
''' Besides ID, PeriodYear is the only column this record carries.
''' </summary>
<Serializable(), DataContract()>
Public Class dtoBillingPeriodYearLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


    ''' <summary>
    ''' Database id of the entity
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?


    ''' <summary>
    ''' Gets or Sets the Period Year
    ''' </summary>
    <DataMember()>
    Public Property PeriodYear As Integer


End Class
#End Region


#End Region
