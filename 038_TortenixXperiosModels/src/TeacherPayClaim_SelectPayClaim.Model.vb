' Holds one pay-claim row as a serializable list item: the diary entry's identity and timing, the
' teacher contract and pay scale behind it, travel figures and the resulting amounts. Identifiers
' default to a fresh Guid and text to empty strings, while the three amount fields at the end stay
' Nothing until assigned.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SelectPayClaimModel
	Inherits ListBaseModel

#Region "Public Properties"
	<DataMember>
	Public Property DiaryID As Guid = Guid.NewGuid()
	<DataMember>
	Public Property Subject As String = ""
	<DataMember>
	Public Property StartDateTime As Date? = Nothing
	<DataMember>
	Public Property TaskResult As Guid? = Nothing
	<DataMember>
	Public Property PayTeacher As Boolean = False
	<DataMember>
	Public Property TaskResultDsc As String = ""
	<DataMember>
	Public Property Duration As Integer = 0
	<DataMember>
	Public Property PaymentType As String = ""
	<DataMember>
	Public Property AdhocPayment As Decimal = 0.0
	<DataMember>
	Public Property TeacherContract As Guid? = Nothing
	<DataMember>
	Public Property TeacherContractDsc As String = ""
	<DataMember>
	Public Property PayScaleDsc As String = ""
	<DataMember>
	Public Property PayScalePoint As Integer = 0
	<DataMember>
	Public Property PayScaleAmt As Decimal = 0
	<DataMember>
	Public Property CalculateTeacherTravel As Byte = 0
	<DataMember>
	Public Property TravelDistance As Single = 0
	<DataMember>
	Public Property TravelAllowance As Decimal = 0.0
	<DataMember>
	Public Property BackPay As Integer = 0
	''' <summary>
	''' These three have no initializer, so Nothing marks an amount not yet supplied, distinct from
	''' a real zero.
	''' </summary>
	<DataMember>
	Public Property LessonIncome As Decimal?
	<DataMember>
	Public Property PayAmount As Decimal?
	<DataMember>
	Public Property TravelAmount As Decimal?
#End Region
End Class
