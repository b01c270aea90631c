Imports System
Imports System.Collections.Generic
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy.TortenixXperiosAPI
Imports Tortenix.Xperios.DataProxy.TortenixXperiosAPI.Data
Imports Tortenix.Xperios.Models

''' <summary>
''' BookingLine Collection model class - manages a collection of BookingLine view models.
''' </summary>
Partial Public Class BookingLineViewModelCollection
  Inherits ListBaseViewModelCollection(Of BookingLineViewModel)

  ''' <summary>
  ''' LK collection for the AcademicYear property
  ''' </summary>
  Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

  ''' <summary>
  ''' LK collection for the ActivityRate property
  ''' </summary>
  Private m_ActivityRateLK As List(Of LKActivityRateViewModel)

  ''' <summary>
  ''' LK collection for the Bursary1 property
  ''' </summary>
  Private m_BursaryLK As List(Of LKBursaryViewModel)

  ''' <summary>
  ''' LK collection for the ExamCentre property
  ''' </summary>
  Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)

  ''' <summary>
  ''' LK collection for the ExamSessionGrade property
  ''' </summary>
  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)

  ''' <summary>
  ''' LK collection for the AdditionalInformationForm property
  ''' </summary>
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

  ''' <summary>
  ''' LK collection for the ResourceGroup property
  ''' </summary>
  Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)

  ''' <summary>
  ''' LK collection for the ServiceType property
  ''' </summary>
  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)

  ''' <summary>
  ''' LK collection for Subject lookups
  ''' </summary>
  Private m_SubjectLK As List(Of LKSubjectViewModel)

  ''' <summary>
  ''' LK collection for VAT Code lookups
  ''' </summary>
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)

  ''' <summary>
  ''' Constructor
  ''' </summary>
  ''' <param name="RootViewModel"></param>
  ''' <param name="ParentViewModel"></param>
  ''' <param name="IsDependancyViewModel"></param>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
    ' The base constructor runs first, so any state it sets up is already in place before the
    ' root, the parent and the flags below are assigned.
    MyBase.New()
    ' The root, the parent and both flags are all set before InitialiseViewModel is called, so
    ' initialisation reads the values passed in here rather than defaults.
    SetRootViewModel(RootViewModel)

    Me.ParentViewModel = ParentViewModel
    ' IsDependancyViewModel is True when the caller leaves the argument out.
    Me.IsDependancyViewModel = IsDependancyViewModel
    ' This collection is always created as non-complex. The caller cannot change this value
    ' through the constructor.
    MyBase.ComplexViewModel = False
    ' This call must stay the last step. Moving it above the assignments would let
    ' initialisation run before the parent and the flags are set.
    Call InitialiseViewModel()
  End Sub

#Region "Column Properties"
  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property AcademicYear_ColLabel As String
    Get
      ' Every column heading getter in this region follows the same pattern. It asks for a user
      ' label under the column key and falls back to the translated default only when that
      ' lookup returns False. Nothing is cached, so each read queries again, and a changed user
      ' label or language shows on the next read.
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("AcademicYear", labelText) = False Then
        ' The English text here is only the default handed to the language lookup. Translations
        ' are found by the key, so editing this text does not change any stored translation.
        labelText = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      Else
        'User label retrieved.
      End If

      ' When the user lookup returns True, labelText is returned as it stands after that call. A
      ' user label reaches the screen only through that argument.
      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ActivityCode_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ActivityCode", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ActivityCode", "Activity Code")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ActivityDsc_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ActivityDsc", labelText) = False Then
        ' ActivityDsc is headed "Activity" by default rather than by its key. The key keeps the
        ' Dsc suffix so that user labels and translations stay tied to the column name.
        labelText = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ActivityID_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ActivityID", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ActivityRate_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ActivityRate", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("AdditionalInformationForm", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationXML_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("AdditionalInformationXML", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ApplicantsRequireApproval_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ApplicantsRequireApproval", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ApplicantsTeacherEmail_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ApplicantsTeacherEmail", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ApplicantsTeacherName_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ApplicantsTeacherName", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property AuditionTimeSlot_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("AuditionTimeSlot", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property BookingID_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("BookingID", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("BookingID", "Booking ID")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property BookingLineID_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("BookingLineID", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("BookingLineID", "Booking Line ID")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property BookingLineNo_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("BookingLineNo", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("BookingLineNo", "Booking Line No")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property BookingLineStatus_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("BookingLineStatus", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("BookingLineStatus", "Booking Line Status")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property BookingLineType_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("BookingLineType", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("BookingLineType", "Booking Line Type")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property BookingPupil_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("BookingPupil", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("BookingPupil", "Booking Pupil")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Bursary1_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Bursary1", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Bursary1Amt_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Bursary1Amt", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Bursary2_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Bursary2", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Bursary2Amt_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Bursary2Amt", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Cost_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Cost", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Cost", "Cost")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property CurrentLevel_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("CurrentLevel", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Delayed_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Delayed", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Delayed", "Delayed")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DelegateQty_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DelegateQty", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DelegateType1Qty_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DelegateType1Qty", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DelegateType2Qty_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DelegateType2Qty", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DelegateType3Qty_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DelegateType3Qty", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DelegateType4Qty_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DelegateType4Qty", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Discount_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Discount", labelText) = False Then
        ' Discount and DiscountDsc both default to "Discount". Without a user label or a
        ' translation the two columns show the same heading. Their keys differ, so each can
        ' still be labelled or translated on its own.
        labelText = XperiosLanguage.GetLanguageString("Discount", "Discount")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DiscountCodeAmt_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DiscountCodeAmt", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DiscountCodeDsc_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DiscountCodeDsc", labelText) = False Then
        ' DiscountCodeDsc defaults to "Discount Code" without its suffix, while the other
        ' DiscountCode columns keep theirs in the default text. The lookups still use the full
        ' key.
        labelText = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DiscountCodeID_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DiscountCodeID", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DiscountCodeType_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DiscountCodeType", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DiscountCodeValue_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DiscountCodeValue", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property DiscountDsc_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("DiscountDsc", labelText) = False Then
        ' DiscountDsc shares the default text "Discount" with the Discount column above. Only a
        ' user label or a translation under this key tells the two headings apart.
        labelText = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property EvidenceDsc_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("EvidenceDsc", labelText) = False Then
        ' EvidenceDsc defaults to "Evidence", while EvidenceRequired keeps its full name. The
        ' lookups still use the key with the Dsc suffix.
        labelText = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property EvidenceRequired_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("EvidenceRequired", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ExamBoardGrade_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ExamBoardGrade", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ExamCentre_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ExamCentre", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ExamSessionGrade_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ExamSessionGrade", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ExamSessionTimeSlot_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ExamSessionTimeSlot", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Experience_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Experience", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Experience", "Experience")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property GoodsValue_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("GoodsValue", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property HireRequired_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("HireRequired", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property InitialPayment_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("InitialPayment", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("InitialPayment", "Initial Payment")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property IsOverCapacity_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("IsOverCapacity", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("IsOverCapacity", "Is Over Capacity")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property LeadDelegateCost_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("LeadDelegateCost", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property LeadDelegateQty_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("LeadDelegateQty", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property LedgerCode_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("LedgerCode", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property LedgerCodeRef_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("LedgerCodeRef", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property LinkedHireRemission_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("LinkedHireRemission", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("LinkedHireRemission", "Linked Hire Remission")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property LinkedHireRemissionAmt_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("LinkedHireRemissionAmt", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("LinkedHireRemissionAmt", "Linked Hire Remission Amt")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property MultiDiscount_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("MultiDiscount", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property MultiDiscountType_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("MultiDiscountType", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property MultiDiscountValue_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("MultiDiscountValue", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Notes_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Notes", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property NotificationSent_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("NotificationSent", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("NotificationSent", "Notification Sent")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property OverCapacityOption_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("OverCapacityOption", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ParentBookingLineID_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ParentBookingLineID", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ParentBookingLineID", "Parent Booking Line ID")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PartLevel_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PartLevel", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PartLevel", "Part Level")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment10_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment10", labelText) = False Then
        ' Payment10 to Payment12 sit before Payment2 because the properties follow ordinal order
        ' of their keys. The same order holds for the PaymentDate and PaymentScheduleLine
        ' columns below. Keeping it when adding a column makes each key easy to find.
        labelText = XperiosLanguage.GetLanguageString("Payment10", "Payment 1 0")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment11_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment11", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment11", "Payment 1 1")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment12_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment12", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment12", "Payment 1 2")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment2_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment2", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment2", "Payment 2")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment3_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment3", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment3", "Payment 3")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment4_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment4", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment4", "Payment 4")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment5_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment5", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment5", "Payment 5")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment6_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment6", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment6", "Payment 6")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment7_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment7", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment7", "Payment 7")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment8_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment8", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment8", "Payment 8")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Payment9_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Payment9", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Payment9", "Payment 9")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate10_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate10", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate10", "Payment Date 1 0")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate11_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate11", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate11", "Payment Date 1 1")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate12_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate12", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate12", "Payment Date 1 2")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate2_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate2", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate2", "Payment Date 2")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate3_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate3", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate3", "Payment Date 3")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate4_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate4", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate4", "Payment Date 4")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate5_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate5", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate5", "Payment Date 5")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate6_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate6", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate6", "Payment Date 6")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate7_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate7", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate7", "Payment Date 7")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate8_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate8", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate8", "Payment Date 8")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDate9_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDate9", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDate9", "Payment Date 9")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentDueBy_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentDueBy", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentOptionNo_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentOptionNo", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentOptionNo", "Payment Option No")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentSchedule_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentSchedule", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine1_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine1", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine1", "Payment Schedule Line 1")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine10_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine10", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine10", "Payment Schedule Line 1 0")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine11_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine11", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine11", "Payment Schedule Line 1 1")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine12_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine12", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine12", "Payment Schedule Line 1 2")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine2_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine2", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine2", "Payment Schedule Line 2")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine3_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine3", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine3", "Payment Schedule Line 3")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine4_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine4", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine4", "Payment Schedule Line 4")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine5_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine5", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine5", "Payment Schedule Line 5")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine6_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine6", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine6", "Payment Schedule Line 6")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine7_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine7", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine7", "Payment Schedule Line 7")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine8_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine8", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine8", "Payment Schedule Line 8")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PaymentScheduleLine9_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PaymentScheduleLine9", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PaymentScheduleLine9", "Payment Schedule Line 9")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PrerequisiteDate_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PrerequisiteDate", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property PrerequisiteResult_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("PrerequisiteResult", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ProcessedDate_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ProcessedDate", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ProcessedDate", "Processed Date")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Reason_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Reason", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Reason", "Reason")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property Remission_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("Remission", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("Remission", "Remission")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property RemissionAmt_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("RemissionAmt", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property RemissionEvidence_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("RemissionEvidence", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("RemissionEvidence", "Remission Evidence")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ResourceGroup_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ResourceGroup", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ServiceType_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ServiceType", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property ServiceTypeCategory_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("ServiceTypeCategory", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property SiblingDiscount_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("SiblingDiscount", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property SiblingDiscountType_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("SiblingDiscountType", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property


  ''' <summary>
  ''' Gets the (Optional) label used on the UI.
  ''' </summary>
  Public ReadOnly Property SiblingDiscountValue_ColLabel As String
    Get
      Dim labelText As String = ""

      'Check for a user label
      If UserGetLabelDsc("SiblingDiscountValue", labelText) = False Then
        labelText = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
      Else
        'User label retrieved.
      End If

      Return labelText
    End Get
  End Property

#End Region

End Class
