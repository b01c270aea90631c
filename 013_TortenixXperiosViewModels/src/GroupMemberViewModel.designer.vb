Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class GroupMemberViewModel
  Inherits PupilActivityViewModel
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

  Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_ActivityRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term3InvoiceLineID_ActivityRate Is Nothing Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region

#Region "Property: tblDLInvoiceLine/PupilID"
  <VSEditor("tblDLInvoiceLine", "PupilID")> _
  Public ReadOnly Property Term3InvoiceLineID_PupilID As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim o = Term3InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.PupilID
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_PupilID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_PupilID", result) Then Return result
      Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_PupilID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term3InvoiceLineID_PupilID Is Nothing Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region

#Region "Property: tblDLInvoiceLine/Reference - type:tSTRING"
  <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)> _
  Public ReadOnly Property Term3InvoiceLineID_Reference As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
      Dim o = Term3InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.Reference
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_Reference_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term3InvoiceLineID_Reference", result) Then Return result
      Return XperiosLanguage.GetLanguageString("Reference", "Reference")
    End Get
  End Property

  Public ReadOnly Property Term3InvoiceLineID_Reference_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Reference")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term3InvoiceLineID_Reference = "" Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property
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


  'LOADING FUNCTIONS
  Public Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
    If Term4InvoiceLineID_DLInvoiceLineLKLoader Is Nothing Then
      Term4InvoiceLineID_DLInvoiceLineLKLoader = XperiosViewModelModule.CreateLoader(Of LKDLInvoiceLineViewModel)(Function(xsender) ToLKDLInvoiceLineViewModel(xsender))
      Await Term4InvoiceLineID_DLInvoiceLineLKLoader(Term4InvoiceLineID, Me)
    End If
  End Function

  <VSEditor("tblDLInvoiceLine", "TransID")> _
  Public ReadOnly Property Term4InvoiceLineID_TransID As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim o = Term4InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.TransID
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_TransID_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term4InvoiceLineID_TransID", result) Then Return result
      Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_TransID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "TransLineNo")> _
  Public ReadOnly Property Term4InvoiceLineID_TransLineNo As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim o = Term4InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.TransLineNo
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term4InvoiceLineID_TransLineNo", result) Then Return result
      Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransLineNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term4InvoiceLineID_TransLineNo = Nothing Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "VATCode")> _
  Public ReadOnly Property Term4InvoiceLineID_VATCode As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim o = Term4InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.VATCode
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_VATCode_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term4InvoiceLineID_VATCode", result) Then Return result
      Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "VATRate")> _
  Public ReadOnly Property Term4InvoiceLineID_VATRate As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim o = Term4InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.VATRate
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_VATRate_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("Term4InvoiceLineID_VATRate", result) Then Return result
      Return String.Format("{0}", Term4InvoiceLineID_VATRate)
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_VATRate_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term4InvoiceLineID_VATRate", result) Then Return result
      Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term4InvoiceLineID_VATRate = Nothing Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "Cost")> _
  Public ReadOnly Property Term4InvoiceLineID_Cost As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim o = Term4InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.Cost
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_Cost_Formatted As String
    Get
      Dim result As String = ""
      If UserGetFormattedValue("Term4InvoiceLineID_Cost", result) Then Return result
      Return String.Format("{0:c}", Term4InvoiceLineID_Cost)
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_Cost_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term4InvoiceLineID_Cost", result) Then Return result
      Return XperiosLanguage.GetLanguageString("Cost", "Cost")
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_Cost_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Cost")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term4InvoiceLineID_Cost = Nothing Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblDLInvoiceLine", "Subsidy")> _
  Public ReadOnly Property Term4InvoiceLineID_Subsidy As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim o = Term4InvoiceLineID_DLInvoiceLineLK
      If o Is Nothing Then Return Nothing
      Return o.Subsidy
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_Subsidy_Label As String
    Get
      Dim result As String = ""
      If UserGetLabelDsc("Term4InvoiceLineID_Subsidy", result) Then Return result
      Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
    End Get
  End Property

  Public ReadOnly Property Term4InvoiceLineID_Subsidy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Subsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
      Select Case ViewMode
       Case TortenixCoreEnums.TModeEnum.xView
        If Term4InvoiceLineID_Subsidy Is Nothing Then Return False
        Return True
      End Select
          Return True
      End Select
      Return False
    End Get
  End Property

End Class
