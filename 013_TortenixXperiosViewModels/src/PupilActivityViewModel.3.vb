' Partial view-model for a pupil activity record, implementing IPupilActivityViewModel so callers
' can work with it through that interface. Its notifying setters hand the backing field and new
' value to ChangePropertyValue and raise PropertyChanged only when that call returns True.
' ParentCollection and PupilActivityModel re-type base-class references with CType, and the show
' toggles combine values on this item with switches on that parent collection. Installment texts
' are read through from InstallmentPlanModel. Most activity fields come in groups of value, label,
' visibility and tooltip, declared Overridable so a derived class can supply or replace each one.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel
#Region " Properties "
    ''' <summary>
    ''' The initial display mode is DisplayPupilContextView, so bindings read that value until the
    ''' setter is called.
    ''' </summary>
    Private m_DisplayMode As IPupilActivityViewModel.DisplayModeEnum = IPupilActivityViewModel.DisplayModeEnum.DisplayPupilContextView
    Public Property DisplayMode As IPupilActivityViewModel.DisplayModeEnum Implements IPupilActivityViewModel.DisplayMode
        Get
            Return m_DisplayMode
        End Get
        Set(value As IPupilActivityViewModel.DisplayModeEnum)
            ' If ChangePropertyValue returns False, no notification is raised.
            If ChangePropertyValue(m_DisplayMode, value, "") Then
                RaisePropertyChanged("DisplayMode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CType turns the base ParentListCollection into this type; Nothing stays Nothing, and a
    ''' parent of any other type throws InvalidCastException when read.
    ''' </summary>
    Public ReadOnly Property ParentCollection As PupilActivityViewModelCollection Implements IPupilActivityViewModel.ParentCollection
        Get
            Return CType(ParentListCollection, PupilActivityViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Re-types ItemModelBase with CType in the same way: a model of another type throws here, and
    ''' Nothing yields Nothing.
    ''' </summary>
    Public ReadOnly Property PupilActivityModel As PupilActivityModel Implements IPupilActivityViewModel.PupilActivityModel
        Get
            Return CType(ItemModelBase, PupilActivityModel)
        End Get
    End Property
#Region "Permission related toggle properties"
    ''' <summary>
    ''' True only when this item has a debtor and the parent collection's ShowDebtor is also True;
    ''' AndAlso skips the collection when Debtor has no value.
    ''' </summary>
    Public ReadOnly Property ShowDebtor As Boolean
        Get
            Return Debtor.HasValue AndAlso ParentCollection.ShowDebtor
        End Get
    End Property
    ''' <summary>
    ''' Same rule as ShowDebtor, but based on Booker and the collection's ShowBooker.
    ''' </summary>
    Public ReadOnly Property ShowBooker As Boolean
        Get
            Return Booker.HasValue AndAlso ParentCollection.ShowBooker
        End Get
    End Property
#End Region

#End Region

#Region "Supporting Activity Object Viewmodels"
    ''' <summary>
    ''' Setting this raises a change notification only when ChangePropertyValue returns True.
    ''' </summary>
    Public Property Contact_ActivityJournalViewModelCollection As Contact_ActivityJournalViewModelCollection
        Get
            Return m_Contact_ActivityJournalViewModelCollection
        End Get
        Set(value As Contact_ActivityJournalViewModelCollection)
            If ChangePropertyValue(m_Contact_ActivityJournalViewModelCollection, value, "") Then
                RaisePropertyChanged("Contact_ActivityJournalViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts False; Protected Friend, so derived types and code in the same assembly can set it.
    ''' </summary>
    Protected Friend Contact_ActivityJournalLoaded As Boolean = False

#End Region
#Region " SwitchValue related information "

#End Region

#Region "Locally Stored Information"

#End Region

#Region "Installment Plan Detail"

    ''' <summary>
    ''' This property and the four below read through to InstallmentPlanModel, and the ?. operator
    ''' makes each return Nothing instead of throwing when there is no plan model.
    ''' </summary>
    Public ReadOnly Property MonthlyInstallmentTitle As String
        Get
            Return InstallmentPlanModel?.MonthlyInstallmentTitle
        End Get
    End Property

    Public ReadOnly Property MonthlyInstallmentDetail As String
        Get
            Return InstallmentPlanModel?.MonthlyInstallmentDetail
        End Get
    End Property

    Public ReadOnly Property TermlyInstallmentTitle As String
        Get
            Return InstallmentPlanModel?.TermlyInstallmentTitle
        End Get
    End Property

    Public ReadOnly Property TermlyInstallmentDetail As String
        Get
            Return InstallmentPlanModel?.TermlyInstallmentDetail
        End Get
    End Property

    Public ReadOnly Property FullPaymentTitle As String
        Get
            Return InstallmentPlanModel?.FullPaymentTitle
        End Get
    End Property

#End Region

#Region "Contact_Activity Properties"

    ''' <summary>
    ''' Uses the same notify-on-change pattern as DisplayMode.
    ''' </summary>
    Public Property InvoiceNarrative As String
        Get
            Return m_InvoiceNarrative
        End Get
        Set(value As String)
            If ChangePropertyValue(m_InvoiceNarrative, value, "") Then
                RaisePropertyChanged("InvoiceNarrative")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed text; unlike AcademicYear_Label it makes no call to UserGetLabelDsc or
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ProgressedTo_Label As String
        Get
            Return "Progressed To"
        End Get
    End Property

    ''' <summary>
    ''' Returns a Nullable(Of Guid) with no value unless a derived class overrides it.
    ''' </summary>
    Public Overridable ReadOnly Property ProgressedTo As System.Nullable(Of Guid)
        Get
            Return Nothing
        End Get
    End Property

    Public Overridable Property AcademicYear As System.Nullable(Of Guid) Implements IPupilActivityViewModel.AcademicYear
    ''' <summary>
    ''' First asks UserGetLabelDsc for a label for "AcademicYear". If that call returns False, the
    ''' text comes from XperiosLanguage.GetLanguageString with key "AcademicYear" and the text
    ''' "Academic Year". The local starts as "", so that is what is returned if UserGetLabelDsc
    ''' returns True without filling it in.
    ''' </summary>
    Public Overridable ReadOnly Property AcademicYear_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AcademicYear", label) = False Then
                label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return label
        End Get
    End Property
    Public Overridable Property AcademicYear_IsChecked As Boolean
    ''' <summary>
    ''' Read-only auto-properties such as this hold their type's default (False for Boolean, Nothing
    ''' for String and nullable values) unless assigned in a constructor or overridden.
    ''' </summary>
    Public Overridable ReadOnly Property AcademicYear_Visible As Boolean
    Public Overridable ReadOnly Property AcademicYear_ToolTip As String

    Public Overridable Property ActivityPlanType As String Implements IPupilActivityViewModel.ActivityPlanType
    Public Overridable ReadOnly Property ActivityPlanType_Label As String
    Public Overridable ReadOnly Property ActivityPlanType_Visible As Boolean
    Public Overridable ReadOnly Property ActivityPlanType_ToolTip As String

    ''' <summary>
    ''' Backing field for the visibility flag below; it starts True, whereas the deposit visibility
    ''' fields further down start False.
    ''' </summary>
    Private _InvoiceFrequency_Visible As Boolean = True
    Public Overridable ReadOnly Property InvoiceFrequency_Visible As Boolean
        Get
            Return _InvoiceFrequency_Visible
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate and the other Nullable(Of Guid) properties have no value until assigned.
    ''' </summary>
    Public Overridable Property ActivityRate As System.Nullable(Of Guid) Implements IPupilActivityViewModel.ActivityRate
    Public Overridable ReadOnly Property ActivityRate_Label As String
    Public Overridable Property ActivityRate_IsChecked As Boolean
    Public Overridable ReadOnly Property ActivityRate_Visible As Boolean
    Public Overridable ReadOnly Property ActivityRate_ToolTip As String

    Public Overridable Property AdditionalInformationForm As System.Nullable(Of Guid)
    Public Overridable ReadOnly Property AdditionalInformationForm_Label As String
    Public Overridable Property AdditionalInformationForm_IsChecked As Boolean
    Public Overridable ReadOnly Property AdditionalInformationForm_Visible As Boolean
    Public Overridable ReadOnly Property AdditionalInformationForm_ToolTip As String

    ''' <summary>
    ''' The additional-information content is held as a String here and has no _IsChecked flag.
    ''' </summary>
    Public Overridable Property AdditionalInformationXML As String
    Public Overridable ReadOnly Property AdditionalInformationXML_Label As String
    Public Overridable ReadOnly Property AdditionalInformationXML_Visible As Boolean
    Public Overridable ReadOnly Property AdditionalInformationXML_ToolTip As String

    ''' <summary>
    ''' ApplicationDateTime is a plain Date, not nullable, so until it is assigned it holds Date's
    ''' default value rather than no value.
    ''' </summary>
    Public Overridable Property ApplicationDateTime As Date Implements IPupilActivityViewModel.ApplicationDateTime
    Public Overridable ReadOnly Property ApplicationDateTime_Label As String
    Public Overridable ReadOnly Property ApplicationDateTime_Visible As Boolean
    Public Overridable ReadOnly Property ApplicationDateTime_ToolTip As String

    Public Overridable Property ApplicationRef As String
    Public Overridable ReadOnly Property ApplicationRef_Label As String
    Public Overridable ReadOnly Property ApplicationRef_Visible As Boolean
    Public Overridable ReadOnly Property ApplicationRef_ToolTip As String

    ''' <summary>
    ''' ShowBooker depends on Booker having a value.
    ''' </summary>
    Public Overridable Property Booker As System.Nullable(Of Guid) Implements IPupilActivityViewModel.Booker
    Public Overridable Property Booker_IsChecked As Boolean
    Public Overridable ReadOnly Property Booker_Label As String
    Public Overridable ReadOnly Property Booker_Visible As Boolean
    Public Overridable ReadOnly Property Booker_ToolTip As String

    ''' <summary>
    ''' ChangeRequestDate is nullable, unlike ApplicationDateTime, so it can have no value.
    ''' </summary>
    Public Overridable Property ChangeRequestDate As System.Nullable(Of Date) Implements IPupilActivityViewModel.ChangeRequestDate
    Public Overridable Property ChangeRequestDate_IsChecked As Boolean
    Public Overridable ReadOnly Property ChangeRequestDate_Label As String
    Public Overridable ReadOnly Property ChangeRequestDate_Visible As Boolean
    Public Overridable ReadOnly Property ChangeRequestDate_ToolTip As String

    Public Overridable Property ChangeRequestInfo As String Implements IPupilActivityViewModel.ChangeRequestInfo
    Public Overridable ReadOnly Property ChangeRequestInfo_Label As String
    Public Overridable ReadOnly Property ChangeRequestInfo_Visible As Boolean
    Public Overridable ReadOnly Property ChangeRequestInfo_ToolTip As String

    ''' <summary>
    ''' ShowDebtor depends on Debtor having a value.
    ''' </summary>
    Public Overridable Property Debtor As System.Nullable(Of Guid) Implements IPupilActivityViewModel.Debtor
    Public Overridable Property Debtor_IsChecked As Boolean
    Public Overridable ReadOnly Property Debtor_Label As String
    Public Overridable ReadOnly Property Debtor_Visible As Boolean
    Public Overridable ReadOnly Property Debtor_ToolTip As String

    ''' <summary>
    ''' DelegateQty, the four typed delegate quantities and Quantity are Integers that start at 0.
    ''' </summary>
    Public Overridable Property DelegateQty As Integer
    Public Overridable ReadOnly Property DelegateQty_Label As String
    Public Overridable ReadOnly Property DelegateQty_Visible As Boolean
    Public Overridable ReadOnly Property DelegateQty_ToolTip As String

    Public Overridable Property DelegateType1Qty As Integer
    Public Overridable ReadOnly Property DelegateType1Qty_Label As String
    Public Overridable ReadOnly Property DelegateType1Qty_Visible As Boolean
    Public Overridable ReadOnly Property DelegateType1Qty_ToolTip As String

    Public Overridable Property DelegateType2Qty As Integer
    Public Overridable ReadOnly Property DelegateType2Qty_Label As String
    Public Overridable ReadOnly Property DelegateType2Qty_Visible As Boolean
    Public Overridable ReadOnly Property DelegateType2Qty_ToolTip As String

    Public Overridable Property DelegateType3Qty As Integer
    Public Overridable ReadOnly Property DelegateType3Qty_Label As String
    Public Overridable ReadOnly Property DelegateType3Qty_Visible As Boolean
    Public Overridable ReadOnly Property DelegateType3Qty_ToolTip As String

    Public Overridable Property DelegateType4Qty As Integer
    Public Overridable ReadOnly Property DelegateType4Qty_Label As String
    Public Overridable ReadOnly Property DelegateType4Qty_Visible As Boolean
    Public Overridable ReadOnly Property DelegateType4Qty_ToolTip As String

    Public Overridable Property Quantity As Integer
    Public Overridable ReadOnly Property Quantity_Label As String
    Public Overridable ReadOnly Property Quantity_Visible As Boolean
    Public Overridable ReadOnly Property Quantity_ToolTip As String

    ''' <summary>
    ''' This group links to a deposit invoice transaction by Guid, while DepositDate and DepositHeld
    ''' have only a visibility flag in this file.
    ''' </summary>
    Public Overridable Property DepositInvoiceTransID As System.Nullable(Of Guid) Implements IPupilActivityViewModel.DepositInvoiceTransID
    Public Overridable Property DepositInvoiceTransID_IsChecked As Boolean
    Public Overridable ReadOnly Property DepositInvoiceTransID_Label As String
    Public Overridable ReadOnly Property DepositInvoiceTransID_Visible As Boolean
    Public Overridable ReadOnly Property DepositInvoiceTransID_ToolTip As String
    ''' <summary>
    ''' Starts False, so deposit-date controls are hidden unless a derived class overrides
    ''' DepositDate_Visible.
    ''' </summary>
    Private _DepositDate_Visible As Boolean = False
    Public Overridable ReadOnly Property DepositDate_Visible As Boolean
        Get
            Return _DepositDate_Visible
        End Get
    End Property

    ''' <summary>
    ''' Starts False, so DepositHeld_Visible is False unless overridden.
    ''' </summary>
    Private _DepositHeld_Visible As Boolean = False
    Public Overridable ReadOnly Property DepositHeld_Visible As Boolean
        Get
            Return _DepositHeld_Visible
        End Get
    End Property

    ''' <summary>
    ''' Each bursary comes as a pair: a Nullable(Of Guid) reference plus a Decimal amount property
    ''' that starts at 0.
    ''' </summary>
    Public Overridable Property Bursary1 As System.Nullable(Of Guid)
    Public Overridable Property Bursary1_IsChecked As Boolean
    Public Overridable ReadOnly Property Bursary1_Label As String
    Public Overridable ReadOnly Property Bursary1_Visible As Boolean
    Public Overridable ReadOnly Property Bursary1_ToolTip As String

    Public Overridable Property Bursary1Amt As Decimal
    Public Overridable ReadOnly Property Bursary1Amt_Label As String
    Public Overridable ReadOnly Property Bursary1Amt_Visible As Boolean
    Public Overridable ReadOnly Property Bursary1Amt_ToolTip As String

    Public Overridable Property Bursary2 As System.Nullable(Of Guid)
    Public Overridable Property Bursary2_IsChecked As Boolean
    Public Overridable ReadOnly Property Bursary2_Label As String
    Public Overridable ReadOnly Property Bursary2_Visible As Boolean
    Public Overridable ReadOnly Property Bursary2_ToolTip As String

    Public Overridable Property Bursary2Amt As Decimal
    Public Overridable ReadOnly Property Bursary2Amt_Label As String
    Public Overridable ReadOnly Property Bursary2Amt_Visible As Boolean
    Public Overridable ReadOnly Property Bursary2Amt_ToolTip As String

    ''' <summary>
    ''' Remission and Subsidy each carry a reference, a checked flag, a label, a visibility flag and
    ''' a tooltip.
    ''' </summary>
    Public Overridable Property Remission As System.Nullable(Of Guid) Implements IPupilActivityViewModel.Remission
    Public Overridable Property Remission_IsChecked As Boolean
    Public Overridable ReadOnly Property Remission_Label As String
    Public Overridable ReadOnly Property Remission_Visible As Boolean
    Public Overridable ReadOnly Property Remission_ToolTip As String

    Public Overridable Property Subsidy As System.Nullable(Of Guid) Implements IPupilActivityViewModel.Subsidy
    Public Overridable Property Subsidy_IsChecked As Boolean
    Public Overridable ReadOnly Property Subsidy_Label As String
    Public Overridable ReadOnly Property Subsidy_Visible As Boolean
    Public Overridable ReadOnly Property Subsidy_ToolTip As String

    ''' <summary>
    ''' DiscountDsc has label, visibility and tooltip companions; Discount below has none of these.
    ''' </summary>
    Public Overridable Property DiscountDsc As String
    Public Overridable ReadOnly Property DiscountDsc_Label As String
    Public Overridable ReadOnly Property DiscountDsc_Visible As Boolean
    Public Overridable ReadOnly Property DiscountDsc_ToolTip As String

    ''' <summary>
    ''' Decimal value that starts at 0.
    ''' </summary>
    Public Overridable Property Discount As Decimal
#End Region

#Region "Members"
    ''' <summary>
    ''' These three private flags are shared with the rest of the partial class; each starts False.
    ''' </summary>
    Private m_FilteredPupilDiaryChecked As Boolean = False
    Private m_PerformCalculationOnChange As Boolean = False
    Private m_PupilSummary_IsExpanded As Boolean = False

#End Region

End Class
