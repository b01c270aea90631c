Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class GroupMemberViewModel
  'PROPERTIES----------------------------------------------------

#Region "Property: Term3InvoiceLineID_SourceType - type:tINT"

  Public ReadOnly Property Term3InvoiceLineID_SourceType_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("Term3InvoiceLineID_SourceType", result) Then Return result
      Select Case Term3InvoiceLineID_SourceType
     Case 0
        Return "Manual"
     Case 1
        Return "Tuition Charge"
     Case 11
        Return "Audition"
     Case 12
        Return "Event Charge"
     Case 13
        Return "Study Charge"
     Case 15
        Return "Exam Session Charge"
     Case 16
        Return "Group Membership Extra"
     Case 17
        Return "Event Extra"
     Case 18
        Return "Exam Session Accompanist"
     Case 19
        Return "Delivery Charge"
     Case 2
        Return "Group Membership"
     Case 20
        Return "Exam Certificate Cost"
     Case 21
        Return "Resource Purchase"
     Case 3
        Return "Hire Charge"
     Case 4
        Return "School Contract"
     Case 5
        Return "Tuition Subsidy"
     Case 6
        Return "Hire Subsidy"
      End Select
      Return ""
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_SourceType", result) Then Return result
      Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
         Case TortenixCoreEnums.TModeEnum.xView
        Return True
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_Manual_Visible As Boolean
    Get  'Manual
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Manual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
    Get  'TuitionCharge
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_Audition_Visible As Boolean
    Get  'Audition
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_EventCharge_Visible As Boolean
    Get  'EventCharge
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
    Get  'StudyCharge
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_StudyCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
    Get  'ExamSessionCharge
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
    Get  'GroupMembershipExtra
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembershipExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_EventExtra_Visible As Boolean
    Get  'EventExtra
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
    Get  'ExamSessionAccompanist
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionAccompanist")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
    Get  'DeliveryCharge
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_DeliveryCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
    Get  'GroupMembership
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembership")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
    Get  'ExamCertificateCost
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamCertificateCost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
    Get  'ResourcePurchase
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ResourcePurchase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_HireCharge_Visible As Boolean
    Get  'HireCharge
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
    Get  'SchoolContract
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_SchoolContract")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
    Get  'TuitionSubsidy
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionSubsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
    Get  'HireSubsidy
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireSubsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region

#Region "Property: tblDLInvoiceLine/SourceID"
  <VSEditor("tblDLInvoiceLine", "SourceID")> _
  Public ReadOnly Property Term3InvoiceLineID_SourceID As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim o = Term3InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.SourceID
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_SourceID", result) Then Return result
      Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term3InvoiceLineID_SourceID Is Nothing Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region

#Region "Property: tblDLInvoiceLine/ActivityRate"
  <VSEditor("tblDLInvoiceLine", "ActivityRate")> _
  Public ReadOnly Property Term3InvoiceLineID_ActivityRate As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim o = Term3InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.ActivityRate
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_ActivityRate", result) Then Return result
      Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
    End Get
  End Property

#End Region

#Region "Property: tblDLInvoiceLine/PupilID"


#End Region

#Region "Property: tblDLInvoiceLine/Reference - type:tSTRING"


#End Region

#Region "Property: tblDLInvoiceLine/CalculationDsc - type:tMEMO"
  <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)> _
  Public ReadOnly Property Term3InvoiceLineID_CalculationDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"
      Dim o = Term3InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.CalculationDsc
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_CalculationDsc_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_CalculationDsc", result) Then Return result
      Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_CalculationDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_CalculationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term3InvoiceLineID_CalculationDsc = "" Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region























End Class
